' Resets the payment-receipt form, reads city data and the next folio from SQL Server, keeps a
' grid of paid invoices with its running total, and drives building, signing, validating and
' stamping of the CFDI 4.0 document. Each query method fills form-level connection, command,
' adapter and reader fields, then closes and disposes them in its own Finally block.
' Inicializar_campos runs the reset helpers, loads the grid through Exhibir_grid and ends with
' Leer_Folio, which calls Valida_Folio. Registra_EnGrid writes a row and then Calcula_total.
' Timbrar40 retries through Proceso_Timbrar, records each status with Asignar_strTim and logs
' through Grabar_ErrLog2.
Imports System.Xml.Schema
Imports System.ServiceModel
Imports System.IO
Imports System.Xml
Imports System.Xml.XPath
Imports System.Xml.Serialization
Imports System.Xml.Xsl
Imports System.Security.Cryptography
Imports System.Security.Cryptography.Xml
Imports System.Security.Cryptography.X509Certificates
Imports System.Threading
Imports System.Text
Imports Sf_ConectorWS_TypeLib


Partial Public Class frmRfc_RecElePago
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Looks up the city key in strCveCiu and fills the client's city, state and country from
    ''' columns 1, 2 and 3 of the first matching row. If no row matches, those fields keep their
    ''' previous values.
    ''' </summary>
    Private Sub Leer_Ciudad()
        Try
            cnnBDRFCCiu.ConnectionString = modstrcnnBDRFC
            cnnBDRFCCiu.Open()

            strCiu = "SELECT * FROM RfcCiudades " & _
                     "WHERE RfcCiudades_ClaveCiudad = " & PreparaStr(strCveCiu)

            cmdCiu = New SqlClient.SqlCommand(strCiu, cnnBDRFCCiu)

            dapCiu.SelectCommand = New SqlClient.SqlCommand(strCiu, cnnBDRFCCiu)
            darCiu = cmdCiu.ExecuteReader

            If darCiu.HasRows Then
                If darCiu.Read Then
                    ' Each column is read in its own Try, so a null or non-text value blanks only
                    ' that field and the others are still read.
                    Try
                        mCliCiu = darCiu.GetString(1).Trim
                    Catch ex As Exception
                        mCliCiu = ""
                    End Try
                    Try
                        mCliEdo = darCiu.GetString(2).Trim
                    Catch ex As Exception
                        mCliEdo = ""
                    End Try
                    Try
                        mCliPai = darCiu.GetString(3).Trim
                    Catch ex As Exception
                        mCliPai = ""
                    End Try
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            cmdCiu.Dispose()
            dapCiu.Dispose()
            If darCiu IsNot Nothing Then darCiu.Close()
            cnnBDRFCCiu.Close()
            cnnBDRFCCiu.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Works out the next folio from parameter row "0001", shows the series and the zero-padded
    ''' folio, and stops the form if that folio is already used. The trimmed label text becomes
    ''' strFolio and mFeFol at the end.
    ''' </summary>
    Private Sub Leer_Folio()
        intFolio = 0
        Try
            cnnBDRFC.ConnectionString = modstrcnnBDRFC
            cnnBDRFC.Open()

            strParametros = "SELECT * FROM RfcParametros " & _
                            "WHERE RfcParametros_ClaveParametros = " & PreparaStr("0001")
            cmdParametros = New SqlClient.SqlCommand(strParametros, cnnBDRFC)

            dapParametros.SelectCommand = New SqlClient.SqlCommand(strParametros, cnnBDRFC)
            darParametros = cmdParametros.ExecuteReader

            If darParametros.HasRows Then
                If darParametros.Read Then
                    Try
                        Try
                            ' Column 22 holds the series. An unreadable value gives an empty
                            ' series rather than an error.
                            strSer = darParametros.GetString(22).Trim
                        Catch ex As Exception
                            strSer = ""
                        End Try
                        lblSer.Text = strSer
                        Try
                            intFolio = darParametros.GetInt32(100)
                        Catch ex As Exception
                            intFolio = 0
                        End Try
                        ' Column 100 holds the last folio used, so the next one is one more. An
                        ' unreadable value counts as 0, which gives folio 1.
                        intFolio = intFolio + 1
                        ' A folio with more digits than modintDigFac widens the padding to 8. For
                        ' example, with 6 digits, 41 becomes 42 and is shown as "000042". A folio
                        ' longer than 8 digits makes the StrDup count negative, StrDup throws, and
                        ' the inner Catch leaves lblFol empty.
                        If Len(intFolio.ToString) > modintDigFac Then
                            modintDigFac = 8
                        End If
                        strFolio = StrDup(modintDigFac - Len(intFolio.ToString), "0") & intFolio.ToString
                        lblFol.Text = strFolio
                        Valida_Folio()
                        If bolExisteFol Then
                            MessageBox.Show("El número de factura " & lblFol.Text & " ya existe " & Chr(13) & _
                                             "Modifique el folio en Parámetros  ", "No autorizado", _
                                             MessageBoxButtons.OK, MessageBoxIcon.Error)
                            ' Closing the form here still runs the Finally block below before the
                            ' caller continues.
                            Me.Close()
                        End If
                    Catch ex As Exception
                        lblFol.Text = ""
                    End Try
                    bolExisteFol = True
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            cmdParametros.Dispose()
            dapParametros.Dispose()
            If darParametros IsNot Nothing Then darParametros.Close()
            cnnBDRFC.Close()
            cnnBDRFC.Dispose()
        End Try
        ' The folio comes from the label, not from intFolio. If no parameter row is found, the
        ' label keeps whatever text it had before the call, such as the placeholder set in
        ' Inicializar_campos.
        strFolio = lblFol.Text.Trim
        mFeFol = strFolio
    End Sub
    ''' <summary>
    ''' Sets bolExisteFol when RfcDocPag already has a document with the numeric intFolio. If the
    ''' query fails, the flag stays False.
    ''' </summary>
    Private Sub Valida_Folio()
        bolExisteFol = False
        Try
            cnnBDRFCFol.ConnectionString() = modstrcnnBDRFC
            cnnBDRFCFol.Open()

            strFol = "SELECT * FROM RfcDocPag " & _
                        "WHERE RfcDocPag_Fol = " & PreparaStr(intFolio)
            cmdFol = New SqlClient.SqlCommand(strFol, cnnBDRFCFol)

            dapFol.SelectCommand = New SqlClient.SqlCommand(strFol, cnnBDRFCFol)
            darFol = cmdFol.ExecuteReader

            If (darFol.HasRows) Then
                bolExisteFol = True
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            cmdFol.Dispose()
            dapFol.Dispose()
            If darFol IsNot Nothing Then darFol.Close()
            cnnBDRFCFol.Close()
            cnnBDRFCFol.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Runs the command text in strIncFolio and takes the first column of the first row as the new
    ''' intFolio.
    ''' </summary>
    Private Sub Genera_Folio()
        Try
            cnnBDRFC.ConnectionString = modstrcnnBDRFC
            cnnBDRFC.Open()

            cmdFolio = New SqlClient.SqlCommand(strIncFolio, cnnBDRFC)

            intFolio = cmdFolio.ExecuteScalar()
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            cmdFolio.Dispose()
            cnnBDRFC.Close()
            cnnBDRFC.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Resets the entry line for one paid invoice: previous balance 0.00, instalment number 1, and
    ''' no invoice or amount.
    ''' </summary>
    Private Sub Inicializa_Registro()
        txtFac.Text = ""
        txtFac.Text = ""
        txtSalAnt.Text = "0.00"
        txtPar.Text = "1"
        txtPago.Text = ""
    End Sub

    ''' <summary>
    ''' Returns the whole form to a new, empty payment document. Leer_Folio runs last and can close
    ''' the form if the folio is already used.
    ''' </summary>
    Private Sub Inicializar_campos()
        chkNomTim.Checked = False
        mstrCon = ""
        cmbTip.SelectedIndex = 0
        Leer_Parametros()
        mCliRfc = ""
        mBcoEmi = ""
        mCtaEmi = ""
        ' The document type is always the payment type here, so later steps build a payment
        ' document.
        mTipoDeComprobante = "P  Pago"
        decTot = 0
        bolNvoCdx = True
        btnBorrar.Visible = False
        txtUuidFac.Visible = False
        txtCli.Text = ""
        lblCli.Text = ""
        dtpFec.Value = Today 'Fecha 
        ' These placeholder values are replaced by Leer_Folio below when the parameter row can be
        ' read.
        lblSer.Text = "ABC"
        lblFol.Text = "12345678"
        cmbForPag.SelectedIndex = 0
        cmbMon.SelectedIndex = 0
        cmbRegFis.SelectedIndex = mintRegFis
        cmbTipCadPag.SelectedIndex = 0
        dtpFecPag.Value = Today 'Fecha   
        Verificar_Tca()
        cmbTimeZone.SelectedIndex = mZonaHoraria
        cmbTimeZone.Visible = False

        ' A series saved in mFeSerTmp is restored once, and then the flag is cleared so later
        ' resets keep the current series.
        If mBolCedisRfc And mBolTmp Then
            mFeSer = mFeSerTmp
            mBolTmp = False
        End If

        ImprimirToolStripButton.Enabled = False

        Limpiar_Campos()
        Inicializa_Registro()
        ActivarInactivar_campos(False)
        Inicializa_Registro()
        txtFac.Enabled = False
        ActivarInactivar_registro(False)
        LimpiarSeleccion()
        Exhibir_grid()
        Leer_Folio()

        ' Clears error marks left on the entry fields and on the total by earlier validation.
        ErrorProv.SetError(Me.txtFac, "")
        ErrorProv.SetError(Me.txtSalAnt, "")
        ErrorProv.SetError(Me.txtPar, "")
        ErrorProv.SetError(Me.txtPago, "")
        ErrorProv.SetError(Me.txtImp, "")
        ErrorProv.SetError(Me.lblTotPag, "")

        ' Deletes the XML and QR files left by a previous document so old output is not reused.
        ' Kill throws when a file is missing, so each delete has its own empty Catch and the
        ' others still run.
        Try
            Kill(mPathCfdRe & "xmlCompleto.xml")
        Catch ex As Exception
        End Try

        Try
            Kill(mPathCfdRe & "Cfdi.xml")
        Catch ex As Exception
        End Try

        Try
            Kill(mPathCfdRe & "CompIne.xml")
        Catch ex As Exception
        End Try

        Try
            Kill(mPathCfdRe & "CFDINoTimbrado.xml")
        Catch ex As Exception
        End Try

        Try
            Kill(mPathCfdRe & "CFDITimbrado.xml")
        Catch ex As Exception
        End Try

        Try
            Kill(modPathBmp & "QRcfdi.jpg")
        Catch ex As Exception
        End Try

        Try
            Kill(mPathCfdRe & "QRcfdi.jpg")
        Catch ex As Exception
        End Try

    End Sub
    ''' <summary>
    ''' Blanks the payment header: amount, operation number, both bank accounts, and the payment
    ''' chain fields.
    ''' </summary>
    Private Sub Limpiar_Campos()
        txtImp.Text = ""
        txtNumOpe.Text = ""
        txtRfcBcoEmi.Text = ""
        txtNomBcoEmi.Text = ""
        txtCtaBcoEmi.Text = ""
        txtRfcBcoRec.Text = ""
        txtNomBcoRec.Text = ""
        txtCtaBcoRec.Text = ""
        txtCon.Text = ""
        txtCerPag.Text = ""
        txtCadPag.Text = ""
        txtSelPag.Text = ""
    End Sub

    ''' <summary>
    ''' Rebuilds the grid source from vwCdxPag using a fixed invoice filter, so the table gets that
    ''' view's columns. Any rows that match the filter also load. It then resets the row count and
    ''' total labels.
    ''' </summary>
    Private Sub Exhibir_grid()
        Try
            dasCdx.Clear()
            cnnBDRFC.ConnectionString = modstrcnnBDRFC
            cnnBDRFC.Open()

            strCdx = "SELECT * FROM vwCdxPag " & _
                        "WHERE aFac='AAAA'"

            dapCdx.SelectCommand = New SqlClient.SqlCommand(strCdx, cnnBDRFC)
            dapCdx.Fill(dasCdx, "tabCdx")
            ' The DataView created on this line is replaced at once by the table's DefaultView,
            ' which is the object the grid is bound to.
            davCdx = New DataView
            davCdx = dasCdx.Tables("tabCdx").DefaultView
            ' The grid is bound to the DataView, so rows added or edited through davCdx show
            ' directly in the grid. Rows are added only by Registra_EnGrid, so an empty grid has
            ' no row to edit when it takes the focus.
            grdCdx.DataSource = davCdx
            davCdx.AllowNew = False
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            dapCdx.Dispose()
            cnnBDRFC.Close()
            cnnBDRFC.Dispose()
        End Try

        lblReg.Text = ""
        lblTotPag.Text = "0.00"

    End Sub

    ''' <summary>
    ''' Writes the entry fields into the grid. A new row is added when bolNvoCdx is True; otherwise
    ''' the row at the grid's current index is overwritten. Text that cannot be converted to a
    ''' number throws, and the error is shown.
    ''' </summary>
    Private Sub Registra_EnGrid()
        Dim drwCdx As DataRowView

        If bolNvoCdx Then
            Try
                ' Mono's read-only grid takes its first row badly while bound (its cursor stays on row 0
                ' from then on): the row is added unbound and the grid bound again below.
                If davCdx.Count = 0 Then grdCdx.DataSource = Nothing
                ' AddNew is allowed only for this one row and is switched off again, so the grid
                ' itself never offers a blank new row.
                davCdx.AllowNew = True
                drwCdx = davCdx.AddNew
                drwCdx.BeginEdit()

                drwCdx("aFac") = txtFac.Text
                drwCdx("aSalAnt") = CType(txtSalAnt.Text, Decimal)
                drwCdx("aNumPar") = CType(txtPar.Text, Integer)
                drwCdx("aCdxPag") = CType(txtPago.Text, Decimal)
                drwCdx("aUuidFac") = mUuidRel
                drwCdx("aSerFac") = strSer
                drwCdx("aMonFac") = strMonFac
                drwCdx("aCli") = strCliFac
                drwCdx("aTcaFac") = decTcaFac
                drwCdx("aMetPagFac") = strMetPagFac
                drwCdx.EndEdit()
                davCdx.AllowNew = False
                grdCdx.DataSource = davCdx

            Catch ex As Exception
                ' Drops the half-filled new row so a failed conversion adds nothing to the view.
                If drwCdx IsNot Nothing Then
                    drwCdx.CancelEdit()
                End If
                MessageBox.Show(ex.Message.ToString)
            End Try
        Else
            Try
                ' Each value is written straight into the view row, and the bound grid then shows
                ' it.
                davCdx.Item(grdCdx.CurrentRowIndex()).Item("aFac") = txtFac.Text
                davCdx.Item(grdCdx.CurrentRowIndex()).Item("aSalAnt") = CType(txtSalAnt.Text, Decimal)
                davCdx.Item(grdCdx.CurrentRowIndex()).Item("aNumPar") = txtPar.Text
                davCdx.Item(grdCdx.CurrentRowIndex()).Item("aCdxPag") = CType(txtPago.Text, Decimal)
                davCdx.Item(grdCdx.CurrentRowIndex()).Item("aUuidFac") = mUuidRel
                davCdx.Item(grdCdx.CurrentRowIndex()).Item("aSerFac") = strSer
                davCdx.Item(grdCdx.CurrentRowIndex()).Item("aMonFac") = strMonFac
                davCdx.Item(grdCdx.CurrentRowIndex()).Item("aCli") = strCliFac
                davCdx.Item(grdCdx.CurrentRowIndex()).Item("aTcaFac") = decTcaFac
                davCdx.Item(grdCdx.CurrentRowIndex()).Item("aMetPagFac") = strMetPagFac

            Catch ex As Exception
                MessageBox.Show(ex.Message.ToString)
            End Try
        End If

        ' After an edit the mode goes back to adding, so the next registration adds a row unless a
        ' caller sets bolNvoCdx to False again.
        bolNvoCdx = True
        Calcula_total()

    End Sub

    ''' <summary>
    ''' Adds up the aCdxPag column over every row in the view. For example, payments 1000 and 234.5
    ''' give "1,234.50" in lblTotPag and a count of 2.
    ''' </summary>
    Private Sub Calcula_total()
        decTot = 0
        Revisar_Tca()
        For intI = 0 To davCdx.Count - 1
            decTot = decTot + CType(davCdx(intI).Item("aCdxPag"), Decimal)
        Next
        lblTotPag.Text = (Format(decTot, "#,##0.00")).ToString
        ' When bolRepCxc is set, the payment amount follows the grid total instead of being typed.
        If bolRepCxc Then
            txtImp.Text = (Format(decTot, "#,##0.00")).ToString
        End If
        lblReg.Text = (davCdx.Count).ToString
    End Sub

    ''' <summary>
    ''' Enables or disables the payment header fields together. The invoice field and the invoice
    ''' entry line are always left disabled, whatever the flag.
    ''' </summary>
    Private Sub ActivarInactivar_campos(ByVal bolvalor As Boolean)
        cmbMon.Enabled = bolvalor
        dtpFecPag.Enabled = bolvalor
        cmbForPag.Enabled = bolvalor
        txtTca.Enabled = bolvalor
        txtImp.Enabled = bolvalor
        txtNumOpe.Enabled = bolvalor
        txtRfcBcoEmi.Enabled = bolvalor
        txtNomBcoEmi.Enabled = bolvalor
        txtCtaBcoEmi.Enabled = bolvalor
        txtRfcBcoRec.Enabled = bolvalor
        txtNomBcoRec.Enabled = bolvalor
        txtCtaBcoRec.Enabled = bolvalor
        txtCon.Enabled = bolvalor
        txtCerPag.Enabled = bolvalor
        txtCadPag.Enabled = bolvalor
        txtSelPag.Enabled = bolvalor
        txtFac.Enabled = False
        ActivarInactivar_registro(False)
    End Sub

    ''' <summary>
    ''' Previous balance and instalment number stay read-only in every case; only the payment amount
    ''' follows the flag.
    ''' </summary>
    Private Sub ActivarInactivar_registro(ByVal bolvalor As Boolean)
        txtSalAnt.Enabled = False
        txtPar.Enabled = False
        txtPago.Enabled = bolvalor
    End Sub
    ''' <summary>
    ''' Sets the PAC credentials and the 4.0 XSLT, XSD and base XML paths, then builds, cleans,
    ''' signs and validates the document. It tries to stamp it up to five times and then reports the
    ''' result to the user.
    ''' </summary>
    Private Sub Timbrar40()
        CertificadoPac = mUsuPac.Trim
        ClaveCertPac = mPswPac.Trim
        ' The signing key is the .pfx file next to the certificate, for example "sello.cer"
        ' becomes "sello.pfx".
        certificadoSello = Replace(mFeRutCer, ".cer", ".pfx")
        claveCertSello = mFeSelPsw
        xsltCadenaoriginal = strPF + strDirSie + strDirCfdi + "40\cadenaoriginal_4_0.xslt"
        esquemaCFDv3 = strPF + strDirSie + strDirCfdi + "40\cfdv40.xsd"
        cfdiBase = strPF + strDirSie + strDirCfdi + "40\cfdi-base40.xml"
        strMsgTim = ""
        strMsgError = ""

        If IsConnectionAvailable() Then
            bolTimbrar = False
            CFDICompleto = New XmlDocument
            CreaCFDIComplementoPagos40_XMLWriter()
            remueveBlancos40()
            FirmaCFDIComplementoPagos40()
            If okValida Then
                If ValidaCFDIComplementoPagos40() Then
                    ' Holds five 3-character status slots separated by single spaces: 5×3 + 4 = 19
                    ' characters.
                    strVecTim = StrDup(19, " ")
                    intTim = 1
                    TimbraCFDI40()
                    ' Each failed attempt records its status in its slot before intTim moves to
                    ' the next attempt. A 200 or 307 status stops further calls to TimbraCFDI40,
                    ' although the chain still runs. After five failures intTim is set to 0.
                    If Not bolTimbrar Then
                        Asignar_strTim()
                        intTim = 2
                        Proceso_Timbrar()
                        If Not bolTimbrar Then
                            Asignar_strTim()
                            intTim = 3
                            Proceso_Timbrar()
                            If Not bolTimbrar Then
                                Asignar_strTim()
                                intTim = 4
                                Proceso_Timbrar()
                                If Not bolTimbrar Then
                                    Asignar_strTim()
                                    intTim = 5
                                    Proceso_Timbrar()
                                    If Not bolTimbrar Then
                                        Asignar_strTim()
                                        intTim = 0
                                    End If
                                End If
                            End If
                        End If
                    End If
                    ' A log line is written in every case except success on the first attempt,
                    ' including when all attempts fail.
                    If bolTimbrar And intTim = 1 Then
                    Else
                        Grabar_ErrLog2()
                    End If
                End If
            End If

            If bolTimbrar Then
                Beep()
                MessageBox.Show("Timbrado exitoso...", "Autorizado...", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                Beep()
                MessageBox.Show("Error al timbrar factura." & vbCr & vbCr & _
                  strMsgError & _
                  vbCr & "Verique que haya internet." & vbCr & _
                  strMsgTim & _
                  vbCr & vbCr & _
                  "Comuniquese con el PAC " & mNomPac & ", que es con el que contrató el servicio de timbrado.", _
                  "Timbre NO autorizado...", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        Else
            ' With no connection, strMsgTim is set and no message box is shown.
            strMsgTim = "no hay conexión.  Falla de internet"
        End If
    End Sub
    ''' <summary>
    ''' Appends one line to Bitacora_FacDup.log in SierraDocs on the drive of the current directory,
    ''' where the drive is the first two characters, such as "C:". A header is written first when
    ''' the file does not exist. Write errors are caught and kept only in swe.
    ''' </summary>
    Private Sub Grabar_ErrLog2() 'Grabar registro en log de errores
        Dim sw As System.IO.StreamWriter
        Dim swe As System.Exception
        If File.Exists(Mid(CurDir(), 1, 2) & "\SierraDocs\Bitacora_FacDup.log") = False Then
            strLinea = "   Fecha       Hora    S  T  Factura   Status de timbrado                 UUID"
            Try
                sw = My.Computer.FileSystem.OpenTextFileWriter(Mid(CurDir(), 1, 2) & "\SierraDocs\Bitacora_FacDup.log", True)
                sw.WriteLine(strLinea, False)
                sw.Close()
            Catch x As Exception
                swe = x
            End Try
        End If
        ' Each line holds the attempt number, "R", the folio, the status vector and the UUID,
        ' after an upper-cased timestamp such as "05-MAR-2024 14:02:11".
        strLinea = intTim.ToString & "  R  " & strFolio & "  " & strVecTim & "  " & mUuid
        Try
            sw = My.Computer.FileSystem.OpenTextFileWriter(Mid(CurDir(), 1, 2) & "\SierraDocs\Bitacora_FacDup.log", True)
            sw.WriteLine(Format(Now(), "dd-MMM-yyyy HH:mm:ss  ").ToUpper & strLinea, False)
            sw.Close()
        Catch x As Exception
            swe = x
        End Try
    End Sub
    ''' <summary>
    ''' Pads intStatus to three digits, for example 5 gives "005" and 404 gives "404". A value
    ''' longer than three digits makes StrDup throw, and "000" is stored instead. The result goes
    ''' into slot intTim: slot 1 starts at position 1 and slot 5 at position 17.
    ''' </summary>
    Private Sub Asignar_strTim()
        Try
            strTim = StrDup(3 - (Len(intStatus.ToString)), "0") & intStatus.ToString
        Catch ex As Exception
            strTim = "000"
        End Try
        Mid(strVecTim, 4 * (intTim - 1) + 1, 3) = strTim
    End Sub
    ''' <summary>
    ''' Retries only when the last status was neither 200 nor 307, after waiting two seconds. In
    ''' either of those two cases it does nothing, so bolTimbrar keeps its value.
    ''' </summary>
    Private Sub Proceso_Timbrar()
        If intStatus <> 200 And intStatus <> 307 Then
            Thread.Sleep(2000)
            TimbraCFDI40()
        End If
    End Sub
End Class
