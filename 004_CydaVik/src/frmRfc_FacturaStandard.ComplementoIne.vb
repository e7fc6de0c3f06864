' Supports an invoicing form: it builds and attaches the INE complement, fills the catalog combo
' boxes, looks up descriptions in catalog views, and switches the tax panels by system type.
' CreaComplementoINE must run before AdjuntaComplementoINE, because the second method imports
' whatever the shared ineComplemento document holds. The form's captured INE values (mIneSel,
' mIneTp, mIneCom, mIneId, mDavCdx) feed the build, and the build writes CompIne.xml and
' xmlCompleto.xml under mPathCfd. Lookups and error logs share class fields such as strDesc,
' bolExisteRegistro, strMsgTim and strFolio, so a caller reads results from those fields after the
' call.
Imports System.IO
Imports System.Text
Imports System.Drawing
Imports System.Data.SqlClient
Imports System.Xml
Imports dllInstServSierra.ClsInstServ

Partial Public Class frmRfc_FacturaStandard
    Inherits System.Windows.Forms.Form

#Region "Variables Privadas"

#End Region
    ''' <summary>
    ''' Makes sure the folder in mPathRfc exists. For modCnx 0 or 2 it uses the path as given. For 1
    ''' it prefixes the server's "c" share. Any other modCnx does nothing. A creation failure is
    ''' swallowed, so a caller cannot tell whether the folder exists.
    ''' </summary>
    Private Sub Validar_CarpetaRfc()
        Select Case modCnx
            Case 0, 2
                If Not Directory.Exists(mPathRfc) Then
                    Try
                        Directory.CreateDirectory(mPathRfc)
                    Catch ex As Exception
                    End Try
                End If
            Case 1
                ' strPath here is a class field, not a local, so the built path stays visible to
                ' other code. For example, modNomSvrSql "SRV" and mPathRfc "\Rfc\" give
                ' "\\SRV\c\Rfc\".
                strPath = "\\" & modNomSvrSql & "\c" & mPathRfc
                If Not Directory.Exists(strPath) Then
                    Try
                        Directory.CreateDirectory(strPath)
                    Catch ex As Exception
                    End Try
                End If
        End Select
    End Sub

    Private Sub btnIne_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnIne.Click

        ' mIne of 1 means a complement is already assigned. Replacing it is confirmed first, and
        ' Button2 (No) is the default.
        If mIne = 1 Then
            If mMet = 0 Then Beep()

            respuesta = MessageBox.Show("Ya tiene asignado complemento INE." & vbCr & vbCr &
                          "Confirmar, si desea capturar un complemento nuevo INE. " & vbCr & vbCr &
                          "Nota: Perderá la información del complemento anterior INE. " & vbCr, "Confirmar...",
                           MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2)

            ' DialogResult.No and MsgBoxResult.No share the value 7, so comparing the dialog
            ' result against the VB enum still detects "No".
            If respuesta = Microsoft.VisualBasic.MsgBoxResult.No Then
                Exit Sub
            End If

        End If

        Cursor.Current = Cursors.WaitCursor

        'Instancia para la ventana de Captura INE
        Dim frm As New frmRfc_AltaIne
        ' Display the new form.
        frm.ShowDialog()

        ' A form shown with ShowDialog is not disposed when it closes, so it is disposed
        ' explicitly here.
        frm.Dispose()

        ' mMsgIne and mIne are read only after the capture dialog has closed, so their values at
        ' that moment decide the status text and the button colour.
        If mMsgIne = "" Then
            txtMsg.Text = modMensaje
        Else
            txtMsg.Text = mMsgIne & "  " & modMensaje
        End If
        ' Red marks an assigned complement and black marks none. Any other mIne value leaves the
        ' colour unchanged.
        Select Case mIne
            Case 0
                btnIne.ForeColor = Color.Black
            Case 1
                btnIne.ForeColor = Color.Red
        End Select
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Fills the INE template from strPF &amp; strDirSie &amp; strDirCfdi into ineComplemento, then
    ''' saves it. Errors are caught and set bolError to True, so a failed build is signalled to
    ''' callers.
    ''' </summary>
    Public Sub CreaComplementoINE()

        Dim ineComp As XmlNodeList
        Dim atributos As System.Xml.XmlAttributeCollection
        Dim attrid As XmlAttribute
        Dim nd, nodIne As XmlNode
        Dim eleId As XmlElement
        Dim strPath As String

        Try

            bolError = False

            ' This local strPath shadows the class field of the same name, so building the
            ' template path does not disturb the folder path set by Validar_CarpetaRfc.
            strPath = strPF & strDirSie & strDirCfdi & "\" & "ineComp-base10.xml"

            ' Loading replaces the whole shared document, so Entidad nodes added by an earlier
            ' call do not pile up. If the template is missing, the exception lands in the Catch
            ' before any attribute is touched.
            ineComplemento.Load(strPath)
            ineComplemento.PreserveWhitespace = False


            ineComp = ineComplemento.GetElementsByTagName("INE", "http://www.sat.gob.mx/ine")

            ' Indexing the first INE element and then the attributes by name requires the template
            ' to carry Version, TipoProceso, TipoComite and IdContabilidad. A missing element or
            ' attribute yields Nothing and ends in the Catch.
            atributos = ineComp(0).Attributes
            atributos("Version").Value = "1.1"

            ' mIneSel picks the layout. 1 sets process, committee and accounting id on the root. 2
            ' sets process and committee and adds Entidad children. 3 sets only the process and
            ' adds Entidad children with Ambito. For any other value only Version is changed, and
            ' the remaining attributes keep their template values.
            Select Case mIneSel
                Case 1
                    atributos("TipoProceso").Value = mIneTp
                    atributos("TipoComite").Value = mIneCom
                    atributos("IdContabilidad").Value = mIneId

                Case 2
                    atributos("TipoProceso").Value = mIneTp
                    atributos("TipoComite").Value = mIneCom

                    ' intI, intJ, strIneEnt, strIneAmb and strIneId are not declared here, so they
                    ' are shared class fields. Each pass appends one Entidad for row intI and then
                    ' up to five Contabilidad children under it.
                    For intI = 0 To mDavCdx.Count - 1
                        strIneEnt = mDavCdx(intI).Item("aEnt")
                        strIneAmb = mDavCdx(intI).Item("aAmb")
                        strIneId(0) = mDavCdx(intI).Item("aId1")
                        strIneId(1) = mDavCdx(intI).Item("aId2")
                        strIneId(2) = mDavCdx(intI).Item("aId3")
                        strIneId(3) = mDavCdx(intI).Item("aId4")
                        strIneId(4) = mDavCdx(intI).Item("aId5")
                        'claveEntidad 
                        nd = ineComplemento.GetElementsByTagName("INE", "http://www.sat.gob.mx/ine")(0)
                        eleId = ineComplemento.CreateElement("ine", "Entidad", "http://www.sat.gob.mx/ine")
                        attrid = ineComplemento.CreateAttribute("ClaveEntidad")
                        attrid.Value = strIneEnt
                        eleId.Attributes.Append(attrid)
                        nd.AppendChild(eleId)


                        For intJ = 0 To 4
                            ' In VB, Nothing = "" is True, so both empty and null ids are skipped.
                            ' For example, ids "A","","B","","" add two Contabilidad nodes to that
                            ' Entidad.
                            If Not strIneId(intJ) = "" Then
                                ' The Entidad is looked up again by position intI in document
                                ' order. This matches the node just appended only while the
                                ' template itself holds no Entidad elements, because any
                                ' pre-existing ones would shift the index.
                                nd = ineComplemento.GetElementsByTagName("Entidad", "http://www.sat.gob.mx/ine")(intI)

                                eleId = ineComplemento.CreateElement("ine", "Contabilidad", "http://www.sat.gob.mx/ine")
                                attrid = ineComplemento.CreateAttribute("IdContabilidad")
                                attrid.Value = strIneId(intJ)
                                eleId.Attributes.Append(attrid)
                                nd.AppendChild(eleId)
                            End If
                        Next
                    Next

                Case 3
                    atributos("TipoProceso").Value = mIneTp

                    ' Same row walk as case 2, except that each Entidad also gets an Ambito
                    ' attribute taken from the row's "aAmb" value.
                    For intI = 0 To mDavCdx.Count - 1
                        strIneEnt = mDavCdx(intI).Item("aEnt")
                        strIneAmb = mDavCdx(intI).Item("aAmb")
                        strIneId(0) = mDavCdx(intI).Item("aId1")
                        strIneId(1) = mDavCdx(intI).Item("aId2")
                        strIneId(2) = mDavCdx(intI).Item("aId3")
                        strIneId(3) = mDavCdx(intI).Item("aId4")
                        strIneId(4) = mDavCdx(intI).Item("aId5")

                        nodIne = ineComplemento.GetElementsByTagName("INE", "http://www.sat.gob.mx/ine")(0)
                        eleId = ineComplemento.CreateElement("ine", "Entidad", "http://www.sat.gob.mx/ine")

                        attrid = ineComplemento.CreateAttribute("ClaveEntidad")
                        attrid.Value = strIneEnt
                        eleId.Attributes.Append(attrid)

                        ' CreateAttribute with no namespace gives plain unprefixed attributes,
                        ' next to the "ine"-prefixed elements created in the INE namespace.
                        attrid = ineComplemento.CreateAttribute("Ambito")
                        attrid.Value = strIneAmb
                        eleId.Attributes.Append(attrid)

                        nodIne.AppendChild(eleId)


                        For intJ = 0 To 4
                            If Not strIneId(intJ) = "" Then
                                nodIne = ineComplemento.GetElementsByTagName("Entidad", "http://www.sat.gob.mx/ine")(intI)

                                eleId = ineComplemento.CreateElement("ine", "Contabilidad", "http://www.sat.gob.mx/ine")
                                attrid = ineComplemento.CreateAttribute("IdContabilidad")
                                attrid.Value = strIneId(intJ)
                                eleId.Attributes.Append(attrid)
                                nodIne.AppendChild(eleId)
                            End If
                        Next
                    Next

            End Select

        Catch ex As Exception
            ' The error flag is set but the method does not return. Control falls through to the
            ' save below.
            bolError = True
        End Try

Continua:
        ' The save sits outside the Try, so it runs after a failure too and writes whatever
        ' ineComplemento holds at that point. An exception thrown by Save itself is not caught in
        ' this method.
        ineComplemento.Save(mPathCfd & "CompIne.xml")

    End Sub

    ''' <summary>
    ''' Merges the INE document built by CreaComplementoINE into Cfdi.xml and writes the result as
    ''' xmlCompleto.xml. On any error bolError is set and xmlCompleto.xml is not written.
    ''' </summary>
    Public Sub AdjuntaComplementoINE()
        Dim imported As XmlNode

        Try

            bolError = False
            xmlCFDI.Load(mPathCfd & "Cfdi.xml")
            ' ImportNode with deep=True copies the INE root and all its children into xmlCFDI's
            ' ownership. The node must be imported because a node from another XmlDocument cannot
            ' be appended directly. The copy becomes the last child of the CFDI root.
            imported = xmlCFDI.ImportNode(ineComplemento.DocumentElement, True)
            xmlCFDI.DocumentElement.AppendChild(imported)

            Dim strXmlCadenaOri As String
            strXmlCadenaOri = xmlCFDI.OuterXml

            ' The pattern ends with ">" and has no "<" or "/", so it renames both the opening and
            ' the closing tag of any "cfdi--Complemento" element. Reparsing the text then makes
            ' the renamed element a real "cfdi"-prefixed node in xmlCompleto.
            strXmlCadenaOri = strXmlCadenaOri.Replace("cfdi--Complemento>", "cfdi:Complemento>")
            xmlCompleto.LoadXml(strXmlCadenaOri)
            xmlCompleto.PreserveWhitespace = False
            xmlCompleto.Save(mPathCfd & "xmlCompleto.xml")

        Catch ex As Exception
            bolError = True
        End Try

    End Sub

    ''' <summary>
    ''' Appends one line to ErrorTimbrado.log in a fixed folder at the root of the current drive.
    ''' Mid(CurDir, 1, 2) takes the drive part, for example "C:" from "C:\App". Any failure, such as
    ''' a missing folder, is swallowed and nothing is logged.
    ''' </summary>
    Private Sub Grabar_ErrLog()
        Try
            ' Pads the folio to eight digits, so 123 becomes "00000123". A folio with more than
            ' eight digits gives StrDup a negative count, which throws, and the line is then not
            ' written.
            strFolio = StrDup(8 - Len(intFolio.ToString), "0") & intFolio.ToString
            Dim log As StreamWriter
            log = My.Computer.FileSystem.OpenTextFileWriter(Mid(CurDir, 1, 2) & "\SierraDocs\" & "ErrorTimbrado.log", True)

            ' The message is written as is, braces included. The month abbreviation follows the
            ' current culture and is upper-cased.
            log.WriteLine("Error:" & strErr & "  " & "Folio:" & strFolio & "  " & Format(Now(), "dd-MMM-yyyy HH:mm:ss  ").ToUpper() & strMsgTim)

            log.Close()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Same drive, folder, folio padding and error swallowing as Grabar_ErrLog, but it appends
    ''' strMsgError to ErrorTimbrado.Msg with no timestamp.
    ''' </summary>
    Private Sub Grabar_ErrLogMsg()
        Try
            strFolio = StrDup(8 - Len(intFolio.ToString), "0") & intFolio.ToString
            Dim log As StreamWriter
            log = My.Computer.FileSystem.OpenTextFileWriter(Mid(CurDir, 1, 2) & "\SierraDocs\" & "ErrorTimbrado.Msg", True)

            log.WriteLine("Folio:" & strFolio & "  " & strMsgError)

            log.Close()
        Catch ex As Exception

        End Try
    End Sub

    Public Function IsConnectionAvailable() As Boolean
        Return True
    End Function

    ''' <summary>
    ''' With ow True the text is appended to FILE_NAME, and with False the file is overwritten.
    ''' WriteLine adds a line terminator after cadena. Errors such as a missing folder are
    ''' swallowed, so the file may simply not be written.
    ''' </summary>
    Public Sub graba_xmlString(ByVal FILE_NAME As String, ByVal cadena As String, ByVal ow As Boolean)
        Try
            Dim oWrite As New StreamWriter(FILE_NAME, ow)
            oWrite.WriteLine(cadena)
            oWrite.Close()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Each combo is cleared before it is filled, so calling this again does not duplicate entries.
    ''' Every entry is a catalog code followed by its description in a single string.
    ''' </summary>
    Private Sub Carga_Combos()

        ' Carga Forma de pago
        cmbForPag.Items.Clear()
        ' When the character at position 37 of mVecRfc is "1", only two payment forms are offered.
        ' In that case the visibility of cmbForPag and btnCmbForPag is left unchanged, unlike in
        ' the full-list branch.
        If Mid(mVecRfc, 37, 1) = "1" Then
            cmbForPag.Items.Add("01 Efectivo")
            cmbForPag.Items.Add("04 Tarjeta de crédito")
        Else
            cmbForPag.Items.Add("01 Efectivo")
            cmbForPag.Items.Add("02 Cheque nominativo")
            cmbForPag.Items.Add("03 Transferencia electrónica de fondos")
            cmbForPag.Items.Add("04 Tarjeta de crédito")

            cmbForPag.Items.Add("05 Monedero electrónico")
            cmbForPag.Items.Add("06 Dinero electrónico")
            cmbForPag.Items.Add("08 Vales de despensa")
            cmbForPag.Items.Add("12 Dación en pago")
            cmbForPag.Items.Add("13 Pago por subrogación")
            cmbForPag.Items.Add("14 Pago por consignación")
            cmbForPag.Items.Add("15 Condonación")
            cmbForPag.Items.Add("17 Compensación")
            cmbForPag.Items.Add("23 Novación")
            cmbForPag.Items.Add("24 Confusión")
            cmbForPag.Items.Add("25 Remisión de deuda")
            cmbForPag.Items.Add("26 Prescripción o caducidad")
            cmbForPag.Items.Add("27 A satisfacción del acreedor")
            cmbForPag.Items.Add("28 Tarjeta de débito")
            cmbForPag.Items.Add("29 Tarjeta de servicios")
            cmbForPag.Items.Add("30 Aplicacion de anticipos")
            cmbForPag.Items.Add("99 Por Definir")

            cmbForPag.Visible = True
            btnCmbForPag.Visible = False
        End If
        ' Carga Metodo de pago
        cmbMetPag.Items.Clear()
        cmbMetPag.Items.Add("PUE Pago en una sola exhibición")
        cmbMetPag.Items.Add("PPD Pago en parcialidades o diferido")
        cmbMetPag.Visible = True
        btnCmbMetPag.Visible = False

        cmbRegFis.Items.Clear()
        cmbRegFis.Items.Add("601 General de Ley Personas Morales")
        cmbRegFis.Items.Add("603 Personas Morales con Fines no Lucrativos")
        cmbRegFis.Items.Add("605 Sueldos y Salarios e Ingresos Asimilables a Salarios")
        cmbRegFis.Items.Add("606 Arrendamiento")
        cmbRegFis.Items.Add("607 Régimen de Enajenacion o Adquisición de Bienes")
        cmbRegFis.Items.Add("608 Demás ingresos")
        cmbRegFis.Items.Add("609 Consolidación")
        cmbRegFis.Items.Add("610 Residentes en el Extranjero sin Establecimiento Permanente en México")
        cmbRegFis.Items.Add("611 Ingresos por Dividendos (socios y accionistas)")
        cmbRegFis.Items.Add("612 Personas Físicas con Actividades Empresariales y Profesionales")
        cmbRegFis.Items.Add("614 Ingresos por intereses")
        cmbRegFis.Items.Add("615 Régimen de los ingresos por obtencion de premios")
        cmbRegFis.Items.Add("616 Sin obligaciones fiscales")
        cmbRegFis.Items.Add("620 Sociedades Cooperativas de Producción que optan por diferir sus ingresos")
        cmbRegFis.Items.Add("621 Incorporación Fiscal")
        cmbRegFis.Items.Add("622 Actividades Agrícolas, Ganaderas, Silvícolas y Pequeras")
        cmbRegFis.Items.Add("623 Opcional para Grupos de Sociedades")
        cmbRegFis.Items.Add("624 Coordinados")
        cmbRegFis.Items.Add("625 Régimen de las Actividades Empresariales con ingresos a través de Plataformas Tecnológicas")
        cmbRegFis.Items.Add("626 Régimen Simplificado de Confianza")
        cmbRegFis.Visible = True

        ' Carga Uso de CFDI
        cmbUsoCfdi.Items.Clear()
        cmbUsoCfdi.Items.Add("G01 Adquisición de mercancías")
        cmbUsoCfdi.Items.Add("G02 Devoluciones,descuentos o bonificaciones")
        cmbUsoCfdi.Items.Add("G03 Gastos en general")
        cmbUsoCfdi.Items.Add("I01 Construcciones")
        cmbUsoCfdi.Items.Add("I02 Mobiliario y equipo de oficina por inversiones")
        cmbUsoCfdi.Items.Add("I03 Equipo de transporte")
        cmbUsoCfdi.Items.Add("I04 Equipo de computo y accesorios")
        cmbUsoCfdi.Items.Add("I05 Dados, troquels, moldes, matrices y herramental")
        cmbUsoCfdi.Items.Add("I06 Comunicaciones telefónicas")
        cmbUsoCfdi.Items.Add("I07 Comunicaciones satelitales")
        cmbUsoCfdi.Items.Add("I08 Otra maquinaria y equipo")

        cmbUsoCfdi.Items.Add("D01 Honorarios médicos, dentales y gastos hospitalarios")
        cmbUsoCfdi.Items.Add("D02 Gastos médicos por incapacidad o discapacidad")
        cmbUsoCfdi.Items.Add("D03 Gastos funerales")
        cmbUsoCfdi.Items.Add("D04 Donativos")
        cmbUsoCfdi.Items.Add("D05 Intereses reales efectivamente pagados por créditos hipotecrios (casa habitación")
        cmbUsoCfdi.Items.Add("D06 Aportaciones voluntarias al SAR")
        cmbUsoCfdi.Items.Add("D07 Primas por seguros de gastos médicos")
        cmbUsoCfdi.Items.Add("D08 Gastos de transportación escolar obligatoria")
        cmbUsoCfdi.Items.Add("D09 Depósitos en cuentas para el ahorro, primas que tengan con base planes de pensiones")
        cmbUsoCfdi.Items.Add("D10 Pagos por servicios educativos (colegiaturas)")
        cmbUsoCfdi.Items.Add("P01 Por definir")
        cmbUsoCfdi.Items.Add("S01 Sin efectos fiscales")
        cmbUsoCfdi.Items.Add("CP01 Pagos")

        cmbUsoCfdi.Items.Add("CN01 Nómina")

        cmbUsoCfdi.Visible = True

        ' cmbTipRel is refilled here, but its visibility is not changed in this method.
        cmbTipRel.Items.Clear()

        cmbTipRel.Items.Add("00 Factura sin relacion")
        cmbTipRel.Items.Add("01 Nota de crédito de los documentos relacionados")
        cmbTipRel.Items.Add("02 Nota de débito de los documentos relacionados")
        cmbTipRel.Items.Add("03 Devolución de mercancía sobre facturas o traslados previos")
        cmbTipRel.Items.Add("04 Sustitucion de los CFDI previos")
        cmbTipRel.Items.Add("05 Traslados de mercancías facturados previamente")
        cmbTipRel.Items.Add("06 Factura generada por los traslados previos")
        cmbTipRel.Items.Add("07 CFDI por aplicación de anticipo")

        ' The time-zone loading runs last, after every catalog combo is filled.
        CargarZonasHorarias()
    End Sub

    ''' <summary>
    ''' Looks up strCveSat in vwCatSat and reports the result through shared fields. On a match,
    ''' bolExisteRegistro becomes True and strDesc gets the trimmed second column. With no row, both
    ''' fields stay at their cleared values.
    ''' </summary>
    Private Sub Leer_CveSat()
        Try
            strDesc = ""
            bolExisteRegistro = False
            strCveS = "SELECT * FROM vwCatSat WHERE aCve = @aCve"


            Me.cmdCveS = New SqlCommand(strCveS, cnnBDCveSat)
            ' If(..., String.Empty) turns a null key into an empty string, so the parameter always
            ' carries a value.
            Me.cmdCveS.Parameters.AddWithValue("@aCve", If(strCveSat, String.Empty))
            With Me.dapCveS
                .SelectCommand = New SqlCommand(strCveS, cnnBDCveSat)
                .SelectCommand.Parameters.AddWithValue("@aCve", If(strCveSat, String.Empty))
            End With

            ' Only cmdCveS is executed. The reader must be closed in the Finally, because the
            ' shared connection cannot open another reader while this one stays open.
            Me.darCveS = Me.cmdCveS.ExecuteReader()

            If Me.darCveS.HasRows Then
                If Me.darCveS.Read Then
                    Try
                        ' If column 1 is null or not a string, GetString throws. strDesc is then
                        ' left empty, but the row still counts as found.
                        strDesc = darCveS.GetString(1).Trim
                    Catch ex As Exception
                        strDesc = ""
                    End Try
                    bolExisteRegistro = True
                End If

            End If

            ' Exit Sub inside the Try still runs the Finally block, so the command and the reader
            ' are released on the normal path too.
            Exit Sub

        Catch ex As Exception
            ' When mMet is 0 the error is only shown. For any other mMet value it is first copied
            ' to strMsgTim and written to the error log, then shown.
            Select Case mMet
                Case 0
                    Logger.Show(ex.Message.ToString, "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Case Else
                    strMsgTim = ex.Message.ToString
                    Grabar_ErrLog()
                    Logger.Show(ex.Message, "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End Select
        Finally
            Me.cmdCveS.Dispose()
            Me.dapCveS.Dispose()
            If Me.darCveS IsNot Nothing Then Me.darCveS.Close()
        End Try


    End Sub

    ''' <summary>
    ''' Same lookup pattern as Leer_CveSat, against vwUniSat with strUniSat on its own connection.
    ''' It leaves its result in the same strDesc and bolExisteRegistro fields, so whichever lookup
    ''' ran last sets them.
    ''' </summary>
    Private Sub Leer_UniSat()
        Try
            strDesc = ""
            bolExisteRegistro = False
            strUniS = "SELECT * FROM vwUniSat WHERE aCve = @aCve"
            Me.cmdUniS = New SqlCommand(strUniS, cnnBDUniSat)
            Me.cmdUniS.Parameters.AddWithValue("@aCve", If(strUniSat, String.Empty))
            With Me.dapUniS
                .SelectCommand = New SqlCommand(strUniS, cnnBDUniSat)
                .SelectCommand.Parameters.AddWithValue("@aCve", If(strUniSat, String.Empty))
            End With

            Me.darUniS = Me.cmdUniS.ExecuteReader()

            If Me.darUniS.HasRows Then
                If Me.darUniS.Read Then
                    Try
                        strDesc = darUniS.GetString(1).Trim
                    Catch ex As Exception
                        strDesc = ""
                    End Try
                    bolExisteRegistro = True
                End If

            End If

            Exit Sub

        Catch ex As Exception
            Select Case mMet
                Case 0
                    Logger.Show(ex.Message.ToString, "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Case Else
                    strMsgTim = ex.Message.ToString
                    Grabar_ErrLog()
                    Logger.Show(ex.Message, "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End Select
        Finally
            Me.cmdUniS.Dispose()
            Me.dapUniS.Dispose()
            If Me.darUniS IsNot Nothing Then Me.darUniS.Close()
        End Try
    End Sub

    Private Sub cmbSistema_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbSistema.SelectedIndexChanged
        ' SelectedIndex is compared as text. With no selection it is "-1", which matches no case,
        ' and the panels are left as they were.
        Select Case cmbSistema.SelectedIndex.ToString
            Case "0"
                fraIsrIva.Visible = False
                lblRetIsr.Text = ""
                lblRetIva.Text = ""
                fraPropFol.Visible = True
                ' Position 46 of mVecRfc decides whether the discount label and box are shown for
                ' system 0.
                If Mid(mVecRfc, 46, 1) = "1" Then
                    lblDsc.Visible = True
                    txtDsc.Visible = True
                Else
                    lblDsc.Visible = False
                    txtDsc.Visible = False

                End If
                Leer_Parametros()
            Case "1", "2"
                ' For a credit note, systems 1 and 2 are refused with a warning. The method
                ' returns before any panel changes, so the controls keep the state the previous
                ' selection set.
                Select Case mBolNotaDeCredito
                    Case False
                        fraIsrIva.Visible = True
                        lblRetIsr.Text = ""
                        lblRetIva.Text = ""
                        fraPropFol.Visible = False
                        lblRetIvaTit.Text = "Retención  IVA"
                        lblRetIsr.Visible = True
                        lblRetIsrTit.Visible = True
                        lblRetIva.Visible = True
                        lblRetIvaTit.Visible = True
                        ToolTip1.SetToolTip(lblRetIva, "Retención  IVA")
                        ToolTip1.SetToolTip(lblRetIvaTit, "Retención  IVA")
                        ' Resets modIvaIncluido to "0" whenever the retention layout is chosen.
                        ' Opcion_4 does the same.
                        modIvaIncluido = "0"

                        lblDsc.Visible = False
                        txtDsc.Visible = False
                    Case True
                        If mMet = 0 Then Beep()
                        Logger.Show("Solo se permiten notas de crédito de facturas...", "No autorizado...", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Exit Sub
                    Case Else
                End Select
            Case "3"
                Select Case mBolNotaDeCredito
                    Case False
                        fraIsrIva.Visible = True
                        lblRetIsr.Text = ""
                        lblRetIva.Text = ""
                        fraPropFol.Visible = False

                        ' System 3 reuses the IVA retention labels to show the lodging tax (ISH)
                        ' and hides the ISR labels.
                        lblRetIvaTit.Text = "ISH"
                        lblRetIsr.Visible = False
                        lblRetIsrTit.Visible = False
                        lblRetIva.Text = ""
                        lblRetIva.Visible = True
                        lblRetIvaTit.Visible = True
                        ToolTip1.SetToolTip(lblRetIva, "Impuesto sobre hospedaje")
                        ToolTip1.SetToolTip(lblRetIvaTit, "Impuesto sobre hospedaje")

                        lblDsc.Visible = False
                        txtDsc.Visible = False
                    Case True
                        If mMet = 0 Then Beep()
                        Logger.Show("Solo se permiten notas de crédito de facturas...", "No autorizado...", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Exit Sub
                    Case Else
                End Select
            Case "4"
                ' System 4 has no credit-note check and goes straight to its own layout.
                Opcion_4()
        End Select
    End Sub

    ''' <summary>
    ''' Like the layout for systems 1 and 2, but the ISR labels are hidden and the folio frame stays
    ''' visible.
    ''' </summary>
    Private Sub Opcion_4()
        fraIsrIva.Visible = True
        lblRetIsr.Text = ""
        lblRetIva.Text = ""
        fraPropFol.Visible = True

        lblRetIvaTit.Text = "Retención  IVA"
        lblRetIsr.Visible = False
        lblRetIsrTit.Visible = False
        lblRetIva.Visible = True
        lblRetIvaTit.Visible = True
        ToolTip1.SetToolTip(lblRetIva, "Retención  IVA")
        ToolTip1.SetToolTip(lblRetIvaTit, "Retención  IVA")
        modIvaIncluido = "0"

        lblDsc.Visible = False
        txtDsc.Visible = False
    End Sub

End Class
