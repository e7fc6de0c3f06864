''' <summary>
''' The amount in words for the printed invoices, in the form the forms show
''' ("CIEN PESOS 00/100"): the whole part in Spanish words, the currency (PESOS for "P", DOLARES
''' for "D"; PESO/DOLAR for one; "DE PESOS" after whole millions) and the cents as NN/100. Set
''' Clase_DblImporte and Clase_StrMoneda, call Clase_ConvierteImporteAtexto and read
''' Clase_StrImporte. Example: 1234.56 in "P" gives "MIL DOSCIENTOS TREINTA Y CUATRO PESOS 56/100".
''' </summary>
Public Class claseImporteAtexto
    Public Clase_DblImporte As Double
    Public Clase_StrMoneda As String = "P"
    Public Clase_StrImporte As String = ""

    Private Shared ReadOnly strUnidades() As String = {"", "UN", "DOS", "TRES", "CUATRO", "CINCO", "SEIS", "SIETE", "OCHO", "NUEVE",
        "DIEZ", "ONCE", "DOCE", "TRECE", "CATORCE", "QUINCE", "DIECISEIS", "DIECISIETE", "DIECIOCHO", "DIECINUEVE",
        "VEINTE", "VEINTIUN", "VEINTIDOS", "VEINTITRES", "VEINTICUATRO", "VEINTICINCO", "VEINTISEIS", "VEINTISIETE", "VEINTIOCHO", "VEINTINUEVE"}
    Private Shared ReadOnly strDecenas() As String = {"", "", "", "TREINTA", "CUARENTA", "CINCUENTA", "SESENTA", "SETENTA", "OCHENTA", "NOVENTA"}
    Private Shared ReadOnly strCentenas() As String = {"", "CIENTO", "DOSCIENTOS", "TRESCIENTOS", "CUATROCIENTOS", "QUINIENTOS", "SEISCIENTOS", "SETECIENTOS", "OCHOCIENTOS", "NOVECIENTOS"}

    Public Sub Clase_ConvierteImporteAtexto()
        Dim decImporte As Decimal = Math.Round(CDec(Math.Abs(Clase_DblImporte)), 2, MidpointRounding.AwayFromZero)
        Dim decEntero As Decimal = Decimal.Truncate(decImporte)
        Dim intCentavos As Integer = CInt((decImporte - decEntero) * 100)
        Dim strSingular As String, strPlural As String

        If Clase_StrMoneda = "D" Then
            strSingular = "DOLAR" : strPlural = "DOLARES"
        Else
            strSingular = "PESO" : strPlural = "PESOS"
        End If

        Dim strLetras As String
        If decEntero = 0 Then
            strLetras = "CERO " & strPlural
        ElseIf decEntero = 1 Then
            strLetras = "UN " & strSingular
        Else
            strLetras = Letras(decEntero)
            ' Whole millions take "DE": UN MILLON DE PESOS.
            If decEntero Mod 1000000D = 0 Then
                strLetras = strLetras & " DE " & strPlural
            Else
                strLetras = strLetras & " " & strPlural
            End If
        End If

        Clase_StrImporte = strLetras & " " & Format(intCentavos, "00") & "/100"
    End Sub

    ''' <summary>
    ''' Words for a whole number above zero, read in groups of three digits: millions, thousands
    ''' and units. A one before a noun is UN (VEINTIUN MIL, UN MILLON).
    ''' </summary>
    Private Function Letras(ByVal decNumero As Decimal) As String
        Dim decMillones As Decimal = Decimal.Truncate(decNumero / 1000000D)
        Dim intMiles As Integer = CInt(Decimal.Truncate((decNumero Mod 1000000D) / 1000D))
        Dim intUnidades As Integer = CInt(decNumero Mod 1000D)
        Dim lstPartes As New List(Of String)

        If decMillones = 1 Then
            lstPartes.Add("UN MILLON")
        ElseIf decMillones > 1 Then
            lstPartes.Add(Letras(decMillones) & " MILLONES")
        End If
        If intMiles = 1 Then
            lstPartes.Add("MIL")
        ElseIf intMiles > 1 Then
            lstPartes.Add(Centenas(intMiles) & " MIL")
        End If
        If intUnidades > 0 Then
            lstPartes.Add(Centenas(intUnidades))
        End If
        Return String.Join(" ", lstPartes)
    End Function

    ''' <summary>Words for 1 to 999.</summary>
    Private Function Centenas(ByVal intNumero As Integer) As String
        If intNumero = 100 Then Return "CIEN"
        Dim intCentena As Integer = intNumero \ 100
        Dim intResto As Integer = intNumero Mod 100
        Dim strTexto As String = strCentenas(intCentena)
        Dim strDecena As String
        If intResto < 30 Then
            strDecena = strUnidades(intResto)
        ElseIf intResto Mod 10 = 0 Then
            strDecena = strDecenas(intResto \ 10)
        Else
            strDecena = strDecenas(intResto \ 10) & " Y " & strUnidades(intResto Mod 10)
        End If
        If strTexto <> "" And strDecena <> "" Then Return strTexto & " " & strDecena
        Return strTexto & strDecena
    End Function
End Class
