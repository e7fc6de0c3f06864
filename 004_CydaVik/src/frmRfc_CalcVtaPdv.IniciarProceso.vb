' Runs the daily sales calculation behind the form's start button. Iniciar_Proceso collects the
' payment and cashier filters, fixes the working date and the year database, and looks in
' vwRfcFacturas for a global invoice or credit note already issued for that day. Traer_venta2 then
' brings that day's point-of-sale database online through Instalar_VentaPdv, which copies a zipped
' backup, extracts it with Descompacta_BkPdv and attaches it with Adjuntar_BD. It computes the
' totals into form fields such as mNeto, mIva and mTotal, and Borrar_archivosPdv then removes the
' files and the database again. State passes through shared fields rather than parameters, so
' these calls depend on running in this order.
Imports System.Data.SqlClient
Imports System.IO

Partial Public Class frmRfc_CalcVtaPdv
    Inherits Form

    Private Sub Iniciar_Proceso()
        Dim mBol As Boolean = True
        Dim strMens As String

        ' The button stays disabled for the whole run and is re-enabled before each Exit Sub and
        ' at the end, so a second run cannot start while one is in progress.
        IniciarToolStripButton.Enabled = False

        ' PAGOS PARA FILTRAR TOTALES GLOBALES
        mGlobalByPaymentsVec = New Integer(10) {}
        mGlobalPaymentsTotals = New Decimal(10) {}
        If mBolGlobalByPayments = True Then
            If Me.chk91.Checked Then
                mGlobalByPaymentsVec(1) = 1
            End If
            If Me.chk92.Checked Then
                mGlobalByPaymentsVec(2) = 1
            End If
            If Me.chk93.Checked Then
                mGlobalByPaymentsVec(3) = 1
            End If
        End If

        If mBolGlobalCashier = True Then
            ' SI SE TRABAJARA POR CAJAS, GUARDAR PARA POSTERIOR USO
            If Me.ChkGlobalSameDay.Checked = True Then
                mGlobalCashier = Me.CboCaj.SelectedValue
            Else
                mGlobalCashier = txtCaj.Text.Trim()
            End If
            Dim dblNumero As Double
            If mGlobalCashier = "" OrElse (Double.TryParse(mGlobalCashier, dblNumero) AndAlso dblNumero = -9999) Then
                mGlobalCashierName = "Todos"
            Else
                ' The lookup happens only when no name is held yet, so a name from an earlier run
                ' on this form is kept as it is.
                If String.IsNullOrEmpty(mGlobalCashierName) Then mGlobalCashierName = LeerNombreEmpleado(mGlobalCashier)
                ' Only when mMet is "0" is the user asked whether to continue; in other modes a
                ' missing name is ignored and the run goes on.
                If String.IsNullOrEmpty(mGlobalCashierName) AndAlso mMet = "0" Then
                    Respuesta = Logger.Show("No se encuentran datos del empleado." & vbCr & "Desea continuar el proceso?.", "Aviso!", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation)
                    If Respuesta = MsgBoxResult.No Then
                        IniciarToolStripButton.Enabled = True
                        Exit Sub
                    End If
                End If
            End If
        End If

        ' Starts False; it becomes True only below, when the duplicate check runs under mbol5000
        ' and finds no earlier document.
        mStaFacGlo = False

        PBar1.Value = 0
        Cursor.Current = Cursors.WaitCursor

        ' DEFINE LA FECHA.
        modFecha = dtpFecha
        ' modFecha refers to the same picker as dtpFecha. Setting it to now therefore also changes
        ' dtpFecha, which the year and file-name steps read later.
        If mBolGlobalSameDay = True Then
            'tomará la fecha del sistema
            modFecha.Value = Date.Now
        End If
        strAno = dtpFecha.Value.Year.ToString()
        bolAnoDif = False
        ' When the selected year differs from modAno, the year-specific catalog
        ' BDRfc_<licence>_<year> is used for the lookup. The previous connection string is kept in
        ' strcnnBDRFCt and put back after the query.
        If modAno <> strAno Then
            bolAnoDif = True
            strBDRFCt = "BDRfc_" & modClaveLicencia & "_" & strAno
            strcnnBDRFCt = modstrcnnBDRFC
            modstrcnnBDRFC = "Data Source=" & modSvrSql & ";User ID=sa;Password=" & modPswSql & ";Initial Catalog=" & strBDRFCt & ";POOLING=FALSE"
            strCnnBDRfcAa = modstrcnnBDRFC
        End If
        Try
            ' If the date cannot be formatted, today's date is used for the whole range instead.
            strFechag = Format(modFecha.Value.Date, "yyyyMMdd").ToString
        Catch ex As Exception
            strFechag = Format(Today, "yyyyMMdd").ToString
        End Try
        ' Covers the whole selected day, from its start up to 23:59:59.
        strSqlFecha = "BETWEEN " & PreparaStr(strFechag) & " AND " & PreparaStr(strFechag & " 23:59:59")
        ' mBol is True here, so the second case is the credit-note branch and False is the invoice
        ' branch.
        Select Case mBolNotaDeCredito
            Case False
                ' In cashier or payment mode no lookup is made. decFacGloF stays 0, so under
                ' mbol5000 the check below always marks mStaFacGlo True in these modes.
                If mBolGlobalCashier OrElse mBolGlobalByPayments Then
                    datFec = Today
                    intFac = 0
                    decFacGloF = 0
                Else
                    cnnBDRFC.ConnectionString = modstrcnnBDRFC
                    cnnBDRFC.Open()
                    ' When position 49 of mVecRfc is "1", the query also requires the fourth
                    ' character of aFeAdu to equal mLoc. The same flag chooses the wording of the
                    ' message later.
                    If Mid(mVecRfc, 49, 1) = "1" Then
                        strSum = "SELECT aFactura, aFecha, aTotal FROM vwRfcFacturas " & "WHERE aFecTkt " & strSqlFecha & " " & "AND aSfg = " & PreparaStr("1") & " " & "AND aTipo = " & PreparaStr("F") & " " & "AND SUBSTRING(aFeAdu,4,1) = " & PreparaStr(mLoc)
                    Else
                        strSum = "SELECT aFactura, aFecha, aTotal FROM vwRfcFacturas " & "WHERE aFecTkt " & strSqlFecha & " " & "AND aSfg = " & PreparaStr("1") & " " & "AND aTipo = " & PreparaStr("F")
                    End If

                    ' SI ES CEDIS, FILTRAR FACTURA POR AÑO DE APERTURA
                    If mBolCedisRfc Then
                        ' Position 68 of mVecRfc decides whether the filter uses aFeAnoApr against
                        ' mSuc or aFeSer against mFeSer.
                        If Mid(mVecRfc, 68, 1) = "1" Then
                            strSum = strSum & " AND aFeAnoApr = " & PreparaStr(mSuc)
                        Else
                            strSum = strSum & " AND aFeSer = " & PreparaStr(mFeSer)
                        End If
                    End If

                    dapSum.SelectCommand = New SqlCommand(strSum, cnnBDRFC)
                    dasSum = New DataSet()
                    dapSum.Fill(dasSum, "tabSum")

                    datSum = dasSum.Tables("tabSum")
                    If dasSum IsNot Nothing Then
                        davSum = New DataView
                        davSum = dasSum.Tables("tabSum").DefaultView
                        ' Only the first row is read. With no rows, davSum(0) throws and the
                        ' defaults 0, Today and 0 apply, which the check treats as no earlier
                        ' invoice.
                        Try
                            intFac = davSum(0)("aFactura")
                        Catch ex As Exception
                            intFac = 0
                        End Try
                        Try
                            datFec = davSum(0)("aFecha")
                        Catch ex As Exception
                            datFec = Today
                        End Try
                        Try
                            decFacGloF = davSum(0)("aTotal")
                        Catch ex As Exception
                            decFacGloF = 0
                        End Try
                    End If
                    cnnBDRFC.Close()
                    cnnBDRFC.Dispose()
                End If
                ' Puts back the connection string that was saved at the year switch, so later code
                ' uses the usual catalog again.
                If modAno <> strAno Then
                    modstrcnnBDRFC = strcnnBDRFCt
                End If
                ' With mCfdiRelVal set, the found total is cleared, so an existing invoice does
                ' not block the run.
                If mCfdiRelVal Then
                    decFacGloF = 0
                End If
                ' Without mbol5000 no duplicate check is done: mStaFacGlo stays False and the
                ' calculation still runs.
                If mbol5000 Then
                    If decFacGloF > 0 Then
                        If mMet = 0 Then
                            Beep()
                        End If
                        If Mid(mVecRfc, 49, 1) = "1" Then
                            strMens = "La factura global del día " & modFecha.Value.ToShortDateString() & ", Localización " & mLoc & "," & vbCr & "ya fué facturada el día " & datFec.Date.ToShortDateString() & "  folio " & intFac.ToString() & "  importe " & Format(decFacGloF, "#,##0.00").ToString
                        Else
                            strMens = "La factura global del día " & modFecha.Value.ToShortDateString() & ", ya fué facturada" & vbCr & "el día " & datFec.Date.ToShortDateString() & "  folio " & intFac.ToString() & "  importe " & Format(decFacGloF, "#,##0.00").ToString
                        End If
                        ' Mode 0 reports and returns with the form open; mode 2 shows the message
                        ' on one line and closes the form; mode 1 goes on with mStaFacGlo False,
                        ' so the existing invoice can still be printed.
                        Select Case mMet
                            Case 0
                                Logger.Show(strMens, "No autorizado...", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                mStaFacGlo = False
                                IniciarToolStripButton.Enabled = True
                                Exit Sub
                            Case 2
                                Logger.Show(strMens.Replace(vbCr, " "), "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                mStaFacGlo = False
                                Me.Close()
                                IniciarToolStripButton.Enabled = True
                                Exit Sub
                            Case 1
                                'Ya existe es factura, no genera nada
                                'Pero permite imprimir factura ya generada
                        End Select
                    Else
                        mStaFacGlo = True
                    End If
                End If

                ' 10042023 GENERACION DE NOTAS DE CREDITO
                ' VALIDACION PARA LA GENERACION DE NOTAS DE CREDITO
            Case mBol
                ' Mirrors the invoice check but filters only on aTipo "N", with no location or
                ' Cedis filter. An existing note closes the form whatever mMet is.
                cnnBDRFC.ConnectionString = modstrcnnBDRFC
                cnnBDRFC.Open()

                strSum = "SELECT aFactura, aFecha, aTotal FROM vwRfcFacturas " & "WHERE aFecTkt " & strSqlFecha & " " & "AND aSfg = " & PreparaStr("1") & " " & "AND aTipo = " & PreparaStr("N")

                ' 10042023 GENERACION DE NOTAS DE CREDITO
                ' IMPLEMENTACION DE VARIABLE STRING PARA CONSULTAR UNICAMENTE CUANDO LA FACTURA ES TIPO NOTA DE CREDITO

                dapSum.SelectCommand = New SqlCommand(strSum, cnnBDRFC)
                dasSum = New DataSet()
                dapSum.Fill(dasSum, "tabSum")

                datSum = dasSum.Tables("tabSum")
                If dasSum IsNot Nothing Then
                    davSum = New DataView
                    davSum = dasSum.Tables("tabSum").DefaultView
                    Try
                        intFac = davSum(0)("aFactura")
                    Catch ex As Exception
                        intFac = 0
                    End Try
                    Try
                        datFec = davSum(0)("aFecha")
                    Catch ex As Exception
                        datFec = Today
                    End Try
                    Try
                        decFacGloF = davSum(0)("aTotal")
                    Catch ex As Exception
                        decFacGloF = 0
                    End Try
                End If
                cnnBDRFC.Close()
                cnnBDRFC.Dispose()
                ' bolAnoDif holds the same result as modAno <> strAno in the other branch, because
                ' modAno has not changed since it was set.
                If bolAnoDif Then
                    modstrcnnBDRFC = strcnnBDRFCt
                End If
                If mbol5000 Then
                    If decFacGloF > 0 Then
                        If mMet = 0 Then
                            Beep()
                        End If
                        ' 10042023 GENERACION DE NOTAS DE CREDITO
                        Logger.Show("La nota de crédito global del día " & modFecha.Value.ToShortDateString() & ", ya fué facturada" & vbCr & "el día " & datFec.Date.ToShortDateString() & "  folio " & intFac.ToString() & "  importe " & Format(decFacGloF, "#,##0.00").ToString & "", "No autorizado...", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        mStaFacGlo = False
                        Me.Close()
                        IniciarToolStripButton.Enabled = True
                        Exit Sub
                    Else
                        mStaFacGlo = True
                    End If
                End If
        End Select
        ' Gives each day a slot of 31 per month. For example, month 3, day 5 gives 31*2+5 = 67.
        intVec = (31 * (CInt(dtpFecha.Value.Month.ToString()) - 1)) + CInt(dtpFecha.Value.Day.ToString())
        Inicializar_variables()
        ' Traer_venta2 runs on this thread, so the button is re-enabled only after the
        ' whole calculation is done.
        Traer_venta2()
        IniciarToolStripButton.Enabled = True
    End Sub
    ''' <summary>
    ''' Calculates the day's sales from the restored database. On success or on failure it cleans up
    ''' the extracted files, and it closes the form when the run succeeded or when mMet is not 0.
    ''' </summary>
    Private Sub Traer_venta2()
        Dim mMetAnt As Integer
        Dim strMens As String
        Dim mBolCerrar As Boolean = False

        Cursor.Current = Cursors.WaitCursor

        ' The archive folder sits on the drive of the current directory, its first two characters.
        ' Any other value of mCarp leaves both paths as they were before.
        Select Case mCarp
            Case "0"
                modPathVenta = Mid(CurDir, 1, 2) & "\SierraBDBak\Pdv"
                modPathVenta2 = "/SierraBDBak/Pdv"
            Case "1"
                modPathVenta = Mid(CurDir, 1, 2) & "\JalsaRo\BDBak"
                modPathVenta2 = "/JalsaRo/BDBak"
        End Select

        ' The year, two-digit month and two-digit day name both the zip file "BK<stamp>.zip" and
        ' the catalog "BDPdv<stamp>".
        strFechaBk = dtpFecha.Value.Year() & Format(dtpFecha.Value.Month, "00") & Format(dtpFecha.Value.Day, "00")
        ' modAno takes the selected year while the backup paths are built, and the saved value is
        ' restored after cleanup.
        Dim strAnoAnt As String = modAno
        modAno = dtpFecha.Value.Year
        strBKaaaammdd = "BK" & strFechaBk & ".zip"
        strBKmmddaaaa = strBKaaaammdd
        strFechag = Format(dtpFecha.Value.Date, "yyyyMMdd")

        strSvrSql = mInstLoc
        ' By default the restored copy BDPdv<stamp> on mInstLoc is read. Same-day mode reads the
        ' live BDPdv on mInstPdv instead.
        modstrcnnBDPdv2 = "Data Source=" & strSvrSql & ";User ID=sa;Password=" & modPswSql & ";Initial Catalog=BDPdv" & strFechaBk & ";POOLING=FALSE"
        If mBolGlobalSameDay = True Then
            strSvrSql = mInstPdv
            modstrcnnBDPdv2 = "Data Source=" & strSvrSql & ";User ID=sa;Password=" & modPswSql & ";Initial Catalog=BDPdv;POOLING=FALSE"
        End If

        ' mMet is switched to 2 only around this message and then restored, so the rest of the run
        ' keeps the caller's mode.
        mMetAnt = mMet
        mMet = 2
        Dim sPayments As String = String.Empty
        If mBolGlobalByPayments = True Then
            sPayments = ", Pagos: " & mMetIncludedPayments
        End If
        strMens = "Calculando venta fecha: " & dtpFecha.Value.ToString("yyyy-MM-dd") & sPayments
        Logger.Show(strMens, "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Information)
        mMet = mMetAnt

        Instalar_VentaPdv()
        ' Totals are zeroed first, so a failed run leaves zeros rather than the previous day's
        ' figures.
        mNeto = 0
        mIva = 0
        mTotal = 0

        If Not mbolErrTransf Then
            Calcular_ventaPdv()

            ' Copies the PLU amounts for slots 36 to 55. Slot 54 is split into a net part and tax
            ' at decIvaPor, with the tax going to slot 55. For example, 116 at 0.16 gives 100 in
            ' slot 54 and 16 in slot 55.
            For intI = 36 To 55
                If PluI(intI) <> 0 Then
                    modImpIntVta(intI) = PluI(intI)
                    If intI = 54 Then '90 o 98
                        modImpIntVta(intI) = PluI(intI) / (1 + decIvaPor)

                        decIvaAnt = PluI(intI) - (PluI(intI) / (1 + decIvaPor))

                        modImpIntVta(intI + 1) = decIvaAnt
                    Else
                        decIvaAnt = 0
                    End If
                Else
                    ' Slot 55 is not cleared when its own PLU is 0, so it keeps the tax just
                    ' written from slot 54. A non-zero PLU 55, handled after 54, replaces that
                    ' tax.
                    If intI <> 55 Then
                        modImpIntVta(intI) = 0
                    End If
                End If
            Next intI

            cnnBDCtaP.ConnectionString = modstrcnnBDPdv2
            cnnBDCtaP.Open()
            ' Adds up the payments whose PLU starts with "94". With no rows the scalar is DBNull;
            ' converting it throws inside the Try, so the adjustment becomes 0.
            strSum = "SELECT SUM(aImp) FROM vwPag WHERE SUBSTRING(aPlu, 1, 2) = " & PreparaStr("94")

            cmdSum = New SqlCommand(strSum, cnnBDCtaP)
            Try
                decAju = cmdSum.ExecuteScalar
            Catch ex As Exception
                decAju = 0
            End Try

            cnnBDCtaP.Close()
            cnnBDCtaP.Dispose()
            mAju = decAju
            ' With position 31 of mVecRfc set, the adjustment is subtracted from the total. The
            ' net is then the total minus IVA and IEPS when modIva is "1", and the total
            ' otherwise. Without the flag, the net comes from slot 9.
            If Mid(mVecRfc, 31, 1) = "1" Then
                decTotal = decTotal - decAju
                If modIva = "1" Then
                    decIva = decTotIva
                    decIeps = decTotIeps
                Else
                    decIva = decIvax
                End If
                mTotal = decTotal
                mIva = decIva
                mdecIeps = decIeps
                If modIva = "1" Then
                    mNeto = mTotal - decIva - decIeps
                Else
                    mNeto = mTotal
                End If
            Else
                mNeto = modImpIntVta(9)
                mIva = decIva
                mTotal = decTotal
            End If

            ' A successful calculation always closes the form after cleanup.
            mBolCerrar = True


        Else
            mStaFacGlo = False

            ' On failure mStaFacGlo is cleared. The form closes only when mMet is not 0, so an
            ' interactive user can choose another date.
            If mbolErrTransf Then
                strMensaje = "Error al consultar venta..."
                Logger.Show("El servidor no está disponible, o" & vbCr & "no hay conexión por internet, o" & vbCr & "la venta no existe.", "Error al consultar venta...", MessageBoxButtons.OK, MessageBoxIcon.Error)
                mMsgErr = "Servidor no disponible, o no hay conexión."
            Else
                strMensaje = "La información solicitada, no existe..."
                Logger.Show(strMensaje, "Facturación Rfc", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
            If mMet <> 0 Then
                mBolCerrar = True
            End If

        End If

        ' Runs on both paths, dropping the attached day database and removing the zip and the
        ' extracted folders.
        Borrar_archivosPdv()
        modAno = strAnoAnt
        Cursor.Current = Cursors.Default
        If mBolCerrar Then
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' Brings the selected day's sales database online and reports failure through mbolErrTransf.
    ''' Same-day mode skips the transfer and only sets the connection.
    ''' </summary>
    Private Sub Instalar_VentaPdv()
        ' Si el proceso utiliza la base pdv actualmente en servidor produccion, no transferir la base.
        If mBolGlobalSameDay Then
            Asignar_conexion()
            mbolErrTransf = False
            Exit Sub
        End If

        strFechaBk = dtpFecha.Value.Year() & Format(dtpFecha.Value.Month, "00") & Format(dtpFecha.Value.Day, "00")
        strBKaaaammdd = "BK" & strFechaBk & ".zip"

        strFechag = Format(dtpFecha.Value.Date, "yyyyMMdd")

        ' Borrar los archivos instalados antes
        Borrar_archivosPdv()

        Try
            ' A zip left by an earlier run is removed; any error, such as a missing file, is
            ' ignored.
            Kill(mstrPathRfc & "\" & strBKaaaammdd)
        Catch ex As Exception
        End Try

        ' Locations other than "000" fetch the backup through Traer_archivos and keep a copy in
        ' the year folder of the archive. Location "000" copies from the archive instead.
        If mNumLoc <> "000" Then
            ' Traer de Ftp los archivos de bd.
            Traer_archivos()
            If Not mbolErrTransf Then
                ' Mover la venta del servidor a la carpeta del RFC
                Try
                    Directory.CreateDirectory(modPathVenta & "\" & modAno)

                    strFue = mPathRfc & "\" & strBKaaaammdd
                    strDes = modPathVenta & "\" & modAno & "\" & strBKaaaammdd
                    FileCopy(strFue, strDes)
                Catch ex As Exception
                    mbolErrTransf = True
                End Try
            End If
        Else
            Select Case mSvrRed
                Case ""
                    ' Si es el servidor, deberá traer la BD de la matriz
                    Try
                        Directory.CreateDirectory(mPathRfc)

                        strFue = modPathVenta & "\" & modAno & "\" & strBKaaaammdd
                        strDes = mPathRfc & "\" & strBKaaaammdd
                        FileCopy(strFue, strDes)
                        mbolErrTransf = False
                    Catch ex As Exception
                        mbolErrTransf = True
                    End Try
                Case Else
                    Try
                        Directory.CreateDirectory(mPathRfc)

                        ' modPathVenta starts with a drive such as "D:\", so Mid from 4 drops it.
                        ' "D:\SierraBDBak\Pdv" gives \\<server>\c\SierraBDBak\Pdv\<year>\<zip>.
                        strFue = "\\" & mSvrRed & "\c\" & Mid(modPathVenta, 4) & "\" & modAno & "\" & strBKaaaammdd
                        strDes = mPathRfc & "\" & strBKaaaammdd
                        FileCopy(strFue, strDes)
                        mbolErrTransf = False
                    Catch ex As Exception
                        mbolErrTransf = True
                    End Try
            End Select
        End If
        If Not mbolErrTransf Then
            ' Descomprimir la BD
            Descompacta_BkPdv()
            ' Success is judged by the extracted data file, since extraction errors are swallowed
            ' in Descompacta_BkPdv.
            If Dir(mPathRfc & "\BdPdv\BDPdv" & strFechaBk & "_Data.MDF", FileAttribute.Normal) = "" Then
                If mMet = 0 Then Beep()
                mbolErrTransf = True
            Else
                mbolErrTransf = False
            End If
            strPathPdv = mPathRfc & "\BdPdv"
            strBDPdv = "BDPdv" & strFechaBk
            ' Builds the attach command from the data and log file paths under BdPdv; Adjuntar_BD
            ' runs it.
            strConecBD = "EXEC sp_attach_db " & "'" & strBDPdv & "', " & "'" & strPathPdv & "\" & strBDPdv & "_Data.mdf', " & "'" & strPathPdv & "\" & strBDPdv & "_Log.ldf'"
            Adjuntar_BD()


        End If
    End Sub
    ''' <summary>
    ''' Removes what an earlier run left behind, and each step tolerates a missing item. It works
    ''' relative to mstrPathRfc through ChDir.
    ''' </summary>
    Private Sub Borrar_archivosPdv()
        ChDir(mstrPathRfc)
        strBKaaaammdd = "BK" & strFechaBk & ".zip"
        ' The database is dropped before its folder is deleted, because the server holds the files
        ' of an attached database open.
        strConecBD = "DROP DATABASE BDPdv" & strFechaBk
        Drop_BD()
        Try
            Kill(strBKaaaammdd)
        Catch ex As Exception
        End Try
        ' Borrar archivos de BD
        Try
            Directory.Delete(mstrPathRfc & "\BdPdv", True)
        Catch ex As Exception
        End Try

        ' Borrar archivos recuperados de la BD
        Try
            Directory.Delete(mstrPathRfc & "\Reps", True)
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Extracts every entry of the day's zip into mPathRfc. Errors are ignored here, and the caller
    ''' checks for the data file instead.
    ''' </summary>
    Private Sub Descompacta_BkPdv()
        ChDir(mPathRfc)

        ' Archivo Zip
        Try
            strZip = mPathRfc & "\" & strBKaaaammdd
            ZipForge1.FileName = strZip
            ZipForge1.OpenArchive(IO.FileMode.Open)
            ZipForge1.BaseDir = mPathRfc
            ZipForge1.ExtractFiles("*.*")
        Catch ex As Exception
        Finally
            ' The archive is closed even when opening or extraction fails, so a later run can
            ' reuse the component.
            ZipForge1.CloseArchive()
        End Try
    End Sub
    ''' <summary>
    ''' Runs the command in strConecBD on the strCnnBDm connection. A failure is shown to the user
    ''' and sets mbolErrTransf, which Traer_venta2 treats as a failed transfer.
    ''' </summary>
    Private Sub Adjuntar_BD()
        cnnBD.ConnectionString = strCnnBDm
        Try
            cnnBD.Open()
            cmdDatos.Connection = cnnBD
            cmdDatos.CommandText = strConecBD
            cmdDatos.ExecuteNonQuery()
        Catch ex As Exception
            Logger.Show("Error al adjuntar la Base de Datos: " & vbCr & ex.Message.ToString(), strSistema, MessageBoxButtons.OK, MessageBoxIcon.Error)
            mbolErrTransf = True
        Finally
            cmdDatos.Dispose()
        End Try
        cnnBD.Close()
        cnnBD.Dispose()
    End Sub

End Class
