''' <summary>
''' Globals of program MT0504 and its start. Main fills them from MT0504.ini and the print-data
''' file before RptMT0504_Out is built, since the report reads them from its constructor on.
''' </summary>
Public Module modMT0504

    ''' <summary>One search-condition entry (KOMOKU row).</summary>
    Public Structure typ項目Data
        ''' <summary>
        ''' Main fills these from the KOMOKU columns INDEX, KEY, FLAG, TOTXTFLAG and NAME; a slot
        ''' whose number no KOMOKU row names keeps zeros and Nothing.
        ''' </summary>
        Public mintIndex As Integer
        Public mintKey As Integer
        Public mintFlag As Integer
        Public mintToTxtFlag As Integer
        Public mstrName As String
    End Structure

    ''' <summary>The range of one search condition.</summary>
    Public Structure typPara基本
        ''' <summary>
        ''' Main fills these from KOMOKU's FROM and TO into the slot of the same NO as in
        ''' gudt項目Data, so entry n of both arrays belongs to condition n.
        ''' </summary>
        Public lngFrom As Long
        Public lngTo As Long
    End Structure

    ''' <summary>The headings lblH1 to lblH30 show.</summary>
    Public Structure typ帳票ヘッダー項目Data
        ''' <summary>
        ''' Main fills only element 1 of gudt帳票ヘッダー項目Data, from the HEAD row's NM1 to NM30.
        ''' </summary>
        Public mstrHeaderNm1, mstrHeaderNm2, mstrHeaderNm3, mstrHeaderNm4, mstrHeaderNm5 As String
        Public mstrHeaderNm6, mstrHeaderNm7, mstrHeaderNm8, mstrHeaderNm9, mstrHeaderNm10 As String
        Public mstrHeaderNm11, mstrHeaderNm12, mstrHeaderNm13, mstrHeaderNm14, mstrHeaderNm15 As String
        Public mstrHeaderNm16, mstrHeaderNm17, mstrHeaderNm18, mstrHeaderNm19, mstrHeaderNm20 As String
        Public mstrHeaderNm21, mstrHeaderNm22, mstrHeaderNm23, mstrHeaderNm24, mstrHeaderNm25 As String
        Public mstrHeaderNm26, mstrHeaderNm27, mstrHeaderNm28, mstrHeaderNm29, mstrHeaderNm30 As String
    End Structure

    ''' <summary>
    ''' These refer to the same DataTable objects that gobjCommDB.mdsDB holds. Main sets them after
    ''' SubOpen, and before that they are Nothing.
    ''' </summary>
    Public gDBTableM As DataTable
    Public gDBTableT As DataTable
    Public gdtbTenpo As DataTable
    Public gdtbBumon As DataTable
    Public gdtbSname As DataTable

    ''' <summary>
    ''' clsKmf and clsSyohn look up rows in gobjCommDB.mdsDB, so their lookups need SubOpen to have
    ''' run first.
    ''' </summary>
    Public gobjCommDB As New clsCommDB
    Public gobjSyohn As New clsSyohn
    Public gobjKmf As New clsKmf
    Public gcntFP As New cntFP

    Public gstrPGMID As String = "MT0504"
    ''' <summary>
    ''' The version is read from the assembly this module is built into.
    ''' </summary>
    Public gstrVER As String = GetType(modMT0504).Assembly.GetName().Version.ToString()
    Public gHeaderTitle As String
    Public gintIniTotalPage As Integer
    Public gintIni会社 As Integer
    Public glngTenderFrom As Long

    ''' <summary>
    ''' A bound of 30 gives slots 0 to 30, so a KOMOKU NO outside that range throws
    ''' IndexOutOfRangeException in Main.
    ''' </summary>
    Public gudt項目Data(30) As typ項目Data
    Public gPara基本(30) As typPara基本
    Public gudt帳票ヘッダー項目Data(1) As typ帳票ヘッダー項目Data

    ''' <summary>
    ''' Prints the sales slip detail report of the print-data file args(0) to standard output.
    ''' </summary>
    Public Sub Main(ByVal args() As String)
        ' The ini and schema files are found beside the program, whatever the working directory
        ' is.
        Dim strDir As String = AppContext.BaseDirectory
        Dim ini As IConfiguration = New ConfigurationBuilder().AddIniFile(Path.Combine(strDir, "MT0504.ini")).Build()
        ' The ini provider keys a value by section and name, so KAISYA under [MT0504] is read as
        ' MT0504:KAISYA.
        gintIni会社 = CInt(ini("MT0504:KAISYA"))
        gintIniTotalPage = CInt(ini("MT0504:TOTALPAGE"))

        ' The schema is read before the data, so the tables have their columns and the keys
        ' Rows.Find searches by. Elements the schema does not define are not loaded.
        gobjCommDB.SubOpen(Path.Combine(strDir, "MT0504.xsd"), args(0))
        With gobjCommDB.mdsDB
            gDBTableM = .Tables("M")
            gDBTableT = .Tables("T")
            gdtbTenpo = .Tables("TENPO")
            gdtbBumon = .Tables("BUMON")
            gdtbSname = .Tables("SNAME")

            ' ReDim empties both arrays, so when Main runs again in the same process no condition
            ' from the previous file is left.
            ReDim gudt項目Data(30)
            ReDim gPara基本(30)
            For Each row As DataRow In .Tables("KOMOKU").Rows
                ' NO picks the slot, so KOMOKU rows may come in any order, and a later row with
                ' the same NO overwrites the earlier one.
                Dim intNo As Integer = row("NO")
                gudt項目Data(intNo).mintIndex = row("INDEX")
                gudt項目Data(intNo).mintKey = row("KEY")
                gudt項目Data(intNo).mintFlag = row("FLAG")
                gudt項目Data(intNo).mintToTxtFlag = row("TOTXTFLAG")
                gudt項目Data(intNo).mstrName = row("NAME").ToString()
                gPara基本(intNo).lngFrom = row("FROM")
                gPara基本(intNo).lngTo = row("TO")
            Next

            ' Only the first HEAD row is read; when there is no HEAD row, Rows(0) throws.
            Dim rowHead As DataRow = .Tables("HEAD").Rows(0)
            gHeaderTitle = rowHead("TITLE").ToString()
            gobjCommDB.mintPrintSEQ_999 = rowHead("SEQ")
            glngTenderFrom = rowHead("TENDERFROM")
            With gudt帳票ヘッダー項目Data(1)
                .mstrHeaderNm1 = rowHead("NM1").ToString()
                .mstrHeaderNm2 = rowHead("NM2").ToString()
                .mstrHeaderNm3 = rowHead("NM3").ToString()
                .mstrHeaderNm4 = rowHead("NM4").ToString()
                .mstrHeaderNm5 = rowHead("NM5").ToString()
                .mstrHeaderNm6 = rowHead("NM6").ToString()
                .mstrHeaderNm7 = rowHead("NM7").ToString()
                .mstrHeaderNm8 = rowHead("NM8").ToString()
                .mstrHeaderNm9 = rowHead("NM9").ToString()
                .mstrHeaderNm10 = rowHead("NM10").ToString()
                .mstrHeaderNm11 = rowHead("NM11").ToString()
                .mstrHeaderNm12 = rowHead("NM12").ToString()
                .mstrHeaderNm13 = rowHead("NM13").ToString()
                .mstrHeaderNm14 = rowHead("NM14").ToString()
                .mstrHeaderNm15 = rowHead("NM15").ToString()
                .mstrHeaderNm16 = rowHead("NM16").ToString()
                .mstrHeaderNm17 = rowHead("NM17").ToString()
                .mstrHeaderNm18 = rowHead("NM18").ToString()
                .mstrHeaderNm19 = rowHead("NM19").ToString()
                .mstrHeaderNm20 = rowHead("NM20").ToString()
                .mstrHeaderNm21 = rowHead("NM21").ToString()
                .mstrHeaderNm22 = rowHead("NM22").ToString()
                .mstrHeaderNm23 = rowHead("NM23").ToString()
                .mstrHeaderNm24 = rowHead("NM24").ToString()
                .mstrHeaderNm25 = rowHead("NM25").ToString()
                .mstrHeaderNm26 = rowHead("NM26").ToString()
                .mstrHeaderNm27 = rowHead("NM27").ToString()
                .mstrHeaderNm28 = rowHead("NM28").ToString()
                .mstrHeaderNm29 = rowHead("NM29").ToString()
                .mstrHeaderNm30 = rowHead("NM30").ToString()
            End With
        End With

        ' Run prints into rpt.Document, and Save then writes its pages and its bookmark tree to
        ' standard output.
        Dim rpt As New RptMT0504_Out
        rpt.Run()
        rpt.Document.Save(Console.Out)
    End Sub

End Module
