''' <summary>Item lookup in the SYOHN table.</summary>
Public Class clsSyohn
    Public Structure typSYOHN
        Public mintKAISYA As Integer
        Public mintTENPO As Integer
        Public mlngCD As Long
        Public mstrNM As String
    End Structure

    Public mudtSYOHN() As typSYOHN

    ''' <summary>
    ''' Finds the item of element 0 by company, store and code, and fills its mstrNM. Returns False
    ''' when there is no such item.
    ''' </summary>
    Public Function fnc商品_get() As Boolean
        With mudtSYOHN(0)
            Dim row As DataRow = gobjCommDB.mdsDB.Tables("SYOHN").Rows.Find(New Object() {.mintKAISYA, .mintTENPO, .mlngCD})
            If row Is Nothing Then Return False
            .mstrNM = row("NM").ToString()
        End With
        Return True
    End Function
End Class
