''' <summary>
''' Starts the program the way the README does: MT0504.ini beside the program, a print-data file as
''' the only argument, the document on standard output and the progress on standard error.
''' </summary>
Friend Module Start
    Private ReadOnly BaseRows As String() = {
        "HEAD|TITLE=売上伝票明細表|SEQ=7", "MSG|NO=87|MSG_1=該当なし",
        "TENPO|TENPO=1|NM=本店", "TENPO|TENPO=2|NM=駅前店", "BUMON|BUMON=20|NM=日配",
        "SNAME|KBN=7|CD=1|NM=現金", "SNAME|KBN=7|CD=2|NM=クレジット",
        "SYOHN|KAISYA=1|TENPO=1|CD=4901234567894|NM=りんご", "KMF|KAISYA=1|CD=1001|NM=山田太郎"}

    ''' <summary>
    ''' Writes a print-data file of the given rows ("TABLE|COLUMN=value|..."), followed by a heading,
    ''' message 87, two stores and a few names, and starts the program on it.
    ''' </summary>
    Public Function Run(ByVal totalPage As Integer, ParamArray rows() As String) As (Out As String, Lines As String(), Err As String)
        Dim file As String = Path.GetTempFileName()
        Dim xml As New XElement("MT0504",
            rows.Concat(BaseRows).Select(Function(r) New XElement(r.Split("|"c)(0),
                r.Split("|"c).Skip(1).Select(Function(c) New XElement(c.Split("="c)(0), c.Split("="c)(1))))))
        xml.Save(file)
        Try
            Return RunFile(file, totalPage)
        Finally
            IO.File.Delete(file)
        End Try
    End Function

    Public Function RunFile(ByVal file As String, Optional ByVal totalPage As Integer = 0) As (Out As String, Lines As String(), Err As String)
        IO.File.WriteAllText(Path.Combine(AppContext.BaseDirectory, "MT0504.ini"), "[MT0504]" & vbLf & "KAISYA=1" & vbLf & "TOTALPAGE=" & totalPage & vbLf)
        Dim out As New StringWriter, err As New StringWriter
        Dim oldOut As TextWriter = Console.Out, oldErr As TextWriter = Console.Error
        Console.SetOut(out)
        Console.SetError(err)
        Try
            Global.MT0504.modMT0504.Main({file})
        Finally
            Console.SetOut(oldOut)
            Console.SetError(oldErr)
        End Try
        Return (out.ToString(), out.ToString().Split(Environment.NewLine), err.ToString())
    End Function
End Module
