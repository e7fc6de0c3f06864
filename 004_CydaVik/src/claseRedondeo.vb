''' <summary>
''' Rounds an amount half up to the given number of decimals, as the invoice forms' own
''' Redondeo does (Int(x * 10 ^ n + 0.5)): 12.345 gives 12.35 and -12.345 gives -12.34, where
''' Math.Round would give 12.34 (it rounds halves to even).
''' </summary>
Public Class claseRedondeo
    Public Function Redondeo(ByVal decImporte As Decimal, ByVal intDecimales As Integer) As Decimal
        Dim decFactor As Decimal = CDec(10 ^ intDecimales)
        Return Decimal.Floor(decImporte * decFactor + 0.5D) / decFactor
    End Function
End Class
