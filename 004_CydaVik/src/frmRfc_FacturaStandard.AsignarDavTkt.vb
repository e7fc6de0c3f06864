' Builds invoice concept lines from the selected ticket rows and totals them on the form. It also
' looks up an event by its key and prepares a dated point-of-sale backup database by copying,
' unpacking and attaching it. Asignar_DavTkt takes its amounts from per-folio detail in the sales
' database when mUseBdPdvVentas is set, and otherwise from the ticket view itself; it registers
' each line through Registra_EnGridG and then writes the subtotal, VAT, IEPS, discount and total
' labels. Event lookup runs from the menu or a key press through Proceso_Evento into Leer_Evento2,
' which fills shared fields that are read afterwards. Instalar_VentaPdv, Borrar_archivosPdv,
' Drop_BD and Asignar_conexion share strFechaBk, strConecBD and strBDPdv, so the date must be set
' before the others run.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports System.IO
Imports System.Management
Imports System.Net.Mail
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Text
Imports System.Xml.Serialization
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
Imports iTextSharp
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports CrDb = CrystalDecisions.CrystalReports.Engine
Imports CrRep = CrystalDecisions.ReportSource
Imports ZXing
Imports ZXing.Common
Imports SierraLib
Imports System.ServiceModel

Partial Public Class frmRfc_FacturaStandard
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Produces one grid concept per account or ticket row and leaves the invoice totals in
    ''' form-level fields; on any exception it disables print and save and leaves the total labels
    ''' as they were.
    ''' </summary>
    Private Sub Asignar_DavTkt()
        Dim decTotBas As Decimal = 0
        Dim decSumIva As Decimal = 0
        Dim decSumIeps As Decimal = 0

        ' Form-level accumulators are zeroed so that a second run does not add onto the totals of
        ' the previous one.
        decTotSub = 0
        decTotIva = 0
        decTotIeps = 0
        decTotIva = 0
        decTotDsc = 0
        decTotBas = 0
        decSumIva = 0
        decSumIeps = 0
        mdecDsc = 0
        Try
            ' With no ticket rows nothing is computed, and the label section below shows zero
            ' totals.
            If mDavTkt.Count > 0 Then
                If mUseBdPdvVentas Then
                    Dim strTabiva As String = "00"
                    Dim decTabIeps As Decimal = 0
                    Dim decBas As Decimal = 0
                    ' LstClaves collects every ticket key for the account query; the key is
                    ' converted to Integer, so a non-numeric key throws and ends in the outer
                    ' Catch.
                    Dim LstClaves As New List(Of Integer)
                    ' DicClaves sums aUnitario per location, so each location ends with its total
                    ' sale amount.
                    Dim DicClaves As New Dictionary(Of Integer, Decimal)
                    For i As Integer = 0 To mDavTkt.Count - 1
                        LstClaves.Add(mDavTkt(i)("aClave").Trim)
                        Dim aLoc As Integer = Convert.ToInt32(mDavTkt(i)("aLoc"))
                        Dim aUnitario As Decimal = Convert.ToDecimal(mDavTkt(i)("aUnitario"))

                        If DicClaves.ContainsKey(aLoc) Then
                            DicClaves(aLoc) += aUnitario
                        Else
                            DicClaves.Add(aLoc, aUnitario)
                        End If

                    Next

                    'Buscamos la llave con el valor más alto (máx. importe de venta)
                    Dim mLocMax As Integer = DicClaves.Keys(0) 'llave de la primera posición
                    Dim MaxVal As Decimal = DicClaves(mLocMax) 'valor de la primera posición
                    ' Picks the location with the highest summed amount; the comparison is strict,
                    ' so ties keep the earlier key. Example: location 1 = 150, location 2 = 150,
                    ' location 3 = 90 gives mLocMax = 1.
                    For Each k As Integer In DicClaves.Keys
                        If DicClaves(k) > MaxVal Then
                            MaxVal = DicClaves(k)
                            mLocMax = k
                        End If
                    Next

                    'Ahora asignarle al combo y a mLoc la de mayor valor
                    mLoc = mLocMax
                    ' The location number is used directly as the combo index, so the combo order
                    ' must match the location numbers; an index out of range throws into the outer
                    ' Catch.
                    cmbLoc.SelectedIndex = mLoc

                    ' davCtaP is replaced with a fresh view before LeerCtaBdPdvVentas fills it
                    ' from the collected keys.
                    davCtaP = New DataView
                    LeerCtaBdPdvVentas(LstClaves)
                    davCtaP = davCtaP

                    ' Each account row becomes one "Venta" concept; the per-account accumulators
                    ' are reset here, so decTotBas, decTotIeps, decSumIva and decTotDsc hold only
                    ' this account's values when they are copied out below.
                    For i As Integer = 0 To davCtaP.Count - 1
                        Dim intAux As Integer
                        Dim dtmFechaVta As Date
                        decUniX = 0
                        decExtX = 0
                        decDscX = 0
                        decDsc = 0
                        decPorcIva = 0
                        decTabIeps = 0
                        decBas16 = 0
                        decBas8 = 0
                        decBas0 = 0
                        decExt = 0
                        decTotBas = 0
                        decTotIeps = 0
                        decSumIva = 0
                        decTotDsc = 0
                        decBas = 0
                        decUnit = 0
                        decBasIeps = 0

                        ' Amounts are computed only when modIvaIncluido is "1"; otherwise the row
                        ' is still registered, carrying the zeroed values from the reset above.
                        If modIvaIncluido = "1" Then
                            ' Accounts with a zero aSubCalc are skipped entirely and get no grid
                            ' line.
                            If davCtaP(i)("aSubCalc") = 0 Then Continue For
                            Try
                                ' The folio is padded on the left with zeros to six characters and
                                ' becomes the key for LeerCdxBdPdvVentas; if the read fails the
                                ' folio is empty.
                                Me.strFolCta = davCtaP(i)("aFolTxt").padleft(6, "0").trim
                            Catch ex As Exception
                                strFolCta = ""
                            End Try
                            Try
                                ' Fallback values: -1 for the account number and today's date for
                                ' the sale date.
                                intAux = davCtaP(i)("aCon")
                            Catch ex As Exception
                                intAux = -1
                            End Try

                            Try
                                dtmFechaVta = CDate(davCtaP(i)("aFecVta"))
                            Catch ex As Exception
                                dtmFechaVta = CDate(Date.Now.Date)
                            End Try

                            Dim dtCdx As New DataTable
                            ' dtCdx holds the detail lines of this folio, and each line adds to
                            ' the account's sums.
                            dtCdx = LeerCdxBdPdvVentas(Me.strFolCta)
                            For Each reg As DataRow In dtCdx.Rows
                                Me.strSkuX = reg("pdvcdx_sku").Trim
                                If modIvaIncluido = "1" Then
                                    ' A line with a SKU takes its VAT and IEPS rates from the SKU
                                    ' columns; a line without one sets only the VAT rate, so
                                    ' decTabIeps keeps the value of an earlier line of the same
                                    ' account.
                                    If Me.strSkuX <> "" Then
                                        strTabiva = reg("pdvcdx_skutabieps")
                                        decPorcIva = reg("pdvcdx_skutabivaporc")
                                        decTabIeps = reg("pdvcdx_skutabiepsporc")
                                    Else
                                        decPorcIva = reg("pdvcdx_tabivaporc")
                                    End If
                                Else
                                    decPorcIva = modDecPorIva
                                End If

                                decBas = reg("pdvcdx_subcalc")
                                ' The stored discount includes taxes, so dividing by 1 + (VAT +
                                ' IEPS)/100 brings it to net. Example: 11.60 with VAT 16 and IEPS
                                ' 0 gives 11.60 / 1.16 = 10.00.
                                Dim decDscReg As Decimal = reg("pdvcdx_dsccalc") / (1 + ((decPorcIva + decTabIeps) / 100))
                                decDsc += decDscReg
                                ' Valores permitidos
                                Dim valor0 As Double = 0
                                Dim valor8 As Double = 8
                                Dim valor16 As Double = 16

                                Dim minValor As Double

                                ' Obtiene el valor original de la resta
                                Dim valorOriginal As Double

                                Dim dblIva As Double = reg("pdvcdx_ivacalc")
                                Dim dblIeps As Double = reg("pdvcdx_iepscalc")

                                ' Only lines that carry IEPS add their base to decBasIeps, which
                                ' feeds the IEPS check after the loop.
                                If dblIeps > 0 Then
                                    decBasIeps += decBas
                                End If


                                ' The effective VAT rate is tax / base × 100. When the base is
                                ' zero, the value declared in the loop without an initializer
                                ' keeps the one from the previous line (0 on the first line).
                                If decBas <> 0 Then valorOriginal = ((dblIva / decBas) * 100)
                                Dim DifOrg0 As Double = Math.Abs(valorOriginal - valor0)
                                Dim DifOrg8 As Double = Math.Abs(valorOriginal - valor8)
                                Dim DifOrg16 As Double = Math.Abs(valorOriginal - valor16)

                                ' Snaps the effective rate to the nearest of 0, 8 or 16, and ties
                                ' go to the lower rate. Examples: 15.98 → 16; exactly 4 → 0;
                                ' exactly 12 → 8.
                                If DifOrg0 <= DifOrg8 AndAlso DifOrg0 <= DifOrg16 Then
                                    ' El valor original es más cercano a 0 o es igual a ambas diferencias
                                    minValor = valor0
                                ElseIf DifOrg8 <= DifOrg16 Then
                                    ' El valor original es más cercano a 8 o igual a la diferencia con 16
                                    minValor = valor8
                                Else
                                    ' El valor original es más cercano a 16
                                    minValor = valor16
                                End If

                                ' The snapped rate replaces the table rate for bucketing; the net
                                ' discount above was already computed with the table rate.
                                decPorcIva = minValor

                                decSumIva += dblIva
                                decTotIeps += dblIeps
                                decTotBas += decBas
                                decTotDsc += decDscReg

                                ' minValor is always 0, 8 or 16, so each line's base lands in
                                ' exactly one bucket.
                                Select Case decPorcIva
                                    Case 0
                                        decBas0 += decBas
                                    Case 8
                                        decBas8 += decBas
                                    Case 16
                                        decBas16 += decBas
                                End Select

                                ' The extension adds the net discount back onto the base, so it
                                ' holds the pre-discount net amount. Example: base 90 and discount
                                ' 10 give 100.
                                decExt = decExt + decBas + decDscReg
                                decUnit += decBas

                            Next

                            ' If the summed IEPS differs from 8% of the IEPS base by 0.0001 or
                            ' more, it is replaced by that product. Example: base 100 with a
                            ' reported 7.90 becomes 8.00.
                            If decTotIeps > 0 Then
                                If Math.Abs(decTotIeps - (decBasIeps * 0.08)) >= 0.0001 Then ' Se establece una pequeña tolerancia para valores muy cercanos
                                    decTotIeps = decBasIeps * 0.08
                                End If
                            End If

                        End If

                        ' detalle del evento despliegue en grid
                        decUnit = decUnit
                        decIva = decSumIva
                        decDsc = decDsc
                        decBas16 = decBas16
                        decBas8 = decBas8
                        decBas0 = decBas0
                        decIeps = decTotIeps
                        decExt = decExt
                        decBasNet = decTotBas
                        decDscNet = decTotDsc
                        decBasIeps = decBasIeps


                        ' Every concept gets the same fixed description, quantity, unit and SAT
                        ' keys before Leer_Concepto0001 and Registra_EnGridG run.
                        strDes = "Venta"
                        strCan = "1"
                        strUni = "PZA"
                        decCob = 0
                        decCam = 0
                        decPro = 0
                        strCveSat = "01010101"
                        strUniSat = "ACT"
                        strCveEmi = "5001"

                        Leer_Concepto0001()
                        strCtaPred = ""
                        strUuid = ""
                        Registra_EnGridG()
                        ' The account's values are added into the invoice-level subtotal, VAT and
                        ' IEPS.
                        decTotSub += decUnit
                        decTotIva += decSumIva
                        decSumIeps += decTotIeps
                    Next

                Else
                    ' Without the sales database, amounts come straight from the ticket view's
                    ' extension, VAT and discount columns.
                    For intJ = 0 To mDavTkt.Count - 1
                        Try
                            strFolCta = mDavTkt(intJ)("aClave").Trim
                        Catch ex As Exception
                            strFolCta = ""
                        End Try
                        decExt = mDavTkt(intJ)("aExtension")
                        decIva = mDavTkt(intJ)("aIva")
                        decDsc = mDavTkt(intJ)("aDescuento")
                        ' When modSinIva is "1", the extension is treated as a total that includes
                        ' VAT, using whatever decPorcIva currently holds. Example: extension 116,
                        ' discount 11.60, rate 16 gives decUnit = 127.60 / 1.16 = 110, decDsc = 10
                        ' and decIva = 116 − (110 − 10) = 16.
                        If modSinIva = "1" Then
                            decTotFac = decExt
                            decUnit = Math.Round((decTotFac + decDsc) / (1 + (decPorcIva / 100)), 4)
                            decDsc = Math.Round((decDsc) / (1 + (decPorcIva / 100)), 4)
                            mdecDsc += decDsc
                            decIva = decTotFac - (decUnit - decDsc)
                        Else 'con iva
                            decUnit = decExt
                        End If
                        ' In the VAT-exclusive case, the discount box total grows only when
                        ' mMulTkt is "0"; the case above already added its discount.
                        If mMulTkt = "0" AndAlso modSinIva <> "1" Then
                            mdecDsc += decDsc
                        End If

                        ' detalle del evento despliegue en grid
                        strDes = "Venta"
                        strCan = "1"
                        strUni = "PZA"
                        decCob = 0
                        decCam = 0
                        decPro = 0
                        strCveSat = "01010101"
                        strUniSat = "ACT"
                        strCveEmi = "5001"

                        Leer_Concepto0001()
                        strCtaPred = ""
                        strUuid = ""
                        Registra_EnGridG()
                        decTotSub += decUnit
                        decTotIva += decIva
                        decTotDsc += decDsc
                    Next

                End If
            End If
        Catch ex As Exception
            ' Disabling print and save on error keeps a partially built invoice from being printed
            ' or saved.
            Logger.Show(ex.Message, "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Me.ImprimirToolStripButton.Enabled = False
            Me.GuardarToolStripButton1.Enabled = False
            Cursor.Current = Cursors.Default
            Exit Sub
        End Try
        ' This runs only when the calculation above completed.
        txtDsc.Text = Format(mdecDsc, "#,##0.00").ToString()

        ' Total = (subtotal − discount) + VAT, and IEPS is added on top for decTotal.
        decTotTot = (decTotSub - decTotDsc) + decTotIva
        decSubtotal = decTotSub
        decIva = decTotIva
        decTotal = decTotTot + decSumIeps
        lblSubtotal.Text = Format(decSubtotal, "#,##0.00").ToString()
        lblIva.Text = Format(decIva, "#,##0.00").ToString()
        lblTotal.Text = Format(decTotal, "#,##0.00").ToString()
        ' The IEPS labels are shown only when IEPS is positive; nothing here hides them again.
        If decSumIeps > 0 Then
            lblTitIeps.Visible = True
            lblIeps.Visible = True
        End If
        mdecIeps = decSumIeps
        decIeps = mdecIeps
        ' The displayed total is recomputed from each part rounded to two decimals away from zero,
        ' and it uses mdecDsc as the discount. Example: a subtotal of 100.005 counts as 100.01.
        decTotal = Math.Round(decSubtotal, 2, MidpointRounding.AwayFromZero) - Math.Round(mdecDsc, 2, MidpointRounding.AwayFromZero) + Math.Round(decIva, 2, MidpointRounding.AwayFromZero) + Math.Round(decSumIeps, 2, MidpointRounding.AwayFromZero)
        lblIeps.Text = Format(decSumIeps, "#,##0.00").ToString()
        lblTotal.Text = Format(decTotal, "#,##0.00").ToString()

        Try
            ' The record label shows how many ticket rows were processed; a failure here is
            ' ignored.
            lblReg.Text = mDavTkt.Count.ToString
        Catch ex As Exception
        End Try
        ' Once the totals are set, concept entry and the discount box are locked, and print and
        ' save are enabled again.
        Inicializa_concepto()
        txtClaveConcepto.Enabled = False
        davCardex.Sort = "aClave"
        Me.ImprimirToolStripButton.Enabled = True
        Me.GuardarToolStripButton1.Enabled = True
        Cursor.Current = Cursors.Default
        txtDsc.Enabled = False
    End Sub

    ''' <summary>
    ''' After the search dialog closes, mEve decides the next step: when it is empty, focus returns
    ''' to txtEve; otherwise the event is loaded.
    ''' </summary>
    Private Sub ConsultarEventosToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConsultarEventosToolStripMenuItem.Click
        Cursor.Current = Cursors.WaitCursor
        With New frmRfc_ConsultarEventos
            .ShowDialog()
            .Dispose()
        End With
        If mEve = "" Then
            txtEve.Focus()
        Else
            txtEve.Text = mEve
            strLocEveX = mEve
            Proceso_Evento()
        End If
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Relies on Leer_Evento2 setting bolExiste and strLocEve. A beep sounds only when mMet is 0.
    ''' When an event is found, the location combo is set and then locked, with "1" as the fallback
    ''' if selecting fails.
    ''' </summary>
    Private Sub Proceso_Evento()
        Leer_Evento2()
        If bolExiste = False Then
            If mMet = 0 Then
                Beep()
            End If
            ErrorProv.SetError(txtEve, "No existe el evento...")
            txtEve.Focus()
        Else
            ErrorProv.SetError(txtEve, "")
            Try
                Me.cmbLoc.SelectedItem = strLocEve
            Catch ex As Exception
                Me.cmbLoc.SelectedItem = "1"
            End Try
            Me.cmbLoc.Enabled = False
            txtEve.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Opens its own connection, with a 5-second timeout, on every call and reads the first
    ''' matching row: column 0 is the event number, column 1 the date and column 2 the location.
    ''' Each read falls back on failure, and the date also sets mdatFecTkt and the operation date
    ''' picker.
    ''' </summary>
    Private Sub Leer_Evento2()
        Try
            bolExiste = False
            cnnBDRFCEve.ConnectionString = modstrcnnBDRFC + ";Connect Timeout=5"
            cnnBDRFCEve.Open()
            strEve = "SELECT * FROM RfcEve " &
                "WHERE RfcEve_Cve = @RfcEve_Cve"
            cmdEve = New SqlCommand(strEve, cnnBDRFCEve)
            cmdEve.Parameters.AddWithValue("@RfcEve_Cve", txtEve.Text)
            ' The adapter is given the same query and parameter but is not executed here.
            dapEve.SelectCommand = New SqlCommand(strEve, cnnBDRFCEve)
            dapEve.SelectCommand.Parameters.AddWithValue("@RfcEve_Cve", txtEve.Text)
            darEve = cmdEve.ExecuteReader
            If darEve.HasRows Then
                If darEve.Read Then
                    Try
                        strNumEve = darEve.GetString(0).Trim
                    Catch ex As Exception
                        strNumEve = ""
                    End Try
                    Try
                        datFecEve = darEve.GetDateTime(1)
                    Catch ex As Exception
                        datFecEve = Today.Date
                    End Try
                    mdatFecTkt = datFecEve
                    dtpFecOpe.Value = datFecEve
                    Try
                        ' CInt removes leading zeros and spaces before the result is stored back
                        ' as text. Example: " 03" becomes "3"; non-numeric text becomes empty.
                        strLocEve = CInt(darEve.GetString(2).Trim)
                    Catch ex As Exception
                        strLocEve = ""
                    End Try
                    bolExiste = True
                End If
            End If
        Catch ex As Exception
            ' When mMet is 0 the error is only shown; otherwise it is also written through
            ' Grabar_ErrLog using strMsgTim.
            Select Case mMet
                Case 0
                    Logger.Show(ex.Message.ToString, "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Case Else
                    strMsgTim = ex.Message.ToString
                    Grabar_ErrLog()
                    Logger.Show(ex.Message, "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End Select
        Finally
            ' The connection is disposed after each lookup, which is why its ConnectionString is
            ' assigned again at the start of every call.
            If cmdEve IsNot Nothing Then cmdEve.Dispose()
            dapEve.Dispose()
            If darEve IsNot Nothing Then darEve.Close()
            cnnBDRFCEve.Close()
            cnnBDRFCEve.Dispose()
        End Try
    End Sub

    Private Sub txtEve_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtEve.KeyDown
        ' Either Enter or the Down arrow triggers the event lookup.
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then
            Proceso_Evento()
        End If
    End Sub

    ''' <summary>
    ''' Runs only when Leer_Order sets bolExisteFolio. It opens seven connections to the same
    ''' database, then reads the date, account, detail, payments, discounts and promotions before
    ''' registering the account and its transactions. The Finally closes every connection, and
    ''' exceptions pass on to the caller.
    ''' </summary>
    Private Sub Buscar_Folio2()

        Leer_Order()
        If bolExisteFolio = True Then
            Try
            cnnBDRFC.ConnectionString = modstrcnnBDRFC + ";Connect Timeout=5"
            cnnBDRFC.Open()
            cnnBDCta.ConnectionString = modstrcnnBDRFC + ";Connect Timeout=5"
            cnnBDCta.Open()
            cnnBDCdx.ConnectionString = modstrcnnBDRFC + ";Connect Timeout=5"
            cnnBDCdx.Open()
            cnnBDPag.ConnectionString = modstrcnnBDRFC + ";Connect Timeout=5"
            cnnBDPag.Open()
            cnnBDDsc.ConnectionString = modstrcnnBDRFC + ";Connect Timeout=5"
            cnnBDDsc.Open()
            cnnBDPro.ConnectionString = modstrcnnBDRFC + ";Connect Timeout=5"
            cnnBDPro.Open()
            cnnBDMpa.ConnectionString = modstrcnnBDRFC + ";Connect Timeout=5"
            cnnBDMpa.Open()
            Leer_Fecha()
            Leer_Cta()
            ' strCdx must be set before Leer_Cdx runs.
            strCdx = "SELECT '' AS aPtr, " &
                    "'' AS aFol, " &
                    "'' AS aFec, " &
                    "'' AS aPlu, " &
                    "'' AS aDes, " &
                    "0.00 AS aCan, " &
                    "0.00 AS aUni, " &
                    "0.00 AS aUniNet, " &
                    "'' AS aUnd, " &
                    "'' AS aReg, " &
                    "'' AS aCar "

            Leer_Cdx()
            Leer_Pag()
            Leer_Dsc()
            Leer_Pro()
            Registrar_Cuenta()
            Registrar_Transacciones()
            Finally
            cnnBDRFC.Close()
            cnnBDRFC.Dispose()
            cnnBDCta.Close()
            cnnBDCta.Dispose()
            cnnBDCdx.Close()
            cnnBDCdx.Dispose()
            cnnBDPag.Close()
            cnnBDPag.Dispose()
            cnnBDDsc.Close()
            cnnBDDsc.Dispose()
            cnnBDPro.Close()
            cnnBDPro.Dispose()
            cnnBDMpa.Close()
            cnnBDMpa.Dispose()
            End Try
        End If
    End Sub

    Private Sub Instalar_VentaPdv()
        ' strFechaBk is yyyyMMdd taken from the operation date, and the backup name is "BK" + that
        ' + ".zip". The folder year comes from datFecTkt instead.
        strFechaBk = dtpFecOpe.Value.Year & _
            Format(dtpFecOpe.Value.Month, "00") & _
            Format(dtpFecOpe.Value.Day, "00")
        strBKaaaammdd = "BK" & strFechaBk & ".zip"
        strFechaG = Format(dtpFecOpe.Value.Date, "yyyyMMdd")
        ' Removes the previous dated database and its working files before the new copy arrives.
        Borrar_archivosPdv()

        ' The backup is copied from the local sales path when mSvrRed is empty or matches this
        ' server, and from that server's share otherwise; copy failures are ignored.
        Select Case mSvrRed
            Case ""
                Try
                    strFue = modPathVenta & "\" & datFecTkt.Year.ToString & "\" & strBKaaaammdd
                    strDes = mPathRfc & "\" & strBKaaaammdd
                    FileCopy(strFue, strDes)
                Catch ex As Exception
                End Try
            Case Else
                If strSvr.ToUpper = mSvrRed.ToUpper Then
                    Try
                        strFue = modPathVenta & "\" & datFecTkt.Year.ToString & "\" & strBKaaaammdd
                        strDes = mPathRfc & "\" & strBKaaaammdd
                        FileCopy(strFue, strDes)
                    Catch ex As Exception
                    End Try
                Else
                    Try
                        strFue = "\\" & mSvrRed & "\c\SierraBDBak\" & "Pdv\" & datFecTkt.Year.ToString & "\" & strBKaaaammdd
                        strDes = mPathRfc & "\" & strBKaaaammdd
                        FileCopy(strFue, strDes)
                    Catch ex As Exception
                    End Try
                End If
        End Select

        Descompacta_BkPdv()

        strArch = mPathRfc & "\BdPdv\" & "BDPdv" & strFechaBk & "_Data.MDF"
        ' Whether the data file exists after unpacking decides bolErrTransf, and only then is the
        ' attach statement run through Adjuntar_BD.
        If File.Exists(strArch) Then
            bolErrTransf = False
        Else
            bolErrTransf = True
        End If

        ' Adjuntamos la base
        strPathPdv = mPathRfc & "\BdPdv"
        strBDPdv = "BDPdv" & strFechaBk
        strConecBD = "EXEC sp_attach_db '" & _
            strBDPdv & "', '" & _
            strPathPdv & "\" & strBDPdv & "_Data.mdf', '" & _
            strPathPdv & "\" & strBDPdv & "_Log.ldf'"

        If bolErrTransf = False Then Adjuntar_BD()
    End Sub

    Private Sub Borrar_archivosPdv()
        ' Changing to the working folder makes the relative zip name passed to Kill point there.
        ChDir(mstrPathRfc)
        strBKaaaammdd = "BK" & strFechaBk & ".zip"
        strConecBD = "DROP DATABASE BDPdv" & strFechaBk
        ' Dropping first releases the attached database files so the folder deletion can succeed;
        ' each deletion ignores errors such as a missing path.
        Drop_BD()
        Try
            Kill(strBKaaaammdd)
        Catch ex As Exception
        End Try
        Try
            Directory.Delete(mstrPathRfc & "\BdPdv", True)
        Catch ex As Exception
        End Try
        Try
            Directory.Delete(mstrPathRfc & "\Reps", True)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Runs whatever statement is in strConecBD on the master connection; errors, such as a
    ''' database that does not exist, are ignored.
    ''' </summary>
    Private Sub Drop_BD()
        Asignar_conexion()
        cnnBD.ConnectionString = strCnnBDm + ";Connect Timeout=5"
        Try
            cnnBD.Open()
            cmdDatos.Connection = cnnBD
            cmdDatos.CommandText = strConecBD
            cmdDatos.ExecuteNonQuery()
        Catch ex As Exception
        Finally
            cmdDatos.Dispose()
        End Try
        cnnBD.Close()
        cnnBD.Dispose()
    End Sub

    ''' <summary>
    ''' Builds two connection strings: one to the dated catalog without pooling, and one to master
    ''' for drop and attach statements.
    ''' </summary>
    Private Sub Asignar_conexion()
        strBDPdv = "BDPdv" & strFechaBk
        strCnnBD = "Data Source=" & _
        mInstLoc & _
        ";User ID=sa" & _
        ";Password=" & modPswSql & _
        ";Initial Catalog=" & strBDPdv & _
        ";POOLING=FALSE"
        strCnnBDm = "Data Source=" & _
        mInstLoc & _
        ";User ID=sa" & _
        ";Password=" & modPswSql & _
        ";Initial Catalog=master"
    End Sub
End Class
