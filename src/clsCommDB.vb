''' <summary>
''' Holds the program's data. The print-data file, an XML DataSet typed by MT0504.xsd, takes the
''' place of the database.
''' </summary>
Public Class clsCommDB
    Public mdsDB As DataSet
    Public mstrMsg_1 As String
    ''' <summary>Print sequence number shown in the page header.</summary>
    Public mintPrintSEQ_999 As Integer

    Public Sub SubOpen(ByVal strSchemaFile As String, ByVal strDataFile As String)
        mdsDB = New DataSet
        mdsDB.ReadXmlSchema(strSchemaFile)
        mdsDB.ReadXml(strDataFile, XmlReadMode.IgnoreSchema)
    End Sub

    ''' <summary>
    ''' Reads messages intFrom to intTo of the MSG table and puts the text of the first into
    ''' mstrMsg_1. Returns False when that message is not there.
    ''' </summary>
    Public Function FncGET_MSG(ByVal intFrom As Integer, ByVal intTo As Integer) As Boolean
        Dim row As DataRow = mdsDB.Tables("MSG").Rows.Find(intFrom)
        If row Is Nothing Then Return False
        mstrMsg_1 = row("MSG_1").ToString()
        Return True
    End Function
End Class
