''' <summary>Progress display of a print run.</summary>
Public Class cntFP
    ''' <summary>0: the total of rows; 1: the rows read so far.</summary>
    Public mcntFPintPbar(1) As Integer

    ''' <summary>
    ''' Shows the rows read so far against the total on standard error, apart from the document.
    ''' intKind is the caller's display kind; the console shows every kind alike.
    ''' </summary>
    Public Sub cntsubFP_Disp(ByVal intKind As Integer)
        Console.Error.WriteLine(mcntFPintPbar(1) & " / " & mcntFPintPbar(0))
    End Sub
End Class
