Imports Xunit
Public Class Form1Tests
    <Fact>
    Public Sub Carga()
        Dim f As New RfcCnf.Form1
        Assert.NotNull(f)
    End Sub
End Class
