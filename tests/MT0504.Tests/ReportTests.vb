' The program keeps its data in globals, so its runs must not overlap.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Each test builds a print-data file, runs Main through Start, and checks the text Document.Save
''' wrote. Each row of a section is one line, its values ordered left to right, with the section's
''' colour tag before its first row.
''' </summary>
Public Class ReportTests
    ''' <summary>
    ''' Matches the text a Line control prints as.
    ''' </summary>
    Private Shared ReadOnly Dashes As New String("-"c, 60)

    ''' <summary>
    ''' Joined with Environment.NewLine, the same ending WriteLine uses, so a block found in Out
    ''' proves its lines are consecutive.
    ''' </summary>
    Private Shared Function Block(ParamArray lines() As String) As String
        Return String.Join(Environment.NewLine, lines)
    End Function

    <Fact>
    Public Sub SampleStartPrintsStoreHeaderDetailAndSlipFooter()
        ' Walks up from the test output folder until one holds a sample folder, so the test finds
        ' the sample file wherever it is built.
        Dim dir As New DirectoryInfo(AppContext.BaseDirectory)
        Do Until Directory.Exists(Path.Combine(dir.FullName, "sample"))
            dir = dir.Parent
        Loop
        Dim result = RunFile(Path.Combine(dir.FullName, "sample", "MT0504.xml"))

        Assert.Contains("店舗 1 本店", result.Lines)
        Assert.Contains("[White] 1 300 4901234567894 10 りんご 2 1 80 150 0 2 300 160", result.Lines)
        Assert.Contains(Block(Dashes, "売上 3 1,500", "入金 現金 1,000", "クレジット 500", Dashes), result.Out)
    End Sub

    ' Job A: slip header and detail lines, with their lookups and the message 87 stand-in.
    <Fact>
    Public Sub SlipAndDetailLinesShowFormattedValuesAndLookedUpNames()
        ' Slip 11 shows UTIME 143025 as 14:30 and KUBN 2 as 返品. Slip 12 shows 91500 as 09:15, and
        ' its store 3, item 4900000000001 and section 30 are absent from the base rows, so they
        ' print message 87's text.
        Dim slip11 As String = "M|TENPO=1|S_DATE=20261201|UTIME=143025|REGNO=3|KYAKU=1001|DDATE=20261201|DENP=11|KUBN=2|TANTO=5"
        Dim slip12 As String = "M|TENPO=3|S_DATE=20261202|UTIME=91500|REGNO=1|KYAKU=9|DENP=12|KUBN=5|TANTO=6"
        Dim result = Run(0,
            slip11 & "|GYO=1|JAN=4901234567894|SIIRE=300|BUMON=10|KOSU=2|DKINS=1234567|UKINS=-1500",
            slip11 & "|GYO=2|BUMON=20|KOSU=1",
            slip12 & "|GYO=1|JAN=4900000000001|BUMON=30|KOSU=1",
            slip12 & "|GYO=2|BUMON=30|KOSU=1")

        ' There is one store heading for each store, in file order.
        Assert.Equal({"店舗 1 本店", "店舗 3 該当なし"}, result.Lines.Where(Function(l) l.StartsWith("店舗 ")))
        Assert.Contains(Block("2026/12/01 14:30 3 11 返品 1001 山田太郎 5",
                              "[White] 1 300 4901234567894 10 りんご 2 1 1,234,567 -1,500 0 0 0 0",
                              "[WhiteSmoke] 2 0 0 20 日配 1 1 0 0 0 0 0 0"), result.Out)
        Assert.Contains(Block("2026/12/02 09:15 1 12 9 6",
                              "[White] 1 0 4900000000001 30 該当なし 1 3 0 0 0 0 0 0",
                              "[WhiteSmoke] 2 0 0 30 該当なし 1 3 0 0 0 0 0 0"), result.Out)
    End Sub

    ' Job B: each slip's footer shows its own T row, and nothing of the slip before it.
    <Fact>
    Public Sub SlipFooterShowsItsOwnPaymentTotals()
        ' Slip 1 shows its sales and payments, and its payment kind 9, absent from SNAME, prints
        ' as message 87's text. Slip 2 carries DKUBN_0=1, and its sales figures do not print. Slip
        ' 3 has no T row, so only the labels print.
        Dim result = Run(0,
            "M|TENPO=1|S_DATE=20261201|DENP=1|KUBN=1|GYO=1|BUMON=20|KOSU=1",
            "M|TENPO=1|S_DATE=20261201|DENP=2|KUBN=1|GYO=1|BUMON=20|KOSU=2",
            "M|TENPO=1|S_DATE=20261201|DENP=3|KUBN=1|GYO=1|BUMON=20|KOSU=3",
            "T|TENPO=1|S_DATE=20261201|DENP=1|KUBN=1|KOSU_0=3|KINGAKU_0=1500|DKUBN_1=1|KINGAKU_1=1000|DKUBN_2=9|KINGAKU_2=500",
            "T|TENPO=1|S_DATE=20261201|DENP=2|KUBN=1|DKUBN_0=1|KOSU_0=5|KINGAKU_0=9|DKUBN_1=2|KINGAKU_1=1234567")

        Assert.Contains(Block("[White] 1 0 0 20 日配 1 1 0 0 0 0 0 0", Dashes,
                              "売上 3 1,500", "入金 現金 1,000", "該当なし 500", Dashes), result.Out)
        Assert.Contains(Block("[White] 1 0 0 20 日配 2 1 0 0 0 0 0 0", Dashes,
                              "売上", "入金 クレジット 1,234,567", Dashes), result.Out)
        Assert.Contains(Block("[White] 1 0 0 20 日配 3 1 0 0 0 0 0 0", Dashes,
                              "売上", "入金", Dashes), result.Out)
    End Sub

    ' Job C: page header, headings and the search conditions.
    <Fact>
    Public Sub PageHeaderShowsTitleHeadingsAndSearchConditions()
        ' This HEAD row comes before the base one, so its title is the one Main reads. KOMOKU 28
        ' is listed before 5 to show that the NO, not the order, picks the slot.
        Dim result = Run(0,
            "HEAD|TITLE=条件テスト|SEQ=0|TENDERFROM=55|NM1=A|NM10=B|NM30=Z",
            "KOMOKU|NO=1|INDEX=1|KEY=1|FLAG=1|TOTXTFLAG=1|NAME=売上*日付|FROM=20261201|TO=20261231",
            "KOMOKU|NO=2|INDEX=3|KEY=2|FLAG=1|TOTXTFLAG=1|NAME=時刻|FROM=900|TO=1730",
            "KOMOKU|NO=3|INDEX=5|KEY=3|FLAG=1|NAME=レジ|FROM=4|TO=8",
            "KOMOKU|NO=4|INDEX=13|KEY=4|FLAG=1|TOTXTFLAG=1|NAME=テンダー|FROM=111|TO=222",
            "KOMOKU|NO=28|TO=99",
            "KOMOKU|NO=5|INDEX=7|KEY=6|FLAG=1|NAME=表示",
            "KOMOKU|NO=6|NAME=非表示",
            "KOMOKU|NO=7|INDEX=4|KEY=7|FLAG=1|NAME=偶数",
            "KOMOKU|NO=8|INDEX=21|KEY=8|FLAG=1|NAME=範囲外",
            "M|TENPO=1|S_DATE=20261201|DENP=1|KUBN=1|GYO=1|BUMON=20")

        Assert.Contains(Block("条件テスト PGM-ID : MT0504",
                              "Ver : " & GetType(Global.MT0504.RptMT0504_Out).Assembly.GetName().Version.ToString(),
                              "SEQ : 0"), result.Out)
        ' The print time changes on each run, so it is matched by a pattern; with TOTALPAGE 0 the
        ' single page reads 1 / 1.
        Assert.Matches(New Regex("^印字日時 : \d{4}年\d\d月\d\d日 \d\d:\d\d:\d\d 1 / 1 頁\r?$", RegexOptions.Multiline), result.Out)
        ' The block shows 20261201 as 2026/12/01, 900 as 09:00, and the asterisk in a name as a
        ' space. It shows only the From value for レジ, and for テンダー it shows TENDERFROM 55 with
        ' KOMOKU 28's TO in place of entry 4's own range.
        Assert.Contains(Block("検索条件",
                              "売上 日付 2026/12/01 ～ 2026/12/31 時刻 09:00 ～ 17:30",
                              "レジ 4",
                              "テンダー 55 ～ 99", Dashes, "項目 A B", "Z"), result.Out)
        ' Entries 5, 7 and 8 have FLAG=1 yet print nothing, and neither does entry 6.
        Assert.DoesNotContain("表示", result.Out)
        Assert.DoesNotContain("偶数", result.Out)
        Assert.DoesNotContain("範囲外", result.Out)
    End Sub

    ' Job D: each store on its own page, numbered within the store or across the report.
    <Fact>
    Public Sub PageNumbersFollowTheTotalPageSetting()
        Dim rows As String() = {"M|TENPO=1|S_DATE=20261201|DENP=1|KUBN=1|GYO=1|BUMON=20",
                                "M|TENPO=2|S_DATE=20261201|DENP=2|KUBN=1|GYO=1|BUMON=20"}
        ' For a line ending 12:34:56 1 / 1 頁, the last colon plus four skips the seconds and the
        ' space, leaving 1 / 1 頁.
        Dim pageTexts = Function(totalPage As Integer) Run(totalPage, rows).Lines.
            Where(Function(l) l.StartsWith("印字日時")).Select(Function(l) l.Substring(l.LastIndexOf(":"c) + 4))

        ' TOTALPAGE 0 numbers each store's pages against that store's page count, while 1 numbers
        ' pages across the report and shows no count.
        Assert.Equal({"1 / 1 頁", "1 / 1 頁"}, pageTexts(0))
        Assert.Equal({"1 頁", "2 頁"}, pageTexts(1))
    End Sub

    ' Job E: one bookmark node per store and per slip, with the page it starts on.
    <Fact>
    Public Sub BookmarksListStoresAndSlipsWithTheirPages()
        Dim result = Run(0,
            "M|TENPO=1|S_DATE=20261201|REGNO=1|DENP=1|KUBN=1|GYO=1|BUMON=20",
            "M|TENPO=1|S_DATE=20261201|REGNO=1|DENP=1|KUBN=1|GYO=2|BUMON=20",
            "M|TENPO=1|S_DATE=20261201|REGNO=1|DENP=2|KUBN=2|GYO=1|BUMON=20",
            "M|TENPO=2|S_DATE=20261202|REGNO=2|DENP=3|KUBN=1|GYO=1|BUMON=20")

        ' Slip 1's second line adds no node, since Document.AddBookmark reuses a node with the
        ' same text and keeps the page it was first added on.
        Assert.Equal({"(店舗：1)本店 ... 1",
                      "  (売上日付：2026/12/01)(Reg：1)(伝票番号：1)(区分：売上) ... 1",
                      "  (売上日付：2026/12/01)(Reg：1)(伝票番号：2)(区分：返品) ... 1",
                      "(店舗：2)駅前店 ... 2",
                      "  (売上日付：2026/12/02)(Reg：2)(伝票番号：3)(区分：売上) ... 2"},
                     result.Lines.SkipWhile(Function(l) l <> "=== Bookmarks ===").Skip(1).Where(Function(l) l <> ""))
    End Sub

    ' Job F: detail lines alternate, and each slip starts White.
    <Fact>
    Public Sub DetailShadingRestartsWhiteOnEachSlip()
        Dim result = Run(0,
            "M|TENPO=1|S_DATE=20261201|DENP=1|KUBN=1|GYO=1|BUMON=20",
            "M|TENPO=1|S_DATE=20261201|DENP=1|KUBN=1|GYO=2|BUMON=20",
            "M|TENPO=1|S_DATE=20261201|DENP=1|KUBN=1|GYO=3|BUMON=20",
            "M|TENPO=1|S_DATE=20261201|DENP=2|KUBN=1|GYO=1|BUMON=20")

        ' These are the colour tags of the four detail lines: slip 1's lines alternate, and slip
        ' 2's first line starts White again.
        Assert.Equal({"[White]", "[WhiteSmoke]", "[White]", "[White]"},
                     result.Lines.Where(Function(l) l.StartsWith("[")).Select(Function(l) l.Substring(0, l.IndexOf("]"c) + 1)))
    End Sub

    ' Job G: progress on standard error, read so far against the total.
    <Fact>
    Public Sub ProgressCountsRowsReadAgainstTheTotal()
        Dim result = Run(0,
            "M|TENPO=1|S_DATE=20261201|DENP=1|KUBN=1|GYO=1|BUMON=20",
            "M|TENPO=1|S_DATE=20261201|DENP=1|KUBN=1|GYO=2|BUMON=20",
            "M|TENPO=1|S_DATE=20261201|DENP=2|KUBN=1|GYO=1|BUMON=20")

        ' Progress goes only to standard error, one line per M row read, against the count of M
        ' rows.
        Assert.Equal({"1 / 3", "2 / 3", "3 / 3"}, result.Err.Split(Environment.NewLine, StringSplitOptions.RemoveEmptyEntries))
        Assert.DoesNotContain("1 / 3", result.Out)
    End Sub
End Class
