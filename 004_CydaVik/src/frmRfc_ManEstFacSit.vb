' Loads an invoice summary from the RfcFacturas table and shows it in labels when the form opens.
' Calcular_Totales opens one shared connection and runs a COUNT and two SUM queries, first over
' all rows and then for each RfcFacturas_TipFac value '0', '1' and '2'. For each group it shows
' the count, that count's share of the overall count, and subtotal plus IVA. A failed query leaves
' its value at zero rather than stopping the form. PreparaStr builds the quoted literals used in
' the WHERE clauses.
Imports System.Data.SqlClient

Public Class frmRfc_ManEstFacSit

    ''' <summary>
    ''' Opened and then closed and disposed within one run of Calcular_Totales; the connection
    ''' string is assigned just before Open.
    ''' </summary>
    Dim cnnBDRFC As New SqlConnection
    Dim davFac As New DataView
    Dim dapFac As New SqlDataAdapter
    Dim dasFac As New DataSet
    Dim datFac As New DataTable
    Dim strFac As String
    Dim cmdFac As New SqlCommand
    Dim darFac As SqlDataReader

    Dim cmdDatos As New SqlCommand
    Dim strDatos As String

    Dim cmdSum As New SqlCommand
    Dim strSum As String

    Dim intNumMos As Integer
    Dim intNumKio As Integer
    Dim intNumWeb As Integer
    Dim intNumTot As Integer
    Dim decImpMos As Decimal
    Dim decImpKio As Decimal
    Dim decImpWeb As Decimal
    Dim decImpTot As Decimal
    ''' <summary>
    ''' decSub and decIva are working values shared by every group: each pair of SUM queries
    ''' overwrites them before its amount is built.
    ''' </summary>
    Dim decSub As Decimal
    Dim decIva As Decimal
    Dim decPorMos As Decimal
    Dim decPorKio As Decimal
    Dim decPorWeb As Decimal

    Private Sub frmRfc_ManEstFacSit_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Runs before the resize and logo steps; Open is outside any Try, so a connection error
        ' leaves this handler before the form is sized, centred or given its logo.
        Calcular_Totales()

        'Tamaño de la forma
        Dim res As New claseResizeForm
        res.ResizeForm(Me, mWidht, mHeight)
        CenterToScreen()

        Dim Logo As claseLogoSierra
        Logo = New claseLogoSierra
        Logo.clase_ExhibeLogo()

        ' If the logo image cannot be read, the error is swallowed and PicLogo keeps whatever
        ' image it already had.
        Try
            PicLogo.Image = Logo.clase_picLogo1c
        Catch ex As Exception
        End Try

        ' As with the picture, an icon failure is ignored and the form keeps its current icon.
        Try
            Me.Icon = Logo.clase_icon
        Catch ex As Exception
        End Try

    End Sub

    Private Sub Calcular_Totales()

        'Abre la conexion y el comando
        cnnBDRFC.ConnectionString = modstrcnnBDRFC
        ' Every query below reuses this one open connection, so it must stay open until the last
        ' SUM has run.
        cnnBDRFC.Open()


        'Total de Facturas
        strSum = "SELECT COUNT(RfcFacturas_Factura) " & _
                 "FROM RfcFacturas "
        cmdSum = New SqlCommand(strSum, cnnBDRFC)
        Try
            ' Any failure, such as a lost connection or a bad cast, is reported as zero invoices
            ' rather than an error.
            intNumTot = CType(cmdSum.ExecuteScalar, Integer)
        Catch ex As Exception
            intNumTot = 0
        End Try


        lblNumTot.Text = Format(intNumTot, "#,##0")


        'Total de Subtotal
        strSum = "SELECT SUM(RfcFacturas_SubTotal) " & _
                 "FROM RfcFacturas "
        cmdSum = New SqlCommand(strSum, cnnBDRFC)
        Try
            ' SUM over a table with no rows returns DBNull, and CType to Decimal then throws, so
            ' the catch turns an empty table into 0.
            decSub = CType(cmdSum.ExecuteScalar, Decimal)
        Catch ex As Exception
            decSub = 0
        End Try

        'Total de Iva
        strSum = "SELECT SUM(RfcFacturas_Iva) " & _
                 "FROM RfcFacturas "
        cmdSum = New SqlCommand(strSum, cnnBDRFC)
        Try
            decIva = CType(cmdSum.ExecuteScalar, Decimal)
        Catch ex As Exception
            decIva = 0
        End Try

        ' Shown amounts are subtotal plus IVA, e.g. 1000.00 + 160.00 = 1160.00, displayed as
        ' "1,160.00".
        decImpTot = decSub + decIva

        lblImpTot.Text = Format(decImpTot, "#,##0.00")


        'MOSTRADOR

        'Total de Facturas
        strSum = "SELECT COUNT(RfcFacturas_factura) " & _
                 "FROM RfcFacturas " & _
                 "WHERE RfcFacturas_TipFac = " & PreparaStr("0")
        cmdSum = New SqlCommand(strSum, cnnBDRFC)
        Try
            intNumMos = CType(cmdSum.ExecuteScalar, Integer)
        Catch ex As Exception
            intNumMos = 0
        End Try

        lblNumMos.Text = Format(intNumMos, "#,##0")


        Try
            ' Guards the division so an empty table shows 0.0%; otherwise e.g. 25 of 200 invoices
            ' gives 0.125, formatted as "12.5%".
            If intNumTot = 0 Then
                lblPorMos.Text = Format(0, "##0.0%").ToString
            Else
                lblPorMos.Text = Format(intNumMos / intNumTot, "##0.0%").ToString
            End If
        Catch ex As Exception
            lblPorMos.Text = Format(0, "##0.0%").ToString
        End Try

        'Total de Subtotal
        strSum = "SELECT SUM(RfcFacturas_SubTotal) " & _
                 "FROM RfcFacturas " & _
                 "WHERE RfcFacturas_TipFac = " & PreparaStr("0")
        cmdSum = New SqlCommand(strSum, cnnBDRFC)
        Try
            decSub = CType(cmdSum.ExecuteScalar, Decimal)
        Catch ex As Exception
            decSub = 0
        End Try


        'Total de Iva
        strSum = "SELECT SUM(RfcFacturas_Iva) " & _
                 "FROM RfcFacturas " & _
                 "WHERE RfcFacturas_TipFac = " & PreparaStr("0")
        cmdSum = New SqlCommand(strSum, cnnBDRFC)
        Try
            decIva = CType(cmdSum.ExecuteScalar, Decimal)
        Catch ex As Exception
            decIva = 0
        End Try

        ' Each group amount comes from its own queries, so the three group amounts add up to the
        ' overall figure only when every row has a TipFac of '0', '1' or '2'.
        decImpMos = decSub + decIva

        lblImpMos.Text = Format(decImpMos, "#,##0.00")


        'KIOSCO

        'Total de Facturas
        strSum = "SELECT COUNT(RfcFacturas_factura) " & _
                 "FROM RfcFacturas " & _
                 "WHERE RfcFacturas_TipFac = " & PreparaStr("1")
        cmdSum = New SqlCommand(strSum, cnnBDRFC)
        Try
            intNumKio = CType(cmdSum.ExecuteScalar, Integer)
        Catch ex As Exception
            intNumKio = 0
        End Try

        lblNumKio.Text = Format(intNumKio, "#,##0")


        Try
            If intNumTot = 0 Then
                lblPorKio.Text = Format(0, "##0.0%").ToString
            Else
                ' Shares are taken against intNumTot from the first query, not against the sum of
                ' the group counts.
                lblPorKio.Text = Format(intNumKio / intNumTot, "##0.0%").ToString
            End If
        Catch ex As Exception
            lblPorKio.Text = Format(0, "##0.0%").ToString
        End Try

        'Total de Subtotal
        strSum = "SELECT SUM(RfcFacturas_SubTotal) " & _
                 "FROM RfcFacturas " & _
                 "WHERE RfcFacturas_TipFac = " & PreparaStr("1")
        cmdSum = New SqlCommand(strSum, cnnBDRFC)
        Try
            decSub = CType(cmdSum.ExecuteScalar, Decimal)
        Catch ex As Exception
            decSub = 0
        End Try


        'Total de Iva
        strSum = "SELECT SUM(RfcFacturas_Iva) " & _
                 "FROM RfcFacturas " & _
                 "WHERE RfcFacturas_TipFac = " & PreparaStr("1")
        cmdSum = New SqlCommand(strSum, cnnBDRFC)
        Try
            decIva = CType(cmdSum.ExecuteScalar, Decimal)
        Catch ex As Exception
            decIva = 0
        End Try

        decImpKio = decSub + decIva

        lblImpKio.Text = Format(decImpKio, "#,##0.00")


        'WEB

        'Total de Facturas
        strSum = "SELECT COUNT(RfcFacturas_factura) " & _
                 "FROM RfcFacturas " & _
                 "WHERE RfcFacturas_TipFac = " & PreparaStr("2")
        cmdSum = New SqlCommand(strSum, cnnBDRFC)
        Try
            intNumWeb = CType(cmdSum.ExecuteScalar, Integer)
        Catch ex As Exception
            intNumWeb = 0
        End Try

        lblNumWeb.Text = Format(intNumWeb, "#,##0")


        Try
            If intNumTot = 0 Then
                lblPorWeb.Text = Format(0, "##0.0%").ToString
            Else
                ' The same zero guard as the other groups; if the counts are inconsistent, the
                ' percentages need not add to 100%.
                lblPorWeb.Text = Format(intNumWeb / intNumTot, "##0.0%").ToString
            End If
        Catch ex As Exception
            lblPorWeb.Text = Format(0, "##0.0%").ToString
        End Try

        'Total de Subtotal
        strSum = "SELECT SUM(RfcFacturas_SubTotal) " & _
                 "FROM RfcFacturas " & _
                 "WHERE RfcFacturas_TipFac = " & PreparaStr("2")
        cmdSum = New SqlCommand(strSum, cnnBDRFC)
        Try
            decSub = CType(cmdSum.ExecuteScalar, Decimal)
        Catch ex As Exception
            decSub = 0
        End Try


        'Total de Iva
        strSum = "SELECT SUM(RfcFacturas_Iva) " & _
                 "FROM RfcFacturas " & _
                 "WHERE RfcFacturas_TipFac = " & PreparaStr("2")
        cmdSum = New SqlCommand(strSum, cnnBDRFC)
        Try
            decIva = CType(cmdSum.ExecuteScalar, Decimal)
        Catch ex As Exception
            decIva = 0
        End Try

        decImpWeb = decSub + decIva

        lblImpWeb.Text = Format(decImpWeb, "#,##0.00")


        'Cierra la conexion y el comando
        cnnBDRFC.Close()
        ' After Dispose this connection object is finished with; the form does not open it again.
        cnnBDRFC.Dispose()
    End Sub

    ''' <summary>
    ''' Turns a value into an SQL literal for string concatenation: blank or whitespace-only input
    ''' gives the unquoted keyword NULL. Otherwise single quotes are doubled and the trimmed result
    ''' is wrapped in quotes, e.g. " O'Hara " becomes 'O''Hara'.
    ''' </summary>
    Private Function PreparaStr(ByVal strValor As String) As String

        'Si el campo esta vacio, regresa un NULL
        If strValor.Trim = "" Then
            ' The result is NULL, not 'NULL', so a comparison with "= NULL" in a WHERE clause
            ' would match no rows.
            Return "NULL"
        End If

        'Si trae ' la cambiara por ''
        strValor = Replace(strValor, "'", "''")
        'Delimita el string con '
        Return "'" & strValor.Trim & "'"

    End Function

End Class
