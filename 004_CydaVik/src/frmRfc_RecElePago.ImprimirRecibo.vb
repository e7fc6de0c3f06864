' Builds and prints an electronic payment receipt, with helpers that load ticket rows and
' receivables parameters and toolbar handlers for new, print, open PDF, query and parameters.
' ImprimirToolStripButton_Click drives the main path: validate, stamp with Timbrar40, save, read
' the payment rows into davFac, add tax breakdown text and per-rate total rows, show report 14,
' then email and log the result. Shared state is in module-level variables such as mVecRfc, a
' string of single-character switches read by position (8, 51, 70, 75). Several steps are linked
' only through these shared fields rather than parameters.
Imports System.Drawing.Imaging

Imports System.ServiceModel
Imports System.Security.Cryptography
Imports System.Xml
Imports CrystalDecisions.Shared
Imports System.Data
Imports System.Data.SqlClient
Imports System.IO
Imports System.IO.IsolatedStorage
Imports System.Windows.Forms
Imports CrystalDecisions.CrystalReports
Imports CrystalDecisions.CrystalReports.Engine
Imports Microsoft.Win32
Imports System.Math
Imports System.Net.Mail
Imports System.Net.Security
Imports System.Security.Cryptography.X509Certificates

Partial Public Class frmRfc_RecElePago
    Inherits System.Windows.Forms.Form

    Private Sub Label5_Click(sender As System.Object, e As System.EventArgs) Handles Label5.Click

    End Sub
    ''' <summary>
    ''' Loads the vwDoc rows whose aRef matches intFactura into table tabDoc and exposes them
    ''' through davDoc. On any error it shows the message and leaves whatever was filled; the
    ''' connection is closed and disposed in Finally either way.
    ''' </summary>
    Private Sub Carga_Tickets()
        Try
            ' Clearing first keeps rows from an earlier call from piling up in tabDoc when Fill
            ' runs again.
            dasDoc.Clear()
            cnnBDCxcDoc.ConnectionString = modstrcnnBDCxc
            cnnBDCxcDoc.Open()

            strDoc = "SELECT * FROM vwDoc WHERE aRef = " & PreparaStr(intFactura)
            dapDoc.SelectCommand = New SqlClient.SqlCommand(strDoc, cnnBDCxcDoc)
            dapDoc.Fill(dasDoc, "tabDoc")

            davDoc = New DataView
            davDoc = dasDoc.Tables("tabDoc").DefaultView

        Catch exc As Exception
            MessageBox.Show(exc.Message.ToString())
        Finally
            dapDoc.Dispose()
            cnnBDCxcDoc.Close()
            cnnBDCxcDoc.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Reads exchange rate modTca from parameter record "0001" at most once; bolParamCxC caches
    ''' success, and the print handler resets it to force a fresh read.
    ''' </summary>
    Private Sub Leer_ParametrosCxc()
        If bolParamCxC Then Exit Sub
        ' Defaults to 1 so a missing record, or one whose fifth column is not a readable decimal,
        ' leaves a neutral rate.
        modTca = 1
        Try
            bolExisteRegistro = False
            cnnBDCxc.ConnectionString = modstrcnnBDCxc
            cnnBDCxc.Open()
            strPrm = "SELECT * FROM CxcPrm WHERE CxcPrm_Cve = " & PreparaStr("0001")
            cmdCxc = New SqlClient.SqlCommand(strPrm, cnnBDCxc)
            dapCxc.SelectCommand = New SqlClient.SqlCommand(strPrm, cnnBDCxc)
            darCxc = cmdCxc.ExecuteReader()

            If darCxc.HasRows() Then
                If darCxc.Read() Then
                    Try
                        modTca = darCxc.GetDecimal(4)
                    Catch ex As Exception
                        modTca = 1
                    End Try
                    bolExisteRegistro = True
                End If
            End If
            bolParamCxC = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' Left False on failure so the next call tries the database again.
            bolParamCxC = False
        Finally
            If cmdCxc IsNot Nothing Then cmdCxc.Dispose()
            dapCxc.Dispose()
            If darCxc IsNot Nothing Then darCxc.Close()
            cnnBDCxc.Close()
            cnnBDCxc.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Keeps switch position 75 of mVecRfc in step with the checkbox; the print handler reads that
    ''' position to decide whether to post to receivables.
    ''' </summary>
    Private Sub ChkRepCxc_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles ChkRepCxc.CheckedChanged
        If ChkRepCxc.Checked Then
            Mid(mVecRfc, 75, 1) = "1"
        Else
            Mid(mVecRfc, 75, 1) = "0"
        End If
    End Sub
    ''' <summary>
    ''' Both selection collections are cleared together so keys and rows stay matched.
    ''' </summary>
    Private Sub LimpiarSeleccion()
        SelectedKeys.Clear()
        FilasSeleccionadas.Clear()
    End Sub
    Private Sub NuevoToolStripButton_Click(sender As Object, e As EventArgs) Handles NuevoToolStripButton.Click
        Inicializar_campos()
        txtCli.Enabled = True
        txtCli.Focus()
    End Sub
    ''' <summary>
    ''' Order matters: stamping must succeed before anything is saved, and the report, email and
    ''' receivables posting all rely on davFac after it is read and filled in.
    ''' </summary>
    Private Sub ImprimirToolStripButton_Click(sender As Object, e As EventArgs) Handles ImprimirToolStripButton.Click
        Dim bolPas As Boolean = True
        Dim strRepDisFis As String
        Dim oRep As frmRfc_ImpReportes
        Dim filRow0 As DataRowView
        Dim filRow8 As DataRowView
        Dim filRow16 As DataRowView

        If Not Validar_CamposTrf() Then Exit Sub

        ' Switch position 51 selects which of the two field validations applies; any other
        ' character skips both.
        strRepDisFis = Mid(mVecRfc, 51, 1)
        Select Case strRepDisFis
            Case "0"
                If Not Validar_Campos() Then Exit Sub
            Case "1"
                If Not Validar_Campos2() Then Exit Sub
        End Select

        Select Case chkNomTim.Checked
            Case False
                intNomTim = 0
            ' bolPas is always True here, so this branch is the checked case.
            Case bolPas
                intNomTim = 1
        End Select

        bolParamCxC = False

        Timbrar40()
        ' On a failed stamp the series is restored from mFeSerTmp when a temporary one was in use,
        ' and mBolTmp is flipped back before leaving.
        If Not bolTimbrar Then
            If mBolCedisRfc And mBolTmp Then
                mFeSer = mFeSerTmp
                mBolTmp = Not mBolTmp
            End If
            Exit Sub
        End If
        Grabar_factura()
        Grabar_cardex()

        ' Index 1 moves the generated XML into the Xml subfolder by copying then deleting the
        ' source; errors are swallowed so printing continues.
        If cmbTipCadPag.SelectedIndex = 1 Then
            Try
                strFue = strPathCfdCom & "\" & mFile
                strDes = strPathCfdCom & "\Xml\" & mFile
                strArchX = strPathCfdCom & "\" & mFile
                FileCopy(strFue, strDes)
                Kill(strArchX)
            Catch ex As Exception
            End Try
        End If
        modStrFactura = intFolio.ToString


        ' strFac must be set before Leer_Factura2 is called; it selects the payment rows by folio.
        strFac = "SELECT * FROM vwCdxPag WHERE aFol = " & PreparaStr(intFolio)


        Leer_Factura2()

        If Mid(mVecRfc, 8, 1) = "1" Then
            Cargar_Imagen()
        End If

        modMensaje = ""
        mMail = ""
        If Len(strEmail1.Trim) > 0 Then
            mMail = "Documento PDF y XML enviado a: " & strEmail1.Trim
        End If

        ' For dollars the rows are read again and the data view and currency label are set for
        ' USD; otherwise only the peso label is set.
        If cmbMon.SelectedIndex = 1 Then
            modMensaje = "TC " & Format(decTca, "###0.0000") & "   " & modMensaje
            strFac = "SELECT * FROM vwCdxPag WHERE aFol = " & PreparaStr(intFolio)


            Leer_Factura2()


            If Mid(mVecRfc, 8, 1) = "1" Then
                Cargar_Imagen()
            End If
            modDecIva = 0
            modDataView = davFac
            modMoneda = "USD  Dólar americano"
        Else
            modMoneda = "MXN  Peso Mexicano"
        End If

        mRegFis = cmbRegFis.SelectedItem.ToString
        mMetPag = "PPD pago en parcialidades o diferido"
        mMetPagDes = mMetPag
        mForPag = cmbForPag.SelectedItem.ToString
        mCtaPag = "P01 por definir"
        ' The previous expedition place is kept in mLugExp2 before mLugExp is replaced by the
        ' postal code.
        mLugExp2 = mLugExp
        mLugExp = modCodPos
        mTipRel = ""
        mUuidRel = ""
        modImpTxt = ""
        modStaRei = ""
        mLeyenda = ""

        mFec = Format(dtpFec.Value.Date, "dd-MM-yyyy").ToString
        mMetPagDes = "PPD pago en parcialidades o diferido"

        Asignar_EmisorReceptor()
        ' Each davFac row gets its bank names and tax lines from the davCdx row at the same index;
        ' if that row or value is missing, the amount becomes 0.
        For intI = 0 To davFac.Count - 1
            davFac.Item(intI)("aBcoEmi") = strBcoEmi
            davFac.Item(intI)("aBcoRec") = mNomBcoRec
            Try
                decSub = CType(davCdx.Item(intI)("aCdxPag"), Decimal)
            Catch ex As Exception
                decSub = 0
            End Try

            ' The amount is treated as tax-included. Example: decSub 116 at decPorIva 16 gives
            ' decBas 116/1.16 = 100 and decTas 100*16/100 = 16. The 8 case and other non-zero
            ' rates use the same formula.
            Select Case decPorIva
                Case 0
                    decBas = 0
                    decTas = 0
                Case 8
                    decBas = decSub / (1 + (decPorIva / 100))
                    decTas = ((decSub / (1 + (decPorIva / 100))) * decPorIva) / 100
                Case Else
                    decBas = decSub / (1 + (decPorIva / 100))
                    decTas = ((decSub / (1 + (decPorIva / 100))) * decPorIva) / 100
            End Select

            Dim decTie As Decimal = 0
            Try
                ' Rate shown is tax over base, rounded to two places: 16/100 gives 0.16, printed
                ' as 0.160000. When decBas is 0, Decimal division throws, the error is caught and
                ' the rate stays 0.
                decTie = Math.Round(decTas / decBas, 2)
            Catch ex As Exception

            End Try

            davFac.Item(intI)("aBas") = "Traslado     Base: " & (Format(decBas, "#,##0.00")).ToString
            davFac.Item(intI)("aIva") = "Impuesto: IVA"
            davFac.Item(intI)("aTipFac") = "TipoFactor: Tasa"
            davFac.Item(intI)("aTasCuo") = "TasaOcuota: " & (Format(decTie, "#0.000000")).ToString
            davFac.Item(intI)("aImp") = "Importe: " & (Format(decTas, "#,##0.00")).ToString


        Next

        ' A summary row is added for each rate (0, 8, 16) with a positive total. It copies the
        ' stamp, seal, QR and image fields from the first row, so the report has the same values
        ' on every row.
        If decSub0 > 0 Then
            Try
                filRow0 = davFac.AddNew
                filRow0.BeginEdit()
                filRow0("aBas") = "TOTAL traslados    Base: " & (Format(decSub0, "#,##0.00")).ToString
                filRow0("aIva") = "Impuesto: IVA"
                filRow0("aTipFac") = "TipoFactor: Tasa"
                filRow0("aTasCuo") = "TasaOcuota: " & (Format(0.0, "#0.000000")).ToString
                filRow0("aImp") = "Importe: " & (Format(decIva0, "#,##0.00")).ToString
                filRow0("aCadOriCerSat") = davFac.Item(0)("aCadOriCerSat")
                filRow0("aSelloSat") = davFac.Item(0)("aSelloSat")
                filRow0("aFeSelDig") = davFac.Item(0)("aFeSelDig")
                filRow0("aQrc") = davFac.Item(0)("aQrc")
                filRow0("aJpg") = davFac.Item(0)("aJpg")
                filRow0.EndEdit()
            Catch ex As Exception

            End Try
        End If

        If decSub8 > 0 Then
            Try
                filRow8 = davFac.AddNew
                filRow8.BeginEdit()
                filRow8("aBas") = "TOTAL traslados    Base: " & (Format(decSub8, "#,##0.00")).ToString
                filRow8("aIva") = "Impuesto: IVA"
                filRow8("aTipFac") = "TipoFactor: Tasa"
                filRow8("aTasCuo") = "TasaOcuota: " & (Format(0.08, "#0.000000")).ToString
                filRow8("aImp") = "Importe: " & (Format(decIva8, "#,##0.00")).ToString
                filRow8("aCadOriCerSat") = davFac.Item(0)("aCadOriCerSat")
                filRow8("aSelloSat") = davFac.Item(0)("aSelloSat")
                filRow8("aFeSelDig") = davFac.Item(0)("aFeSelDig")
                filRow8("aQrc") = davFac.Item(0)("aQrc")
                filRow8("aJpg") = davFac.Item(0)("aJpg")
                filRow8.EndEdit()
            Catch ex As Exception

            End Try
        End If


        If decSub16 > 0 Then
            Try
                filRow16 = davFac.AddNew
                filRow16.BeginEdit()
                filRow16("aBas") = "TOTAL traslados    Base: " & (Format(decSub16, "#,##0.00")).ToString
                filRow16("aIva") = "Impuesto: IVA"
                filRow16("aTipFac") = "TipoFactor: Tasa"
                filRow16("aTasCuo") = "TasaOcuota: " & (Format(0.16, "#0.000000")).ToString
                filRow16("aImp") = "Importe: " & (Format(decIva16, "#,##0.00")).ToString
                filRow16("aCadOriCerSat") = davFac.Item(0)("aCadOriCerSat")
                filRow16("aSelloSat") = davFac.Item(0)("aSelloSat")
                filRow16("aFeSelDig") = davFac.Item(0)("aFeSelDig")
                filRow16("aQrc") = davFac.Item(0)("aQrc")
                filRow16("aJpg") = davFac.Item(0)("aJpg")
                filRow16.EndEdit()
            Catch ex As Exception

            End Try
        End If

        modDataView = davFac
        ' Report 14 is shown modally, and mRe is 1 only while the dialog is open.
        modRep = 14
        mRe = 1
        mTipoDeComprobante &= "            Exportación 01"
        mCliCol = cmbRegFis.SelectedItem
        oRep = New frmRfc_ImpReportes
        oRep.ShowDialog()
        oRep.Dispose()

        mRe = 0
        ' bolInter is cleared before sending, so only Enviar_Email can set the success state read
        ' below.
        bolInter = False
        If Len(strEmail1.Trim) > 0 Then
            Enviar_Email()
            If bolInter = False Then
                Beep()
                MessageBox.Show("Hay problemas con el internet." & Chr(13) & "No se envió el correo electrónico.", "Correo electrónico no enviado...", MessageBoxButtons.OK, MessageBoxIcon.Information)
                strMensaje = "No se envió correo.  Error en internet - Rfc."
            Else
                strMensaje = "Documento PDF y XML enviado - Rfc."
            End If
        Else
            strMensaje = "Sin correo electrónico - Rfc."
        End If
        ' strMensaje is set on every branch above, so Grabar_Mail always receives a status text.
        Grabar_Mail()

        ' Receivables posting runs only when switch 75 is on and the receiver RFC equals
        ' mRfcPubNa.
        If Mid(mVecRfc, 75, 1) = "1" Then
            If mCliRfcXml = mRfcPubNa Then
                For Each Drv As DataRowView In CType(davCdx, DataView)
                    Dim row As DataRow = Drv.Row
                    ' Columns 1, 3 and 5 of each davCdx row are read as invoice number, subtotal
                    ' and total. A row with total 100 and subtotal 80 is posted; one with total 50
                    ' and subtotal 80 is skipped.
                    Dim intFac As Integer = row(1)
                    Dim decSubFac As Decimal = row(3)
                    Dim decTotFac As Decimal = row(5)

                    If decTotFac >= decSubFac Then
                        RepToCxcEmp(intFac, modFactura, strFechaG)
                    End If
                Next
            End If
        End If

        Inicializar_campos()
        txtCli.Enabled = True
        txtCli.Focus()

        ' Same series restore as the failed-stamp exit, so both ways out leave mFeSer consistent.
        If mBolCedisRfc And mBolTmp Then
            mFeSer = mFeSerTmp
            mBolTmp = Not mBolTmp
        End If

    End Sub
    ''' <summary>
    ''' Lets the user pick a saved receipt PDF and opens it with the system's associated program.
    ''' </summary>
    Private Sub ImprimirPdfToolStripButton1_Click(sender As Object, e As EventArgs) Handles ImprimirPdfToolStripButton1.Click
        opfExplorador.Reset()
        opfExplorador.InitialDirectory = mPathPdfRe
        opfExplorador.Filter = "key files (*.pdf)|*.pdf"
        opfExplorador.FilterIndex = 2
        opfExplorador.RestoreDirectory = True
        If opfExplorador.ShowDialog() = DialogResult.OK Then
            ' The file is opened only to confirm it can be read; the stream is closed right away
            ' and just the path is used.
            stmRuta = opfExplorador.OpenFile()
            If (stmRuta IsNot Nothing) Then
                strPdf = opfExplorador.FileName.Trim
                stmRuta.Close()

                'IMPRIMIR ARCHIVO

                Try
                    proProc = New Process
                    proProc.StartInfo.FileName = strPdf
                    proProc.StartInfo.WindowStyle = System.Diagnostics.ProcessWindowStyle.Normal
                    proProc.Start()
                    ' Close releases this process object only; the viewer stays open.
                    proProc.Close()
                Catch exc As Exception
                    MessageBox.Show(exc.Message.ToString())
                End Try
            End If
        End If
    End Sub
    Private Sub ConsultarToolStripButton_Click(sender As Object, e As EventArgs) Handles ConsultarToolStripButton.Click
        Cursor.Current = Cursors.WaitCursor

        ' mFacRec and mBFolFis are raised only while the query dialog is open and reset after it
        ' closes.
        mFacRec = 1
        mBFolFis = True
        Dim oCons As New frmRfc_ConsultarFolFis2
        oCons.ShowDialog()
        oCons.Dispose()
        mFacRec = 0
        mBFolFis = False

    End Sub
    Private Sub ParametrosToolStripButton_Click(sender As Object, e As EventArgs) Handles ParametrosToolStripButton.Click
        Dim oPrm As New FrmRfc_MantParametrosCxC
        oPrm.ShowDialog()
        oPrm.Dispose()

        ' After parameters may have changed, the checkbox is refreshed. Position 70 controls
        ' whether it is visible, and position 75 its state. Changing Checked here raises
        ' CheckedChanged, which writes position 75 back.
        If Mid(mVecRfc, 70, 1) = "1" Then
            ChkRepCxc.Visible = True
            If Mid(mVecRfc, 75, 1) = "1" Then
                ChkRepCxc.Checked = True
            Else
                ChkRepCxc.Checked = False
            End If
        Else
            ChkRepCxc.Visible = False
            ChkRepCxc.Checked = False
        End If
    End Sub
End Class
