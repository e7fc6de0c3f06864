' Loads the parameter row whose key is in strPrm from RfcParametros and copies its columns into
' the form's controls and into module-level variables. Most column reads sit in their own Try, so
' a NULL or mistyped column falls back to a default instead of stopping the load. Column 43 holds
' a string of one-character flags; each position, when "1", checks a matching checkbox. When
' position 75 is set, a second read from RfcParametrosCxC runs on its own connection.
' bolExisteRegistro becomes True only after the last column is read, and the shared connection,
' command, adapter and reader are released in Finally.
Imports System.Data.SqlClient

Partial Public Class frmRfc_MantParametros
  Inherits Form

#Region "Leer_Parametros"
  Private Sub Leer_Parametros()
    Try
      ' Reset first so that a missing row, or any exception escaping to the outer Catch, leaves it
      ' False.
      bolExisteRegistro = False
      ' Set on every call because the Finally block closes and disposes this shared connection.
      cnnBDRFC.ConnectionString = modstrcnnBDRFC
      cnnBDRFC.Open()

      ' The key passes through PreparaStr before concatenation. SELECT * means every read below
      ' uses a column ordinal, so the code depends on the table's column order.
      strParametros = "SELECT * FROM RfcParametros WHERE RfcParametros_ClaveParametros = " & PreparaStr(strPrm)

      cmdParametros = New SqlClient.SqlCommand(strParametros, cnnBDRFC)
      dapParametros.SelectCommand = New SqlClient.SqlCommand(strParametros, cnnBDRFC)
      ' The reader keeps cnnBDRFC busy until it is closed in Finally, which is why the CxC query
      ' further down opens a separate connection.
      darParametros = cmdParametros.ExecuteReader

      ' Only the first row is used. With no row, every control keeps whatever it showed before and
      ' bolExisteRegistro stays False.
      If darParametros.HasRows Then
        If darParametros.Read() Then
          Try
            ' The stored text is converted implicitly to an index, so "2" selects the third item.
            ' Non-numeric text, NULL or an index outside the list throws, and the catch selects
            ' the first item.
            cmbSistema.SelectedIndex = darParametros.GetString(1)
          Catch ex As Exception
            cmbSistema.SelectedIndex = 0
          End Try

          ' Stores the resulting index as text, for example "0" after the fallback.
          modTipoSistema = cmbSistema.SelectedIndex.ToString

          Try
            ' GetInt32 throws on NULL or on a non-integer column type, and both cases show "0".
            ctxtFolio.Text = darParametros.GetInt32(2).ToString
          Catch ex As Exception
            ctxtFolio.Text = "0"
          End Try

          ' Keeps the folio exactly as loaded, including the "0" fallback.
          strFolAnt = ctxtFolio.Text

          Try
            ctxtReferencia.Text = darParametros.GetInt32(3).ToString
          Catch ex As Exception
            ctxtReferencia.Text = "0"
          End Try

          strRefAnt = ctxtReferencia.Text
          Try : cmbMes.Text = darParametros.GetString(4) : Catch ex As Exception : cmbMes.Text = "01" : End Try
          ' The year does not come from the row. Column 5 is skipped, and modAno fills the combo.
          cmbAno.Text = modAno
          Try : ctxtVersion.Text = darParametros.GetString(6).Trim : Catch ex As Exception : ctxtVersion.Text = "000" : End Try
          Try : nudRegistros.Text = darParametros.GetInt32(7).ToString : Catch ex As Exception : nudRegistros.Text = "0" : End Try
          Try : cmbStatus.SelectedIndex = darParametros.GetString(8) : Catch ex As Exception : cmbStatus.SelectedIndex = 0 : End Try
          Try : ctxtClaveConcepto.Text = darParametros.GetString(9).Trim : Catch ex As Exception : ctxtClaveConcepto.Text = "" : End Try
          ' CInt turns the stored text into a CheckState: "0" gives Unchecked, "1" Checked and "2"
          ' Indeterminate. Non-numeric text, or a number outside the enum, throws and leaves the
          ' box unchecked.
          Try : chkFacturas.CheckState = CInt(darParametros.GetString(10)) : Catch ex As Exception : chkFacturas.CheckState = CheckState.Unchecked : End Try
          Try : chkIva.CheckState = CInt(darParametros.GetString(11)) : Catch ex As Exception : chkIva.CheckState = CheckState.Unchecked : End Try
          Try : chkFechaFac.CheckState = CInt(darParametros.GetString(12)) : Catch ex As Exception : chkFechaFac.CheckState = CheckState.Unchecked : End Try
          Try : chkPrecioUnitario.CheckState = CInt(darParametros.GetString(13)) : Catch ex As Exception : chkPrecioUnitario.CheckState = CheckState.Unchecked : End Try
          ' CStr formats the decimal with the current culture, so the separator follows the
          ' machine settings.
          Try : ctxtIsrRet.Text = CStr(darParametros.GetDecimal(14)) : Catch ex As Exception : ctxtIsrRet.Text = CStr(0) : End Try
          Try : ctxtIvaRet.Text = CStr(darParametros.GetDecimal(15)) : Catch ex As Exception : ctxtIvaRet.Text = CStr(0) : End Try
          ' The fallback sets Checked to False, which has the same effect as CheckState.Unchecked
          ' on the lines above.
          Try : chkProp.CheckState = CInt(darParametros.GetString(16)) : Catch ex As Exception : chkProp.Checked = False : End Try
          Try : chkSinIva.CheckState = CInt(darParametros.GetString(17)) : Catch ex As Exception : chkSinIva.Checked = False : End Try
          Try : chkSumPro.CheckState = CInt(darParametros.GetString(18)) : Catch ex As Exception : chkSumPro.Checked = False : End Try
          Try : txtAcBan.Text = darParametros.GetString(19) : Catch ex As Exception : txtAcBan.Text = "" : End Try
          ' The module variables for these three account fields mirror the text boxes after any
          ' fallback.
          mAcBan = txtAcBan.Text

          Try : txtAcIva.Text = darParametros.GetString(20) : Catch ex As Exception : txtAcIva.Text = "" : End Try
          mAcIva = txtAcIva.Text

          Try : txtAcIng.Text = darParametros.GetString(21) : Catch ex As Exception : txtAcIng.Text = "" : End Try
          mAcIng = txtAcIng.Text

          Try
            ' Column 43 is the flag vector. Each later Mid$(mVecRfc, n, 1) reads the flag at
            ' 1-based position n.
            mVecRfc = darParametros.GetString(43)
          Catch ex As Exception
            ' With no usable vector, a run of 100 "0" characters makes every flag read as off.
            mVecRfc = StrDup(100, "0")
          End Try

          Try
            ' The Mid$ statement overwrites character 43 in place, so that flag is on whatever was
            ' stored. If the string is shorter than 43 characters the statement throws, and the
            ' empty Catch leaves the vector unchanged.
            Mid$(mVecRfc, 43, 1) = "1"
          Catch ex As Exception

          End Try

          ' Copied after position 43 has been forced, so strVecSeg also carries that "1".
          strVecSeg = mVecRfc

          Try : txtProv.Text = darParametros.GetString(52) : Catch ex As Exception : txtProv.Text = "" : End Try
          modProveedor = txtProv.Text.Trim

          Try : txtCorEle.Text = darParametros.GetString(53) : Catch ex As Exception : txtCorEle.Text = "" : End Try
          modCorEle = txtCorEle.Text.Trim

          ' Both emisor fields are assigned again from the same columns further down without Trim,
          ' and those later values are the ones that remain.
          Try : txtEmisor.Text = darParametros.GetString(85).Trim : Catch ex As Exception : txtEmisor.Text = "" : End Try
          mEmisor = txtEmisor.Text.Trim
          Try : txtEmisor2.Text = darParametros.GetString(86).Trim : Catch ex As Exception : txtEmisor2.Text = "" : End Try
          mEmisor2 = txtEmisor2.Text.Trim

          Try : ctxtVersionKio.Text = darParametros.GetString(87).Trim : Catch ex As Exception : ctxtVersionKio.Text = "000" : End Try

          ' Comodines Variados
          If Mid$(mVecRfc, 1, 1) = "1" Then chkFacEle.Checked = True Else chkFacEle.Checked = False
          ' Whatever flag 1 holds, chkFacEle ends up checked.
          chkFacEle.Checked = True

          ' For a vector shorter than the position, the Mid$ function returns an empty string
          ' rather than throwing, so the box comes out unchecked.
          If Mid$(mVecRfc, 2, 1) = "1" Then chkMail.Checked = True Else chkMail.Checked = False
          If Mid$(mVecRfc, 3, 1) = "1" Then chkMail2.Checked = True Else chkMail2.Checked = False
          If Mid$(mVecRfc, 4, 1) = "1" Then chkNoValCer.Checked = True Else chkNoValCer.Checked = False
          If Mid$(mVecRfc, 5, 1) = "1" Then chkPdf.Checked = True Else chkPdf.Checked = False
          If Mid$(mVecRfc, 6, 1) = "1" Then chkMsg.Checked = True Else chkMsg.Checked = False
          If Mid$(mVecRfc, 7, 1) = "1" Then chkExpTxt.Checked = True Else chkExpTxt.Checked = False
          If Mid$(mVecRfc, 8, 1) = "1" Then chkCfdi.Checked = True Else chkCfdi.Checked = False

          ' chkCfdi ends checked whatever flag 8 holds, and it is already checked when Exhibe_Pac
          ' runs next.
          chkCfdi.Checked = True

          Exhibe_Pac()

          If Mid$(mVecRfc, 9, 1) = "1" Then chkResFacGlo.Checked = True Else chkResFacGlo.Checked = False
          If Mid$(mVecRfc, 10, 1) = "1" Then chkNoMsgTim.Checked = True Else chkNoMsgTim.Checked = False
          If Mid$(mVecRfc, 11, 1) = "1" Then chkDemo.Checked = True Else chkDemo.Checked = False
          If Mid$(mVecRfc, 12, 1) = "1" Then chkPluTxt.Checked = True Else chkPluTxt.Checked = False
          If Mid$(mVecRfc, 13, 1) = "1" Then chkSolTot.Checked = True Else chkSolTot.Checked = False
          If Mid$(mVecRfc, 14, 1) = "1" Then chkAgrFec.Checked = True Else chkAgrFec.Checked = False
          If Mid$(mVecRfc, 15, 1) = "1" Then chkAltCli.Checked = True Else chkAltCli.Checked = False
          If Mid$(mVecRfc, 16, 1) = "1" Then chkAltCiu.Checked = True Else chkAltCiu.Checked = False
          If Mid$(mVecRfc, 17, 1) = "1" Then chkHabMai.Checked = True Else chkHabMai.Checked = False

          If Mid$(mVecRfc, 18, 1) = "1" Then chkNoValRfc.Checked = True Else chkNoValRfc.Checked = False
          If Mid$(mVecRfc, 19, 1) = "1" Then chkForPag.Checked = True Else chkForPag.Checked = False
          If Mid$(mVecRfc, 20, 1) = "1" Then chkMetPag.Checked = True Else chkMetPag.Checked = False
          If Mid$(mVecRfc, 21, 1) = "1" Then chkNotCred.Checked = True Else chkNotCred.Checked = False
          If Mid$(mVecRfc, 22, 1) = "1" Then chkCBB.Checked = True Else chkCBB.Checked = False
          ' Whatever flag 22 holds, chkCBB ends up unchecked.
          chkCBB.Checked = False

          If Mid$(mVecRfc, 23, 1) = "1" Then chkNoValFac.Checked = True Else chkNoValFac.Checked = False
          If Mid$(mVecRfc, 24, 1) = "1" Then chkImpCFDNota.Checked = True Else chkImpCFDNota.Checked = False
          If Mid$(mVecRfc, 25, 1) = "1" Then chkNoExhValRfc.Checked = True Else chkNoExhValRfc.Checked = False
          If Mid$(mVecRfc, 26, 1) = "1" Then chkDlls.Checked = True Else chkDlls.Checked = False
          If Mid$(mVecRfc, 27, 1) = "1" Then chkKiosco2.Checked = True Else chkKiosco2.Checked = False
          If Mid$(mVecRfc, 28, 1) = "1" Then chkNoExhTec.Checked = True Else chkNoExhTec.Checked = False
          If Mid$(mVecRfc, 29, 1) = "1" Then chkUltCli.Checked = True Else chkUltCli.Checked = False
          If Mid$(mVecRfc, 30, 1) = "1" Then chkHabEmaCC.Checked = True Else chkHabEmaCC.Checked = False
          If Mid$(mVecRfc, 31, 1) = "1" Then chkResCorDes.Checked = True Else chkResCorDes.Checked = False
          If Mid$(mVecRfc, 32, 1) = "1" Then chkBorFol.Checked = True Else chkBorFol.Checked = False

          ' Position 33 is not read into any control here.
          If Mid$(mVecRfc, 34, 1) = "1" Then chkSkuPlu.Checked = True Else chkSkuPlu.Checked = False
          If Mid$(mVecRfc, 35, 1) = "1" Then chkMono.Checked = True Else chkMono.Checked = False
          If Mid$(mVecRfc, 36, 1) = "1" Then chkHabDes.Checked = True Else chkHabDes.Checked = False
          If Mid$(mVecRfc, 37, 1) = "1" Then chkEfeTar.Checked = True Else chkEfeTar.Checked = False
          If Mid$(mVecRfc, 38, 1) = "1" Then chkNoValCert.Checked = True Else chkNoValCert.Checked = False
          If Mid$(mVecRfc, 39, 1) = "1" Then chkHabPer.Checked = True Else chkHabPer.Checked = False
          If Mid$(mVecRfc, 40, 1) = "1" Then chkImpCFDNotaKio.Checked = True Else chkImpCFDNotaKio.Checked = False
          If Mid$(mVecRfc, 41, 1) = "1" Then chkValTkt.Checked = True Else chkValTkt.Checked = False
          If Mid$(mVecRfc, 42, 1) = "1" Then chkNa.Checked = True Else chkNa.Checked = False

          ' Position 43 is not tested. It was already forced to "1" above, and chkV33 is checked
          ' unconditionally.
          chkV33.Checked = True

          If Mid$(mVecRfc, 44, 1) = "1" Then chkTabPlu.Checked = True Else chkTabPlu.Checked = False
          If Mid$(mVecRfc, 45, 1) = "1" Then chkHabModFac.Checked = True Else chkHabModFac.Checked = False
          If Mid$(mVecRfc, 46, 1) = "1" Then chkCfdiSD.Checked = True Else chkCfdiSD.Checked = False

          If Mid$(mVecRfc, 47, 1) = "1" Then chkRecIva.Checked = True Else chkRecIva.Checked = False

          If Mid$(mVecRfc, 48, 1) = "1" Then chkUsoCfdi.Checked = True Else chkUsoCfdi.Checked = False

          If Mid$(mVecRfc, 49, 1) = "1" Then chkFacGlo.Checked = True Else chkFacGlo.Checked = False

          If Mid$(mVecRfc, 50, 1) = "1" Then chkCiu.Checked = True Else chkCiu.Checked = False
          If Mid$(mVecRfc, 51, 1) = "1" Then chkNoValOpc.Checked = True Else chkNoValOpc.Checked = False
          If Mid$(mVecRfc, 52, 1) = "1" Then chk93.Checked = True Else chk93.Checked = False
          If Mid$(mVecRfc, 53, 1) = "1" Then chkPdv.Checked = True Else chkPdv.Checked = False
          If Mid$(mVecRfc, 54, 1) = "1" Then chkSolObl.Checked = True Else chkSolObl.Checked = False
          If Mid$(mVecRfc, 55, 1) = "1" Then chkVtaPubGrl.Checked = True Else chkVtaPubGrl.Checked = False
          If Mid$(mVecRfc, 56, 1) = "1" Then chkActPer.Checked = True Else chkActPer.Checked = False
          ' Position 57 is a three-way value rather than a flag. "0", "1" and "2" map to the same
          ' combo index, and anything else, including the empty string from a short vector, maps
          ' to 0.
          Select Case Mid$(mVecRfc, 57, 1)
            Case "0" : cmbKiosco.SelectedIndex = 0
            Case "1" : cmbKiosco.SelectedIndex = 1
            Case "2" : cmbKiosco.SelectedIndex = 2
            Case Else : cmbKiosco.SelectedIndex = 0
          End Select

          ' Position 58 is not consulted, and this box always ends unchecked.
          chkDifTabIva.Checked = False
          If Mid$(mVecRfc, 59, 1) = "1" Then chkLoc.Checked = True Else chkLoc.Checked = False
          If Mid$(mVecRfc, 60, 1) = "1" Then chkNoImpKio.Checked = True Else chkNoImpKio.Checked = False
          If Mid$(mVecRfc, 61, 1) = "1" Then chkNoSocMer.Checked = True Else chkNoSocMer.Checked = False
          If Mid$(mVecRfc, 62, 1) = "1" Then chkNoCert.Checked = True Else chkNoCert.Checked = False
          If Mid$(mVecRfc, 63, 1) = "1" Then chkNoPunt.Checked = True Else chkNoPunt.Checked = False
          If Mid$(mVecRfc, 64, 1) = "1" Then ChkFacGloFwd.Checked = True Else ChkFacGloFwd.Checked = False
          If Mid$(mVecRfc, 65, 1) = "1" Then ChkActFecVencCxC.Checked = True Else ChkActFecVencCxC.Checked = False

          If Mid$(mVecRfc, 66, 1) = "1" Then ChkActAgeCxc.Checked = True Else ChkActAgeCxc.Checked = False
          ' variable para posteriormente establecer una modificacion en la dos listas de pdv(kio_pdvventas y pdv_ventas)
          If Mid$(mVecRfc, 67, 1) = "1" Then ChkPdvUseBdPdvVentas.Checked = True Else ChkPdvUseBdPdvVentas.Checked = False
          If Mid$(mVecRfc, 68, 1) = "1" Then ChkSerSucLocPag.Checked = True Else ChkSerSucLocPag.Checked = False

          If Mid$(mVecRfc, 69, 1) = "1" Then ChkGlobalSameDay.Checked = True Else ChkGlobalSameDay.Checked = False
          If Mid$(mVecRfc, 70, 1) = "1" Then ChkGlobalCashier.Checked = True Else ChkGlobalCashier.Checked = False
          ' Position 71 is read only when flag 69 or flag 70 is on. For example, "10" in positions
          ' 69–70 reads 71 and shows the box. Otherwise chkGlobalActivate keeps its previous
          ' checked and visible state, because nothing here hides it.
          If (ChkGlobalSameDay.Checked Or ChkGlobalCashier.Checked) Then
            If Mid$(mVecRfc, 71, 1) = "1" Then chkGlobalActivate.Checked = True Else chkGlobalActivate.Checked = False
            chkGlobalActivate.Visible = True
          End If

          ' chk93Split is loaded and shown only when chk93 (position 52) is off. When chk93 is on,
          ' the box keeps its previous state.
          If chk93.Checked = False Then
            If Mid$(mVecRfc, 72, 1) = "1" Then chk93Split.Checked = True Else chk93Split.Checked = False
            chk93Split.Visible = True
          End If

          ' This depends on chk93Split's current state, which can be the value left from before
          ' when the previous branch was skipped.
          If chk93Split.Checked = True Then
            If Mid$(mVecRfc, 73, 1) = "1" Then chk93PPD.Checked = True Else chk93PPD.Checked = False
            chk93PPD.Visible = True
          Else
            chk93PPD.Visible = False
          End If

          ' Position 74 is read and its box shown only when chkValTkt (position 41) is on.
          ' Otherwise the box is hidden but its checked state is left as it was.
          If chkValTkt.Checked = True Then

            If Mid$(mVecRfc, 74, 1) = "1" Then chkValDateTktMostr.Checked = True Else chkValDateTktMostr.Checked = False
            chkValDateTktMostr.Visible = True

          Else

            chkValDateTktMostr.Visible = False

          End If

          'parametros Cuentas por cobrar
          mVecRepCxc = Mid$(mVecRfc, 75, 1)
          ' Flag 75 decides whether the accounts-receivable movement settings come from their own
          ' table or from the fixed defaults in the Else branch.
          If Mid$(mVecRfc, 75, 1) = "1" Then

            ' Called before the query on RfcParametrosCxC.
            RevisaBdRfc_ParametrosCxC(True)
            Dim strSqlCxcParametros As String = ""
            strSqlCxcParametros = "SELECT * FROM RfcParametrosCxC WHERE RfcParametrosCxC_ClaveParametros = " & PreparaStr(strPrm)

            ' A separate connection is needed because the main reader is still open on cnnBDRFC.
            ' The Using blocks release the reader, command and connection even when a read fails.
            ' An exception from here still reaches the outer Catch, which skips the rest of the
            ' load.
            Using cnnCxCParametros As New SqlConnection(modstrcnnBDRFC)
              Using cmdCxCParametros As New SqlCommand(strSqlCxcParametros, cnnCxCParametros)
                cnnCxCParametros.Open()
                Using darCxCParametros As SqlDataReader = cmdCxCParametros.ExecuteReader
                  ' If no CxC row exists, the three mCxC variables keep their previous values and
                  ' are not reset to the defaults.
                  If darCxCParametros.HasRows = True Then
                    If darCxCParametros.Read Then
                      Try
                        mCxCTip = darCxCParametros.GetString(1)
                      Catch ex As Exception
                        ' These per-column fallbacks ("010", "ABONO", "1") match the defaults the
                        ' Else branch assigns.
                        mCxCTip = "010"
                      End Try

                      Try
                        mCxCTipDes = darCxCParametros.GetString(2)
                      Catch ex As Exception
                        mCxCTipDes = "ABONO"
                      End Try

                      Try
                        mCxCTipNat = darCxCParametros.GetString(3)
                      Catch ex As Exception
                        mCxCTipNat = "1"
                      End Try

                    End If
                  End If
                End Using
              End Using
            End Using
          Else
            ' Flag off: the fixed defaults are used without querying RfcParametrosCxC.
            mCxCTip = "010"
            mCxCTipDes = "ABONO"
            mCxCTipNat = "1"
          End If

          If Mid$(mVecRfc, 76, 1) = "1" Then ChkPolizaCnt.Checked = True Else ChkPolizaCnt.Checked = False
          If Mid$(mVecRfc, 77, 1) = "1" Then chkNoCanCxc.Checked = True Else chkNoCanCxc.Checked = False
          If Mid$(mVecRfc, 78, 1) = "1" Then chkValPag.Checked = True Else chkValPag.Checked = False

          ' Reading returns to the main reader, which is still positioned on the same row.
          Try : txtLugExp.Text = darParametros.GetString(48).Trim : Catch ex As Exception : txtLugExp.Text = "" : End Try
          mLugExp = txtLugExp.Text.Trim

          Try : modInteres = darParametros.GetDecimal(49) : Catch ex As Exception : modInteres = 0 : End Try
          ' "##0.00" always gives two decimals: 5.5 shows "5.50" and the fallback 0 shows "0.00".
          txtInteres.Text = Format(modInteres, "##0.00")

          Try : modintDigFac = darParametros.GetInt32(50) : Catch ex As Exception : modintDigFac = 0 : End Try
          ' "00" pads to two digits, so 7 shows "07".
          txtDig.Text = Format(modintDigFac, "00")

          Try : modMensaje = darParametros.GetString(51).Trim : Catch ex As Exception : modMensaje = "" : End Try
          txtMensaje.Text = modMensaje

          ' mDeEmi is kept only in the variable and is not shown in any control.
          Try : mDeEmi = darParametros.GetString(38).Trim : Catch ex As Exception : mDeEmi = "" : End Try

          Try : mNumLoc = darParametros.GetString(54).Trim : Catch ex As Exception : mNumLoc = "000" : End Try
          txtClave.Text = mNumLoc

          Try : mNomLoc = darParametros.GetString(55).Trim : Catch ex As Exception : mNomLoc = "" : End Try
          cstrLoc1.Text = mNomLoc

          Try : mUrl = darParametros.GetString(56).Trim : Catch ex As Exception : mUrl = "" : End Try
          ' The same URL also goes into modPathUrl.
          cStrUrl.Text = mUrl : modPathUrl = mUrl

          Try : mSvrRed = darParametros.GetString(63).Trim : Catch ex As Exception : mSvrRed = "" : End Try
          txtSvrRedKio.Text = mSvrRed

          Try : mCarp = darParametros.GetString(57).Trim : Catch ex As Exception : mCarp = "0" : End Try
          ' Only "1" selects rad1. Anything else, including the "0" fallback, selects rad0.
          If mCarp = "1" Then rad1.Checked = True Else rad0.Checked = True

          Try : modIva = darParametros.GetString(58).Trim : Catch ex As Exception : modIva = "0" : End Try
          If modIva = "1" Then chkIvaIncl.Checked = True Else chkIvaIncl.Checked = False

          Try : modDecIva = darParametros.GetDecimal(59) : Catch ex As Exception : modDecIva = 0 : End Try
          ctxtIva.Text = Format(modDecIva, "##0.00")

          Try : mNumPac = darParametros.GetInt32(60) : Catch ex As Exception : mNumPac = 0 : End Try
          ' The stored PAC number is overwritten with 0, so cmbPac always shows its first item.
          mNumPac = 0
          cmbPac.SelectedIndex = mNumPac

          Try : mUsuPac = darParametros.GetString(61).Trim : Catch ex As Exception : mUsuPac = "" : End Try
          txtUsuPac.Text = mUsuPac

          Try : mPswPac = darParametros.GetString(62).Trim : Catch ex As Exception : mPswPac = "" : End Try
          txtPswPac.Text = mPswPac

          Try : mTabIva = darParametros.GetString(64) : Catch ex As Exception : mTabIva = "" : End Try
          txtTabIva.Text = mTabIva

          ' A missing exchange rate defaults to 1. "###0.0000" shows 17.5 as "17.5000".
          Try : modTca = darParametros.GetDecimal(77) : Catch ex As Exception : modTca = 1 : End Try
          mTipCam = modTca
          txtTca.Text = Format(modTca, "###0.0000")

          Try : mTab = darParametros.GetInt32(83) : Catch ex As Exception : mTab = 3 : End Try
          ' This assignment is outside the local Try. An index beyond the combo's items, including
          ' the fallback 3 on a shorter list, throws to the outer Catch and leaves
          ' bolExisteRegistro False.
          cmbTabIva.SelectedIndex = mTab

          Try : mCar = darParametros.GetString(84) : Catch ex As Exception : mCar = "" : End Try
          txtCar.Text = mCar

          ' This second read of column 85, untrimmed, replaces the trimmed value set earlier in
          ' both mEmisor and txtEmisor, and column 86 does the same for the second emisor.
          Try : mEmisor = darParametros.GetString(85) : Catch ex As Exception : mEmisor = "" : End Try
          txtEmisor.Text = mEmisor

          Try : mEmisor2 = darParametros.GetString(86) : Catch ex As Exception : mEmisor2 = "" : End Try
          txtEmisor2.Text = mEmisor2

          ' A NULL or mistyped column falls back to a fixed default text, which then also becomes
          ' mRfcPac.
          Try : txtRfcPac.Text = darParametros.GetString(95).Trim : Catch ex As Exception : txtRfcPac.Text = "SFE0807172W8" : End Try
          mRfcPac = txtRfcPac.Text.Trim

          Try : txtImpNota.Text = darParametros.GetString(96).Trim : Catch ex As Exception : txtImpNota.Text = "" : End Try
          mImpNota = txtImpNota.Text.Trim

          Try : mintDias = darParametros.GetInt32(97) : Catch ex As Exception : mintDias = 29 : End Try
          ' nudDias throws if the value is outside its Minimum/Maximum. That error is not caught
          ' locally, so it ends the load through the outer Catch.
          nudDias.Value = mintDias

          Try : mdecIsh = darParametros.GetDecimal(98) : Catch ex As Exception : mdecIsh = 3 : End Try
          ' "#0.000000" shows the fallback 3 as "3.000000".
          txtIsh.Text = Format(mdecIsh, "#0.000000")

          Try : mInsSku = darParametros.GetString(99).Trim : Catch ex As Exception : mInsSku = "" : End Try
          txtSku.Text = mInsSku

          'Movimientos Bancarios de Emisor
          Try : mRfcEmp = darParametros.GetString(101).Trim : Catch ex As Exception : mRfcEmp = "" : End Try
          ' Column 102 is skipped between the RFC and the bank columns.
          txtRfc.Text = mRfcEmp

          Try : mBcoEmp = darParametros.GetString(103).Trim : Catch ex As Exception : mBcoEmp = "" : End Try
          txtBco.Text = mBcoEmp

          Try : mCtaEmp = darParametros.GetString(104).Trim : Catch ex As Exception : mCtaEmp = "" : End Try
          txtCta.Text = mCtaEmp

          Try : mCveBcoSat = darParametros.GetString(105).Trim : Catch ex As Exception : mCveBcoSat = "" : End Try
          txtCveSat.Text = mCveBcoSat

          ' The fallback 1.25D shows as "1.25" under a culture that uses a period as the decimal
          ' separator.
          Try : moddecIsrResico = darParametros.GetDecimal(106) : Catch ex As Exception : moddecIsrResico = 1.25D : End Try
          ctxtIsrResico.Text = CStr(moddecIsrResico)

          ' mZonaHoraria is held only in the variable, with -1 when the column cannot be read.
          Try : mZonaHoraria = darParametros.GetInt32(107) : Catch ex As Exception : mZonaHoraria = -1 : End Try

          ' Reached only when nothing above threw outside its own local Try.
          bolExisteRegistro = True

        End If
      End If

    Catch ex As Exception
      ' Any exception that escapes the local handlers shows only its message. The method does not
      ' rethrow, so callers must check bolExisteRegistro.
      MessageBox.Show(ex.Message.ToString)
    Finally
      ' Runs whether or not a row was found. The reader is closed before the connection is closed
      ' and disposed, releasing everything opened at the start of the method.
      cmdParametros.Dispose() : dapParametros.Dispose() : darParametros.Close()
      cnnBDRFC.Close() : cnnBDRFC.Dispose()
    End Try
  End Sub
#End Region

End Class
