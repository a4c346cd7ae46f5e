''' <summary>Customer lookup in the KMF table.</summary>
Public Class clsKmf
    Public mintKaisya As Integer
    Public mlngCd As Long
    Public mstrKmf_Name As String

    ''' <summary>
    ''' Finds the customer mlngCd of company mintKaisya and fills mstrKmf_Name. Returns False when
    ''' there is no such customer.
    ''' </summary>
    Public Function fncKmf_Check() As Boolean
        Dim row As DataRow = gobjCommDB.mdsDB.Tables("KMF").Rows.Find(New Object() {mintKaisya, mlngCd})
        If row Is Nothing Then Return False
        mstrKmf_Name = row("NM").ToString()
        Return True
    End Function
End Class
