' Saves the parameter settings edited on this form to the RfcParametros table. Proceso_grabar runs
' a chain of guards in order: the interest cap, ValidaCampos, Proceso_claveConcepto with its
' bolExisteRegistro flag, Valida_RegistroConcepto, and Valida_version with bolVersion. It stops at
' the first failure after setting the shared bolError flag. It then packs the form's check boxes
' and one combo selection into the positional string mVecRfc, one character per option, and copies
' the rest of the form into module and form-level fields. Finally it builds one UPDATE keyed by
' strClaveParametros, hands it to dapParametros and strDatos before calling Actualiza_datos, and
' rebuilds the SKU connection string from the saved server name.
Imports CrystalDecisions.CrystalReports.Engine
Partial Public Class frmRfc_MantParametros
    Inherits System.Windows.Forms.Form

#Region "Procesos"
    ''' <summary>
    ''' Reports failure only through bolError, which it sets to True at each early exit. It never
    ''' resets the flag to False, so a True left over from an earlier call stays as it was.
    ''' </summary>
    Private Sub Proceso_grabar()
        ' An empty interest box becomes "0", so both the Val test below and the later CDec of the
        ' same text see a number.
        If Len(txtInteres.Text) = 0 Then txtInteres.Text = "0"
        ' Val reads the leading numeric part of the text. So "100" gives 100 and is rejected,
        ' while "99.9999" passes, since the limit itself is allowed.
        If Val(txtInteres.Text) > 99.9999 Then
            Beep()
            ' ErrorProv attaches the message to txtInteres, and the focus move puts the user back
            ' on that field before leaving.
            ErrorProv.SetError(txtInteres, "No debe ser mayor a 99.9999%")
            txtInteres.Focus()
            bolError = True
            Exit Sub
        End If

        'Validar los registros antes de grabar en la base de datos
        If ValidaCampos() = False Then
            ' A False from ValidaCampos ends the save here; this method shows no message of its
            ' own for this case.
            bolError = True
            Exit Sub
        End If

        'Averiguando la clave de la configuración
        Proceso_claveConcepto()

        ' bolExisteRegistro is read right after Proceso_claveConcepto, so that call has to stay
        ' before this test. A False leaves the table untouched.
        If bolExisteRegistro = False Then
            bolError = True
            Exit Sub
        End If

        'Validar el registro antes de grabar en la base
        If Valida_RegistroConcepto() = False Then
            ' Valida_RegistroConcepto runs only after the key lookup has succeeded, and a False
            ' from it stops before any field is copied.
            bolError = True
            Exit Sub
        End If

        'Asignando el 1 o 0 para las Facturas electrónicas y el enviar por correo
        Asignar_checkBox()
        ' Valida_version runs after Asignar_checkBox, and bolVersion is tested right after it. A
        ' False ends the save before mVecRfc is touched.
        Valida_version()

        If bolVersion = False Then
            bolError = True
            Exit Sub
        End If

        ' These trimmed values are what the UPDATE stores in AcBan, AcIng, AcIva and LugExp.
        ' mRfcPac is read again from the same box further down.
        mAcBan = txtAcBan.Text.Trim()
        mAcIng = txtAcIng.Text.Trim()
        mAcIva = txtAcIva.Text.Trim()
        mLugExp = txtLugExp.Text.Trim()
        mRfcPac = txtRfcPac.Text.Trim()

        ' Each option occupies one fixed, 1-based character of mVecRfc: "1" when checked, "0" when
        ' not. The Mid statement replaces characters in place and never changes the string's
        ' length, and a start past the end throws. So mVecRfc must already hold at least 78
        ' characters here. Any position with no line below keeps whatever character it held
        ' before.
        If chkFacEle.Checked = True Then
            Mid(mVecRfc, 1, 1) = "1"
        Else
            Mid(mVecRfc, 1, 1) = "0"
        End If
        ' Whatever chkFacEle holds, position 1 is stored as "1" once this line runs.
        Mid(mVecRfc, 1, 1) = "1"

        If chkMail.Checked = True Then
            Mid(mVecRfc, 2, 1) = "1"
        Else
            Mid(mVecRfc, 2, 1) = "0"
        End If

        If chkMail2.Checked = True Then
            Mid(mVecRfc, 3, 1) = "1"
        Else
            Mid(mVecRfc, 3, 1) = "0"
        End If

        If chkNoValCer.Checked = True Then
            Mid(mVecRfc, 4, 1) = "1"
        Else
            Mid(mVecRfc, 4, 1) = "0"
        End If

        If chkPdf.Checked = True Then
            Mid(mVecRfc, 5, 1) = "1"
        Else
            Mid(mVecRfc, 5, 1) = "0"
        End If

        If chkMsg.Checked = True Then
            Mid(mVecRfc, 6, 1) = "1"
        Else
            Mid(mVecRfc, 6, 1) = "0"
        End If

        If chkExpTxt.Checked = True Then
            Mid(mVecRfc, 7, 1) = "1"
        Else
            Mid(mVecRfc, 7, 1) = "0"
        End If

        If chkCfdi.Checked = True Then
            Mid(mVecRfc, 8, 1) = "1"
        Else
            Mid(mVecRfc, 8, 1) = "0"
        End If
        ' Likewise, position 8 ends as "1" regardless of chkCfdi.
        Mid(mVecRfc, 8, 1) = "1"

        If chkResFacGlo.Checked = True Then
            Mid(mVecRfc, 9, 1) = "1"
        Else
            Mid(mVecRfc, 9, 1) = "0"
        End If

        If chkNoMsgTim.Checked = True Then
            Mid(mVecRfc, 10, 1) = "1"
        Else
            Mid(mVecRfc, 10, 1) = "0"
        End If

        If chkDemo.Checked = True Then
            Mid(mVecRfc, 11, 1) = "1"
        Else
            Mid(mVecRfc, 11, 1) = "0"
        End If
        If chkPluTxt.Checked = True Then
            Mid(mVecRfc, 12, 1) = "1"
        Else
            Mid(mVecRfc, 12, 1) = "0"
        End If
        If chkSolTot.Checked = True Then
            Mid(mVecRfc, 13, 1) = "1"
        Else
            Mid(mVecRfc, 13, 1) = "0"
        End If
        If chkAgrFec.Checked = True Then
            Mid(mVecRfc, 14, 1) = "1"
        Else
            Mid(mVecRfc, 14, 1) = "0"
        End If
        If chkAltCli.Checked = True Then
            Mid(mVecRfc, 15, 1) = "1"
        Else
            Mid(mVecRfc, 15, 1) = "0"
        End If
        If chkAltCiu.Checked = True Then
            Mid(mVecRfc, 16, 1) = "1"
        Else
            Mid(mVecRfc, 16, 1) = "0"
        End If
        If chkHabMai.Checked = True Then
            Mid(mVecRfc, 17, 1) = "1"
        Else
            Mid(mVecRfc, 17, 1) = "0"
        End If
        If chkNoValRfc.Checked = True Then
            Mid(mVecRfc, 18, 1) = "1"
        Else
            Mid(mVecRfc, 18, 1) = "0"
        End If
        If chkForPag.Checked = True Then
            Mid(mVecRfc, 19, 1) = "1"
        Else
            Mid(mVecRfc, 19, 1) = "0"
        End If
        If chkMetPag.Checked = True Then
            Mid(mVecRfc, 20, 1) = "1"
        Else
            Mid(mVecRfc, 20, 1) = "0"
        End If
        If chkNotCred.Checked = True Then
            Mid(mVecRfc, 21, 1) = "1"
        Else
            Mid(mVecRfc, 21, 1) = "0"
        End If
        If chkCBB.Checked = True Then
            Mid(mVecRfc, 22, 1) = "1"
        Else
            Mid(mVecRfc, 22, 1) = "0"
        End If
        'NOTA: EL CBB ESTA OBSOLETO ENTONCES EL 0 SIEMPRE
        Mid(mVecRfc, 22, 1) = "0"
        If chkNoValFac.Checked = True Then
            Mid(mVecRfc, 23, 1) = "1"
        Else
            Mid(mVecRfc, 23, 1) = "0"
        End If
        If chkImpCFDNota.Checked = True Then
            ' Character 24 set here is read back further down to set mstrImpNot.
            Mid(mVecRfc, 24, 1) = "1"
        Else
            Mid(mVecRfc, 24, 1) = "0"
        End If
        If chkNoExhValRfc.Checked = True Then
            Mid(mVecRfc, 25, 1) = "1"
        Else
            Mid(mVecRfc, 25, 1) = "0"
        End If
        If chkDlls.Checked = True Then
            Mid(mVecRfc, 26, 1) = "1"
        Else
            Mid(mVecRfc, 26, 1) = "0"
        End If
        If chkKiosco2.Checked = True Then
            Mid(mVecRfc, 27, 1) = "1"
        Else
            Mid(mVecRfc, 27, 1) = "0"
        End If
        If chkNoExhTec.Checked = True Then
            Mid(mVecRfc, 28, 1) = "1"
        Else
            Mid(mVecRfc, 28, 1) = "0"
        End If
        If chkUltCli.Checked = True Then
            Mid(mVecRfc, 29, 1) = "1"
        Else
            Mid(mVecRfc, 29, 1) = "0"
        End If
        If chkHabEmaCC.Checked = True Then
            Mid(mVecRfc, 30, 1) = "1"
        Else
            Mid(mVecRfc, 30, 1) = "0"
        End If
        If chkResCorDes.Checked = True Then
            Mid(mVecRfc, 31, 1) = "1"
        Else
            Mid(mVecRfc, 31, 1) = "0"
        End If
        If chkBorFol.Checked = True Then
            Mid(mVecRfc, 32, 1) = "1"
        Else
            Mid(mVecRfc, 32, 1) = "0"
        End If
        'Posicion 33 no asignada

        If chkSkuPlu.Checked = True Then
            Mid(mVecRfc, 34, 1) = "1"
        Else
            Mid(mVecRfc, 34, 1) = "0"
        End If
        If chkMono.Checked = True Then
            Mid(mVecRfc, 35, 1) = "1"
        Else
            Mid(mVecRfc, 35, 1) = "0"
        End If

        If chkHabDes.Checked = True Then
            Mid(mVecRfc, 36, 1) = "1"
        Else
            Mid(mVecRfc, 36, 1) = "0"
        End If
        If chkEfeTar.Checked = True Then
            Mid(mVecRfc, 37, 1) = "1"
        Else
            Mid(mVecRfc, 37, 1) = "0"
        End If
        If chkNoValCert.Checked = True Then
            Mid(mVecRfc, 38, 1) = "1"
        Else
            Mid(mVecRfc, 38, 1) = "0"
        End If
        If chkHabPer.Checked = True Then
            Mid(mVecRfc, 39, 1) = "1"
        Else
            Mid(mVecRfc, 39, 1) = "0"
        End If
        If chkImpCFDNotaKio.Checked = True Then
            Mid(mVecRfc, 40, 1) = "1"
        Else
            Mid(mVecRfc, 40, 1) = "0"
        End If
        ' Position 41 (chkValTkt) also decides below whether position 74 gets written at all.
        If chkValTkt.Checked = True Then
            Mid(mVecRfc, 41, 1) = "1"
        Else
            Mid(mVecRfc, 41, 1) = "0"
        End If
        If chkNa.Checked = True Then
            Mid(mVecRfc, 42, 1) = "1"
        Else
            Mid(mVecRfc, 42, 1) = "0"
        End If
        'Nueva posición inclusión al Sistema Oct-2009
        Mid(mVecRfc, 43, 1) = "1"
        If chkTabPlu.Checked = True Then
            Mid(mVecRfc, 44, 1) = "1"
        Else
            Mid(mVecRfc, 44, 1) = "0"
        End If
        If chkHabModFac.Checked = True Then
            Mid(mVecRfc, 45, 1) = "1"
        Else
            Mid(mVecRfc, 45, 1) = "0"
        End If
        'Posiciones nuevas en el i espacio Nov 17 de 2009
        If chkCfdiSD.Checked = True Then
            Mid(mVecRfc, 46, 1) = "1"
        Else
            Mid(mVecRfc, 46, 1) = "0"
        End If
        'Etapa de pruebas con socios el día 17 de Nov 2009
        If chkRecIva.Checked = True Then
            Mid(mVecRfc, 47, 1) = "1"
        Else
            Mid(mVecRfc, 47, 1) = "0"
        End If
        'Posiciones nuevas en el i espacio Nov 17 de 2009
        If chkUsoCfdi.Checked = True Then
            Mid(mVecRfc, 48, 1) = "1"
        Else
            Mid(mVecRfc, 48, 1) = "0"
        End If

        'Agregando posición nuevas en el i espacio Sept 20 de 2012
        If chkFacGlo.Checked = True Then
            Mid(mVecRfc, 49, 1) = "1"
        Else
            Mid(mVecRfc, 49, 1) = "0"
        End If

        'Agregando posición nuevas en el i espacio Marzo 05 de 2014
        If chkCiu.Checked = True Then
            Mid(mVecRfc, 50, 1) = "1"
        Else
            Mid(mVecRfc, 50, 1) = "0"
        End If
        'Agregando posición nuevas en el i espacio Marzo 05 de 2014
        If chkNoValOpc.Checked = True Then
            Mid(mVecRfc, 51, 1) = "1"
        Else
            Mid(mVecRfc, 51, 1) = "0"
        End If
        'Agregando posición nuevas en el i espacio Marzo 05 de 2014
        If chk93.Checked = True Then
            ' chk93's character (52) also decides below whether positions 72 and 73 are written.
            Mid(mVecRfc, 52, 1) = "1"
        Else
            Mid(mVecRfc, 52, 1) = "0"
        End If
        'Agregando posición nuevas en el i espacio Marzo 05 de 2014
        If chkPdv.Checked = True Then
            Mid(mVecRfc, 53, 1) = "1"
        Else
            Mid(mVecRfc, 53, 1) = "0"
        End If
        'Agregando posición nuevas en el i espacio Marzo 05 de 2014
        If chkSolObl.Checked = True Then
            Mid(mVecRfc, 54, 1) = "1"
        Else
            Mid(mVecRfc, 54, 1) = "0"
        End If
        'Agregando posición nuevas en el i espacio Marzo 05 de 2014
        If chkVtaPubGrl.Checked = True Then
            Mid(mVecRfc, 55, 1) = "1"
        Else
            Mid(mVecRfc, 55, 1) = "0"
        End If
        'Agregando posición nuevas en el i espacio Marzo 05 de 2014
        If chkActPer.Checked = True Then
            Mid(mVecRfc, 56, 1) = "1"
        Else
            Mid(mVecRfc, 56, 1) = "0"
        End If
        'Agregando la validación de Kiosco única sin repetirse
        Select Case cmbKiosco.SelectedIndex
            ' Indexes 0, 1 and 2 store the digits "0", "1" and "2". With nothing selected,
            ' SelectedIndex is -1, no case matches, and position 57 keeps its previous character.
            Case 0
                Mid(mVecRfc, 57, 1) = "0"
            Case 1
                Mid(mVecRfc, 57, 1) = "1"
            Case 2
                Mid(mVecRfc, 57, 1) = "2"
        End Select
        'Agregando funcionalidad de locales AGO-27-2010
        Mid(mVecRfc, 58, 1) = "0"
        If chkLoc.Checked = True Then
            Mid(mVecRfc, 59, 1) = "1"
        Else
            Mid(mVecRfc, 59, 1) = "0"
        End If
        If chkNoImpKio.Checked = True Then
            Mid(mVecRfc, 60, 1) = "1"
        Else
            Mid(mVecRfc, 60, 1) = "0"
        End If
        If chkNoSocMer.Checked = True Then
            Mid(mVecRfc, 61, 1) = "1"
        Else
            Mid(mVecRfc, 61, 1) = "0"
        End If
        If chkNoCert.Checked = True Then
            Mid(mVecRfc, 62, 1) = "1"
        Else
            Mid(mVecRfc, 62, 1) = "0"
        End If
        If chkNoPunt.Checked = True Then
            Mid(mVecRfc, 63, 1) = "1"
        Else
            Mid(mVecRfc, 63, 1) = "0"
        End If
        'Nota: la 64 Control del store
        If ChkFacGloFwd.Checked = True Then
            Mid(mVecRfc, 64, 1) = "1"
        Else
            Mid(mVecRfc, 64, 1) = "0"
        End If
        'Actualizar fecha de vencimiento en registros del cxc del día
        If ChkActFecVencCxC.Checked = True Then
            Mid(mVecRfc, 65, 1) = "1"
        Else
            Mid(mVecRfc, 65, 1) = "0"
        End If
        'Guardar edades de saldos en las cxc
        If ChkActAgeCxc.Checked = True Then
            Mid(mVecRfc, 66, 1) = "1"
        Else
            Mid(mVecRfc, 66, 1) = "0"
        End If
        'La 67 está lista en el pdv manda directo a las bases de datos del pdv para el adder y a la base sieverrecic
        If ChkPdvUseBdPdvVentas.Checked = True Then
            Mid(mVecRfc, 67, 1) = "1"
        Else
            Mid(mVecRfc, 67, 1) = "0"
        End If
        'Serie de Locales
        If ChkSerSucLocPag.Checked = True Then
            Mid(mVecRfc, 68, 1) = "1"
        Else
            Mid(mVecRfc, 68, 1) = "0"
        End If

        'Factura global del mismo día
        If ChkGlobalSameDay.Checked = True Then
            ' ChkGlobalSameDay and ChkGlobalCashier (positions 69 and 70) both feed the position
            ' 71 test below.
            Mid(mVecRfc, 69, 1) = "1"
        Else
            Mid(mVecRfc, 69, 1) = "0"
        End If
        'Agregar cajero en la tabla de global
        If ChkGlobalCashier.Checked = True Then
            Mid(mVecRfc, 70, 1) = "1"
        Else
            Mid(mVecRfc, 70, 1) = "0"
        End If

        'Se utiliza la posición 71 para vario usos
        Mid(mVecRfc, 71, 1) = "0"
        'Factura global agrupando por cajas globales del mismo día y desglose de facturas a 93
        If ChkGlobalSameDay.Checked = True Or ChkGlobalCashier.Checked = True Then
            ' Position 71 is first cleared to "0". It becomes "1" only when chkGlobalActivate is
            ' checked and at least one of the two global boxes is. For example, SameDay checked,
            ' Cashier unchecked and Activate checked gives "1", while Activate checked with both
            ' global boxes unchecked gives "0". This branch also makes the box visible; nothing in
            ' this method hides it.
            If chkGlobalActivate.Checked = True Then
                Mid(mVecRfc, 71, 1) = "1"
            Else
                Mid(mVecRfc, 71, 1) = "0"
            End If
            chkGlobalActivate.Visible = True
        End If

        'Cambiar Clave de Producto y Servicio en los facturas 93 para concepto
        Mid(mVecRfc, 72, 1) = "0"
        ' Positions 72 and 73 are written only while chk93 is unchecked. Position 72 restarts at
        ' "0" and becomes "1" when chk93Split is checked; only then is 73 written from chk93PPD.
        ' So with the split unchecked, or with chk93 checked, position 73 keeps its earlier
        ' character.
        If chk93.Checked = False Then
            ' chk93PPD is hidden first and shown again only when the split option is on, so its
            ' visibility follows chk93Split on every save.
            chk93PPD.Visible = False
            If chk93Split.Checked = True Then
                Mid(mVecRfc, 72, 1) = "1"

                If chk93PPD.Checked = True Then
                    Mid(mVecRfc, 73, 1) = "1"
                Else
                    Mid(mVecRfc, 73, 1) = "0"
                End If
                chk93PPD.Visible = True
            Else
                Mid(mVecRfc, 72, 1) = "0"
            End If

            ' chk93Split becomes visible whenever chk93 is unchecked, and this method never hides
            ' it.
            chk93Split.Visible = True
        End If

        'Validar Fecha de ticket mostrador CFDI 3.3
        If chkValTkt.Checked = True Then
            ' Position 74 is written only when chkValTkt is checked; otherwise its earlier
            ' character stays.
            If chkValDateTktMostr.Checked = True Then
                Mid(mVecRfc, 74, 1) = "1"
            Else
                Mid(mVecRfc, 74, 1) = "0"
            End If
            chkValDateTktMostr.Visible = True
        End If
        'No. 75 reportes fiscales de cxc locales en menu de Cxc mvecRepCxc
        Mid(mVecRfc, 75, 1) = mVecRepCxc

        'No. 76 Activa Poliza de Contabilidad
        If ChkPolizaCnt.Checked = True Then
            Mid(mVecRfc, 76, 1) = "1"
        Else
            Mid(mVecRfc, 76, 1) = "0"
        End If
        'No. 77 Activa Cancelar Saldo de Descuento de Cxc
        If chkNoCanCxc.Checked = True Then
            Mid(mVecRfc, 77, 1) = "1"
        Else
            Mid(mVecRfc, 77, 1) = "0"
        End If
        'No. 78 Activa Validar Pago en Clientes desde un Pdv
        If chkValPag.Checked = True Then
            Mid(mVecRfc, 78, 1) = "1"
        Else
            Mid(mVecRfc, 78, 1) = "0"
        End If

        ' These mod* values are assigned before the digit-count check below, so a rejected count
        ' still leaves them holding the form's new values although nothing is written. CStr of a
        ' CheckState gives "0", "1" or "2" for Unchecked, Checked and Indeterminate.
        modTipoSistema = cmbSistema.SelectedIndex.ToString
        modMesOpe = cmbMes.Text
        modAnoOpe = cmbAno.Text
        modVersionFactura = ctxtVersion.Text
        modVersionFacturaKio = ctxtVersionKio.Text
        modRegPorFactura = nudRegistros.Text.ToString
        modStatusFacturacion = cmbStatus.SelectedIndex.ToString
        modClaveFacManual = ctxtClaveConcepto.Text
        modExhibeFactura = CStr(chkFacturas.CheckState)
        modIvaIncluido = CStr(chkIva.CheckState)
        modFechaFac = CStr(chkFechaFac.CheckState)
        modPrecioUni = CStr(chkPrecioUnitario.CheckState)
        ' CDec throws on text that is not a number. These calls sit outside any Try, so such text
        ' ends the method with an exception before the UPDATE is built.
        moddecIsrRet = CDec(ctxtIsrRet.Text)
        moddecIsrResico = CDec(ctxtIsrResico.Text)
        moddecIvaRet = CDec(ctxtIvaRet.Text)
        modPropIncl = CStr(chkProp.CheckState)
        modSinIva = CStr(chkSinIva.CheckState)
        modSumPro = CStr(chkSumPro.CheckState)
        modInteres = CDec(txtInteres.Text)
        ' CInt rounds a decimal entry (for example "7.6" becomes 8) before the range check, and
        ' throws on non-numeric text.
        modintDigFac = CInt(txtDig.Text)
        modProveedor = txtProv.Text.Trim()
        modCorEle = txtCorEle.Text.Trim()

        ' Accepted counts are 6 through 12, both ends included. For example, 5 or 13 shows the
        ' warning, returns focus to txtDig and sets bolError.
        If modintDigFac < 6 Or modintDigFac > 12 Then
            MessageBox.Show("El número de digitos de la factura no puede ser < de 6, ni > de 12", "No autorizado...", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            txtDig.Focus()
            bolError = True
            Exit Sub
        End If

        modMensaje = txtMensaje.Text.Trim()
        ' rad0 picks the Standard path pair, and any other choice picks the Respaldo pair. mCarp
        ' ("0" or "1") is what the UPDATE stores as SelCarpVen; strCarp holds the folder's display
        ' name.
        If rad0.Checked = True Then
            modPathVenta = modPathVentaStd
            modPathVenta2 = modPathVentaStd2
            strCarp = "Standard"
            mCarp = "0"
        Else
            modPathVenta = modPathVentaRes
            modPathVenta2 = modPathVentaRes2
            strCarp = "Respaldo"
            mCarp = "1"
        End If

        ' Each Try around a read falls back on any exception: empty text for strings, "000" for
        ' the local number, and fixed numbers for the numeric fields below.
        Try
            mUrl = cStrUrl.Text.Trim()
        Catch ex As Exception
            mUrl = ""
        End Try

        Try
            mSvrRed = txtSvrRedKio.Text.Trim()
        Catch ex As Exception
            mSvrRed = ""
        End Try

        Try
            mNumLoc = txtClave.Text.Trim()
        Catch ex As Exception
            mNumLoc = "000"
        End Try
        ' modNumLoc gets the same value, including the "000" fallback.
        modNumLoc = mNumLoc

        Try
            mNomLoc = cstrLoc1.Text.Trim()
        Catch ex As Exception
            mNomLoc = ""
        End Try

        ' modIva ("1" or "0") is stored as IvaIncl. It comes from chkIvaIncl, not from chkIva,
        ' whose CheckState goes to IvaIncluido.
        If chkIvaIncl.Checked = True Then
            modIva = "1"
        Else
            modIva = "0"
        End If

        Try
            ' A non-numeric IVA entry is stored as 0 in IvaPos instead of stopping the save.
            modDecIva = CDec(ctxtIva.Text)
        Catch ex As Exception
            modDecIva = 0
        End Try

        Try
            ' SelectedIndex is -1 when nothing is chosen, and that -1 is what goes into the Pac
            ' column.
            mNumPac = cmbPac.SelectedIndex
        Catch ex As Exception
            mNumPac = 0
        End Try

        ' Only indexes 0 to 2 set mNomPac; any other index leaves the earlier name in place.
        ' mNomPac is not part of the UPDATE, which stores only the index.
        Select Case mNumPac
            Case 0
                mNomPac = "Solución Factible"
            Case 1
                mNomPac = "Buzón Fiscal"
            Case 2
                mNomPac = "Edicom"
        End Select

        Try
            mUsuPac = txtUsuPac.Text.Trim()
        Catch ex As Exception
            mUsuPac = ""
        End Try

        Try
            mPswPac = txtPswPac.Text.Trim()
        Catch ex As Exception
            mPswPac = ""
        End Try

        Try
            mTabIva = txtTabIva.Text
        Catch ex As Exception
            mTabIva = ""
        End Try

        Try
            ' An unreadable exchange rate becomes 1, which is stored in Tca and also copied to
            ' mTipCam.
            modTca = CDec(txtTca.Text)
        Catch ex As Exception
            modTca = 1
        End Try
        mTipCam = modTca


        ' mstrImpNot mirrors character 24 of the vector just built, that is, the chkImpCFDNota
        ' choice.
        If Mid(mVecRfc, 24, 1) = "1" Then
            mstrImpNot = "1"
        Else
            mstrImpNot = "0"
        End If

        'Tabulador iva
        mTab = cmbTabIva.SelectedIndex
        ' mCar, like mTabIva above, keeps the box text untrimmed, unlike most text fields copied
        ' here.
        mCar = txtCar.Text

        ' The UPDATE reads txtEmisor.Text and txtEmisor2.Text directly, so these trimmed copies do
        ' not change what is stored.
        mEmisor = txtEmisor.Text.Trim()
        mEmisor2 = txtEmisor2.Text.Trim()

        Try
            ' Re-reads the box already copied into mRfcPac earlier; this second value is the one
            ' stored in RfcPac.
            mRfcPac = txtRfcPac.Text.Trim()
        Catch ex As Exception
            mRfcPac = ""
        End Try

        Try
            mImpNota = txtImpNota.Text
        Catch ex As Exception
            mImpNota = ""
        End Try

        Try
            ' mInsSku is stored as InsSku and also becomes the data source of the SKU connection
            ' string after the update.
            mInsSku = txtSku.Text.Trim()
        Catch ex As Exception
            mInsSku = ""
        End Try

        Try
            mRfcEmp = txtRfc.Text.Trim()
        Catch ex As Exception
            mRfcEmp = ""
        End Try

        Try
            mBcoEmp = txtBco.Text.Trim()
        Catch ex As Exception
            mBcoEmp = ""
        End Try

        Try
            mCtaEmp = txtCta.Text.Trim()
        Catch ex As Exception
            mCtaEmp = ""
        End Try

        Try
            strBcoSat = txtCveSat.Text.Trim()
        Catch ex As Exception
            strBcoSat = ""
        End Try

        Try
            ' An unreadable ISH percentage falls back to 3, which is stored in PorcIsh.
            mdecIsh = CDec(txtIsh.Text)
        Catch ex As Exception
            mdecIsh = 3
        End Try

        Try
            ' The single UPDATE writes every parameter column for the row whose ClaveParametros
            ' equals strClaveParametros. Values go through PreparaStr, except IsrRet, IvaRet and
            ' IsrResico, which are concatenated as CDec results. Their texts were already parsed
            ' by the same CDec calls when the mod* fields were set, so they are numeric by the
            ' time they get here.
            If mBolCedisRfc = True Then
                strParametros = "UPDATE RfcParametros SET " & _
                "RfcParametros_Sistema = " & PreparaStr(cmbSistema.SelectedIndex.ToString) & " " & _
                ",RfcParametros_Folio = " & PreparaStr(ctxtFolio.Text) & " " & _
                ",RfcParametros_Referencia = " & PreparaStr(ctxtReferencia.Text) & " " & _
                ",RfcParametros_PeriodoMes = " & PreparaStr(cmbMes.Text) & " " & _
                ",RfcParametros_PeriodoAno = " & PreparaStr(cmbAno.Text) & " " & _
                ",RfcParametros_Version = " & PreparaStr(ctxtVersion.Text) & " " & _
                ",RfcParametros_Registros = " & PreparaStr(nudRegistros.Text) & " " & _
                ",RfcParametros_Status = " & PreparaStr(cmbStatus.SelectedIndex.ToString) & " " & _
                ",RfcParametros_ClaveConcepto = " & PreparaStr(ctxtClaveConcepto.Text) & " " & _
                ",RfcParametros_ImprimeFactura = " & PreparaStr(CStr(chkFacturas.CheckState)) & " " & _
                ",RfcParametros_IvaIncluido = " & PreparaStr(CStr(chkIva.CheckState)) & " " & _
                ",RfcParametros_FechaFac = " & PreparaStr(CStr(chkFechaFac.CheckState)) & " " & _
                ",RfcParametros_PrecioUnitario = " & PreparaStr(CStr(chkPrecioUnitario.CheckState)) & " " & _
                ",RfcParametros_IsrRet = " & CDec(ctxtIsrRet.Text) & " " & _
                ",RfcParametros_IvaRet = " & CDec(ctxtIvaRet.Text) & " " & _
                ",RfcParametros_PropIncl = " & PreparaStr(CStr(chkProp.CheckState)) & " " & _
                ",RfcParametros_SinIva = " & PreparaStr(CStr(chkSinIva.CheckState)) & " " & _
                ",RfcParametros_SumPro = " & PreparaStr(CStr(chkSumPro.CheckState)) & " " & _
                ",RfcParametros_AcBan = " & PreparaStr(mAcBan) & " " & _
                ",RfcParametros_AcIng = " & PreparaStr(mAcIng) & " " & _
                ",RfcParametros_AcIva = " & PreparaStr(mAcIva) & " " & _
                ",RfcParametros_VecRfc = " & PreparaStr(mVecRfc) & " " & _
                ",RfcParametros_LugExp = " & PreparaStr(mLugExp) & " " & _
                ",RfcParametros_Interes = " & PreparaStr(CStr(modInteres)) & " " & _
                ",RfcParametros_Dig = " & PreparaStr(CStr(modintDigFac)) & " " & _
                ",RfcParametros_Msg = " & PreparaStr(modMensaje) & " " & _
                ",RfcParametros_NumPrv = " & PreparaStr(modProveedor) & " " & _
                ",RfcParametros_MailPrv = " & PreparaStr(modCorEle) & " " & _
                ",RfcParametros_NumLoc = " & PreparaStr(mNumLoc) & " " & _
                ",RfcParametros_NomLoc = " & PreparaStr(mNomLoc) & " " & _
                ",RfcParametros_Url = " & PreparaStr(mUrl) & " " & _
                ",RfcParametros_SelCarpVen = " & PreparaStr(mCarp) & " " & _
                ",RfcParametros_IvaIncl = " & PreparaStr(modIva) & " " & _
                ",RfcParametros_IvaPos = " & PreparaStr(CStr(modDecIva)) & " " & _
                ",RfcParametros_Pac = " & PreparaStr(CStr(mNumPac)) & " " & _
                ",RfcParametros_Usuario = " & PreparaStr(mUsuPac) & " " & _
                ",RfcParametros_Password = " & PreparaStr(mPswPac) & " " & _
                ",RfcParametros_SvrRed = " & PreparaStr(mSvrRed) & " " & _
                ",RfcParametros_TabIva = " & PreparaStr(mTabIva) & " " & _
                ",RfcParametros_Tca = " & PreparaStr(CStr(modTca)) & " " & _
                ",RfcParametros_Tab = " & PreparaStr(CStr(mTab)) & " " & _
                ",RfcParametros_Car = " & PreparaStr(mCar) & " " & _
                ",RfcParametros_Emisor = " & PreparaStr(txtEmisor.Text) & " " & _
                ",RfcParametros_Emisor2 = " & PreparaStr(txtEmisor2.Text) & " " & _
                ",RfcParametros_VersionKio = " & PreparaStr(ctxtVersionKio.Text) & " " & _
                ",RfcParametros_RfcPac = " & PreparaStr(mRfcPac) & " " & _
                ",RfcParametros_ImpNota = " & PreparaStr(mImpNota) & " " & _
                ",RfcParametros_DiasFac = " & PreparaStr(CStr(nudDias.Value)) & " " & _
                ",RfcParametros_PorcIsh = " & PreparaStr(CStr(mdecIsh)) & " " & _
                ",RfcParametros_InsSku = " & PreparaStr(mInsSku) & " " & _
                ",RfcParametros_RfcEmp = " & PreparaStr(mRfcEmp) & " " & _
                ",RfcParametros_BcoEmp = " & PreparaStr(mBcoEmp) & " " & _
                ",RfcParametros_CtaEmp = " & PreparaStr(mCtaEmp) & " " & _
                ",RfcParametros_BcoSat = " & PreparaStr(strBcoSat) & " " & _
                ",RfcParametros_IsrResico = " & CDec(ctxtIsrResico.Text) & " " & _
                "WHERE RfcParametros_ClaveParametros = " & PreparaStr(strClaveParametros)
            Else
                ' This branch builds the same column list and WHERE clause as the one above, so
                ' the statement text does not depend on mBolCedisRfc.
                strParametros = "UPDATE RfcParametros SET " & _
                "RfcParametros_Sistema = " & PreparaStr(cmbSistema.SelectedIndex.ToString) & " " & _
                ",RfcParametros_Folio = " & PreparaStr(ctxtFolio.Text) & " " & _
                ",RfcParametros_Referencia = " & PreparaStr(ctxtReferencia.Text) & " " & _
                ",RfcParametros_PeriodoMes = " & PreparaStr(cmbMes.Text) & " " & _
                ",RfcParametros_PeriodoAno = " & PreparaStr(cmbAno.Text) & " " & _
                ",RfcParametros_Version = " & PreparaStr(ctxtVersion.Text) & " " & _
                ",RfcParametros_Registros = " & PreparaStr(nudRegistros.Text) & " " & _
                ",RfcParametros_Status = " & PreparaStr(cmbStatus.SelectedIndex.ToString) & " " & _
                ",RfcParametros_ClaveConcepto = " & PreparaStr(ctxtClaveConcepto.Text) & " " & _
                ",RfcParametros_ImprimeFactura = " & PreparaStr(CStr(chkFacturas.CheckState)) & " " & _
                ",RfcParametros_IvaIncluido = " & PreparaStr(CStr(chkIva.CheckState)) & " " & _
                ",RfcParametros_FechaFac = " & PreparaStr(CStr(chkFechaFac.CheckState)) & " " & _
                ",RfcParametros_PrecioUnitario = " & PreparaStr(CStr(chkPrecioUnitario.CheckState)) & " " & _
                ",RfcParametros_IsrRet = " & CDec(ctxtIsrRet.Text) & " " & _
                ",RfcParametros_IvaRet = " & CDec(ctxtIvaRet.Text) & " " & _
                ",RfcParametros_PropIncl = " & PreparaStr(CStr(chkProp.CheckState)) & " " & _
                ",RfcParametros_SinIva = " & PreparaStr(CStr(chkSinIva.CheckState)) & " " & _
                ",RfcParametros_SumPro = " & PreparaStr(CStr(chkSumPro.CheckState)) & " " & _
                ",RfcParametros_AcBan = " & PreparaStr(mAcBan) & " " & _
                ",RfcParametros_AcIng = " & PreparaStr(mAcIng) & " " & _
                ",RfcParametros_AcIva = " & PreparaStr(mAcIva) & " " & _
                ",RfcParametros_VecRfc = " & PreparaStr(mVecRfc) & " " & _
                ",RfcParametros_LugExp = " & PreparaStr(mLugExp) & " " & _
                ",RfcParametros_Interes = " & PreparaStr(CStr(modInteres)) & " " & _
                ",RfcParametros_Dig = " & PreparaStr(CStr(modintDigFac)) & " " & _
                ",RfcParametros_Msg = " & PreparaStr(modMensaje) & " " & _
                ",RfcParametros_NumPrv = " & PreparaStr(modProveedor) & " " & _
                ",RfcParametros_MailPrv = " & PreparaStr(modCorEle) & " " & _
                ",RfcParametros_NumLoc = " & PreparaStr(mNumLoc) & " " & _
                ",RfcParametros_NomLoc = " & PreparaStr(mNomLoc) & " " & _
                ",RfcParametros_Url = " & PreparaStr(mUrl) & " " & _
                ",RfcParametros_SelCarpVen = " & PreparaStr(mCarp) & " " & _
                ",RfcParametros_IvaIncl = " & PreparaStr(modIva) & " " & _
                ",RfcParametros_IvaPos = " & PreparaStr(CStr(modDecIva)) & " " & _
                ",RfcParametros_Pac = " & PreparaStr(CStr(mNumPac)) & " " & _
                ",RfcParametros_Usuario = " & PreparaStr(mUsuPac) & " " & _
                ",RfcParametros_Password = " & PreparaStr(mPswPac) & " " & _
                ",RfcParametros_SvrRed = " & PreparaStr(mSvrRed) & " " & _
                ",RfcParametros_TabIva = " & PreparaStr(mTabIva) & " " & _
                ",RfcParametros_Tca = " & PreparaStr(CStr(modTca)) & " " & _
                ",RfcParametros_Tab = " & PreparaStr(CStr(mTab)) & " " & _
                ",RfcParametros_Car = " & PreparaStr(mCar) & " " & _
                ",RfcParametros_Emisor = " & PreparaStr(txtEmisor.Text) & " " & _
                ",RfcParametros_Emisor2 = " & PreparaStr(txtEmisor2.Text) & " " & _
                ",RfcParametros_VersionKio = " & PreparaStr(ctxtVersionKio.Text) & " " & _
                ",RfcParametros_RfcPac = " & PreparaStr(mRfcPac) & " " & _
                ",RfcParametros_ImpNota = " & PreparaStr(mImpNota) & " " & _
                ",RfcParametros_DiasFac = " & PreparaStr(CStr(nudDias.Value)) & " " & _
                ",RfcParametros_PorcIsh = " & PreparaStr(CStr(mdecIsh)) & " " & _
                ",RfcParametros_InsSku = " & PreparaStr(mInsSku) & " " & _
                ",RfcParametros_RfcEmp = " & PreparaStr(mRfcEmp) & " " & _
                ",RfcParametros_BcoEmp = " & PreparaStr(mBcoEmp) & " " & _
                ",RfcParametros_CtaEmp = " & PreparaStr(mCtaEmp) & " " & _
                ",RfcParametros_BcoSat = " & PreparaStr(strBcoSat) & " " & _
                ",RfcParametros_IsrResico = " & CDec(ctxtIsrResico.Text) & " " & _
                "WHERE RfcParametros_ClaveParametros = " & PreparaStr(strClaveParametros)
            End If
            ' The statement becomes the adapter's UpdateCommand on cnnBDRFC and is also copied to
            ' strDatos. Both are set before Actualiza_datos, the call that follows.
            dapParametros.UpdateCommand = New SqlClient.SqlCommand(strParametros, cnnBDRFC)
            strDatos = strParametros
            Actualiza_datos()

            'IMPLEMENTADO PARA DLL DE INVENTARIO
            modClaveConcepto = strClaveParametros.ToString

            ' Rebuilds modstrcnnBDSKU for the SKU catalog, using the server just saved in mInsSku
            ' and the password held in modPswSql, with pooling off.
            modstrcnnBDSKU = "Data Source=" & mInsSku & ";User ID=sa;Password=" & modPswSql & ";Initial Catalog=SKU;POOLING=FALSE"

            ' The beep is reached only when building and running the update raised no exception.
            ' An exception skips it and goes to the Catch below, which takes no action.
            Beep()
        Catch ex As Exception
        Finally
            ' Runs whether or not the update succeeded, so dapParametros is disposed after every
            ' save attempt that reaches this Try.
            dapParametros.Dispose()
        End Try
    End Sub
#End Region

End Class
