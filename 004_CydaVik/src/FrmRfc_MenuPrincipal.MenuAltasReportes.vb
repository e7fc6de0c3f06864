' Provides the main menu form's start-up helpers and its menu handlers for catalog entry, reports
' and maintenance. Three readers open the point-of-sale connection, fetch the PdvPrm row keyed
' "0001" and copy columns by ordinal position into module-level server names, license slices and
' the branch code. Five probes each set one character of mVecCnx and a matching counter to record
' which databases answer. Verifica_Usr and Actualiza_Usr share a one-line User.dat record, so the
' layout one writes must match the slicing the other reads. The menu handlers show one modal form
' at a time under a wait cursor and dispose it on return; some set module flags first or refresh
' labels and settings afterwards.
Partial Public Class FrmRfc_MenuPrincipal
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' One connection per database. Each probe or reader sets the ConnectionString itself just
    ''' before opening, so none depends on a value left behind by another call.
    ''' </summary>
    Private cnnBDOpe As SqlClient.SqlConnection
    Private cnnBDCxc As SqlClient.SqlConnection
    Private cnnBDPdv As SqlClient.SqlConnection
    Private cnnBDCnt As SqlClient.SqlConnection
    Private cnnBDSku As SqlClient.SqlConnection
    ''' <summary>
    ''' Shared by Leer_InstanciaPdv, Leer_InstanciaCnt and Leer_Suc. Each of them overwrites the
    ''' query text and command before use and disposes them in Finally, so these methods must not
    ''' overlap.
    ''' </summary>
    Private dapPdv As SqlClient.SqlDataAdapter
    Private cmdPdv As SqlClient.SqlCommand
    Private darPdv As SqlClient.SqlDataReader
    Private strPdv As String

    'PARA LEER EL PATH INICIAL DEL SISTEMA.

    Private objStreamWriter As System.IO.StreamWriter

    ''' <summary>
    ''' Set True by Leer_Suc only when the PdvPrm row is actually read. It stays False on a missing
    ''' row or on a connection or query error.
    ''' </summary>
    Private bolExiste As Boolean

    Private strSvrOpe As String
    Private strSvrCxc As String

    ''' <summary>
    ''' 1 when Verifica_Usr read User.dat and the date stored there equals today; 0 in every other
    ''' case.
    ''' </summary>
    Private intUsr As Integer
    Private strLinea2 As String
    Private datFecUsr As Date

    ''' <summary>
    ''' Six-character license slice taken by Leer_InstanciaPdv; empty when that slot is blank or
    ''' absent.
    ''' </summary>
    Private strLicRfc As String

    ''' <summary>
    ''' Loads server names and license slices from the PdvPrm row. Each column read has its own Try,
    ''' so a NULL or non-text column blanks only that one value and the remaining reads still run. A
    ''' failure opening the connection or running the query is logged, and the module variables keep
    ''' their earlier values.
    ''' </summary>
    Private Sub Leer_InstanciaPdv()

        Try
            ' Connect Timeout=5 limits an unreachable server to a five-second wait.
            cnnBDPdv.ConnectionString = modstrcnnBDPdv & ";Connect Timeout=" & "5"
            cnnBDPdv.Open()

            strPdv = "SELECT * FROM PdvPrm " & _
                    "WHERE PdvPrm_Cve = " & _
                    PreparaStr("0001")
            cmdPdv = New SqlClient.SqlCommand(strPdv, cnnBDPdv)

            dapPdv.SelectCommand = New SqlClient.SqlCommand(strPdv, cnnBDPdv)

            ' Only the first row is read. When no row matches the key, every module value keeps
            ' what it held before.
            darPdv = cmdPdv.ExecuteReader()
            If darPdv.HasRows Then
                If darPdv.Read() Then

                    Try
                        mSvrRfc = darPdv.GetString(42).Trim()
                    Catch ex As Exception
                        mSvrRfc = ""
                    End Try

                    Try
                        mSvrOpe = darPdv.GetString(49).Trim()
                    Catch ex As Exception
                        mSvrOpe = ""
                    End Try

                    Try
                        mSvrCxc = darPdv.GetString(69).Trim()
                    Catch ex As Exception
                        mSvrCxc = ""
                    End Try

                    Try
                        mSvrCnt = darPdv.GetString(92).Trim()
                    Catch ex As Exception
                        mSvrCnt = ""
                    End Try

                    ' A failed read substitutes 90 spaces, so every six-character slice taken
                    ' below trims to an empty string instead of failing.
                    Try
                        mVecLic = darPdv.GetString(75)
                    Catch ex As Exception
                        mVecLic = StrDup(90, " ")
                    End Try

                    'Siempre verificar una licencia con su secuencia
                    For intI = 1 To 11
                        ' Each license occupies a fixed six-character slot starting at
                        ' 6*(intI-1)+1. Only cases 3, 4, 6 and 11 assign anything: slot 3 starts
                        ' at 13, slot 4 at 19, slot 6 at 31 and slot 11 at 61. Cases 1, 2, 5, 7
                        ' and 10 are empty branches, and 8 and 9 match no Case, because a VB Case
                        ' never falls through into the next one.
                        Select Case intI
                            Case 1
                            Case 2
                            Case 3
                                Try
                                    ' Mid returns a shorter or empty string when the slot runs
                                    ' past the end of mVecLic. A short license string therefore
                                    ' yields empty slices for the later slots rather than an
                                    ' error.
                                    strLicRfc = Mid(mVecLic, 6 * (intI - 1) + 1, 6).Trim
                                Catch ex As Exception
                                    strLicRfc = ""
                                End Try
                            Case 4
                                Try
                                    strLicOpe = Mid(mVecLic, 6 * (intI - 1) + 1, 6).Trim
                                Catch ex As Exception
                                    strLicOpe = ""
                                End Try
                            Case 5
                            Case 6
                                Try
                                    strLicCxc = Mid(mVecLic, 6 * (intI - 1) + 1, 6).Trim
                                Catch ex As Exception
                                    strLicCxc = ""
                                End Try
                            Case 7
                            Case 10
                            Case 11
                                Try
                                    strLicCnt = Mid(mVecLic, 6 * (intI - 1) + 1, 6).Trim
                                Catch ex As Exception
                                    strLicCnt = ""
                                End Try
                        End Select
                    Next
                End If
            End If

            ' Exit Sub inside Try still runs the Finally block. The command, adapter and
            ' connection are released on success as well as after a logged error.
            Exit Sub

        Catch ex As Exception
            Grabar_Bitacoras("Error en Leer_InstanciaCxc - " & ex.Message, 0)
        Finally
            If cmdPdv IsNot Nothing Then cmdPdv.Dispose()
            dapPdv.Dispose()
            ' Because the connection is closed and disposed here, the next reader or probe must
            ' set the ConnectionString and open it again, which each of them does.
            cnnBDPdv.Close()
            cnnBDPdv.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Narrower form of Leer_InstanciaPdv that refreshes only mSvrCnt, mVecLic and strLicCnt. It
    ''' reads the same PdvPrm row with the same column positions and the same fallbacks.
    ''' </summary>
    Private Sub Leer_InstanciaCnt()
        Try
            cnnBDPdv.ConnectionString = modstrcnnBDPdv & ";Connect Timeout=5"
            cnnBDPdv.Open()

            strPdv = "SELECT * FROM PdvPrm " & _
                    "WHERE PdvPrm_Cve = " & _
                    PreparaStr("0001")
            cmdPdv = New SqlClient.SqlCommand(strPdv, cnnBDPdv)

            dapPdv.SelectCommand = New SqlClient.SqlCommand(strPdv, cnnBDPdv)

            darPdv = cmdPdv.ExecuteReader()
            If darPdv.HasRows Then
                If darPdv.Read() Then
                    Try
                        mSvrCnt = darPdv.GetString(92).Trim()
                    Catch ex As Exception
                        mSvrCnt = ""
                    End Try

                    Try
                        mVecLic = darPdv.GetString(75)
                    Catch ex As Exception
                        mVecLic = StrDup(90, " ")
                    End Try

                    'Siempre verificar una licencia con su secuencia
                    For intI = 1 To 11
                        ' Only intI = 11 assigns, taking six characters from position 61 into
                        ' strLicCnt. Every other value hits an empty Case or matches none.
                        Select Case intI
                            Case 1
                            Case 2
                            Case 3
                            Case 4
                            Case 5
                            Case 6
                            Case 7
                            Case 10
                            Case 11
                                Try
                                    strLicCnt = Mid(mVecLic, 6 * (intI - 1) + 1, 6).Trim
                                Catch ex As Exception
                                    strLicCnt = ""
                                End Try
                        End Select
                    Next
                End If
            End If

            Exit Sub

        Catch ex As Exception
            Grabar_Bitacoras("Error en Leer_InstanciaCnt - " & ex.Message, 0)
        Finally
            cmdPdv.Dispose()
            dapPdv.Dispose()
            cnnBDPdv.Close()
            cnnBDPdv.Dispose()
        End Try

    End Sub


    ''' <summary>
    ''' Probes cnnBDOpe. The flag and counter are cleared before the attempt, so a failed probe
    ''' leaves "0" in position 2 of mVecCnx and mCnxOpe at 0. The Catch is empty, so those two
    ''' values are the only record of the failure.
    ''' </summary>
    Private Sub PruebaConexion_BDOpe()
        Mid(mVecCnx, 2, 1) = "0"
        mCnxOpe = 0
        Try
            cnnBDOpe.ConnectionString = modstrcnnBDOpe & ";Connect Timeout=" & "5"
            cnnBDOpe.Open()
            Mid(mVecCnx, 2, 1) = "1"
            mCnxOpe = 1

            Exit Sub
        Catch excepcionSql As Exception
        Finally
            cnnBDOpe.Close()
            cnnBDOpe.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Same probe for cnnBDCxc, recording the result in position 3 of mVecCnx and in mCnxCxc.
    ''' </summary>
    Private Sub PruebaConexion_BDCxc()
        Mid(mVecCnx, 3, 1) = "0"
        mCnxCxc = 0
        Try
            cnnBDCxc.ConnectionString = modstrcnnBDCxc & ";Connect Timeout=" & "5"
            cnnBDCxc.Open()
            Mid(mVecCnx, 3, 1) = "1"
            mCnxCxc = 1

            Exit Sub
        Catch excepcionSql As Exception
        Finally
            cnnBDCxc.Close()
            cnnBDCxc.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Same probe for cnnBDCnt, recording the result in position 4 of mVecCnx and in mCnxCnt.
    ''' </summary>
    Private Sub PruebaConexion_BDCnt()
        Mid(mVecCnx, 4, 1) = "0"
        mCnxCnt = 0
        Try
            cnnBDCnt.ConnectionString = modstrcnnBDCnt & ";Connect Timeout=" & "5"
            cnnBDCnt.Open()
            Mid(mVecCnx, 4, 1) = "1"
            mCnxCnt = 1

            Exit Sub
        Catch excepcionSql As Exception
        Finally
            cnnBDCnt.Close()
            cnnBDCnt.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Same probe for cnnBDSku, recording the result in position 6 and in mCnxSku. Position 5 of
    ''' mVecCnx is not written by any of these five probes.
    ''' </summary>
    Private Sub PruebaConexion_BDSku()
        Mid(mVecCnx, 6, 1) = "0"
        mCnxSku = 0
        Try
            cnnBDSku.ConnectionString = modstrcnnBDSKU & ";Connect Timeout=" & "5"
            cnnBDSku.Open()
            Mid(mVecCnx, 6, 1) = "1"
            mCnxSku = 1

            Exit Sub
        Catch excepcionSql As Exception
        Finally
            cnnBDSku.Close()
            cnnBDSku.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Same probe for cnnBDPdv, using position 1 and mCnxPdv. Example: if only the Pdv and Sku
    ''' servers answer, then after all five probes positions 1 to 4 read "1000" and position 6 reads
    ''' "1".
    ''' </summary>
    Private Sub PruebaConexion_BDPdv()
        Mid(mVecCnx, 1, 1) = "0"
        mCnxPdv = 0
        Try
            cnnBDPdv.ConnectionString = modstrcnnBDPdv & ";Connect Timeout=" & "5"
            cnnBDPdv.Open()
            Mid(mVecCnx, 1, 1) = "1"
            mCnxPdv = 1

            Exit Sub
        Catch excepcionSql As Exception
        Finally
            cnnBDPdv.Close()
            cnnBDPdv.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Reads the branch code from column 34 of the PdvPrm row into mSuc, with mSuc preset to "000"
    ''' and bolExiste preset to False. A NULL column gives "000" with bolExiste True. A missing row
    ''' or a connection failure gives "000" with bolExiste False.
    ''' </summary>
    Private Sub Leer_Suc()

        Try

            bolExiste = False
            mSuc = "000"
            cnnBDPdv.ConnectionString = modstrcnnBDPdv & ";Connect Timeout=" & "5"
            cnnBDPdv.Open()

            strPdv = "SELECT * FROM PdvPrm " & _
                    "WHERE PdvPrm_Cve = " & _
                    PreparaStr("0001")
            cmdPdv = New SqlClient.SqlCommand(strPdv, cnnBDPdv)

            dapPdv.SelectCommand = New SqlClient.SqlCommand(strPdv, cnnBDPdv)

            darPdv = cmdPdv.ExecuteReader()
            If darPdv.HasRows Then
                If darPdv.Read() Then
                    Try
                        mSuc = darPdv.GetString(34)
                    Catch ex As Exception
                        mSuc = "000"
                    End Try
                    bolExiste = True
                End If
            End If

            Exit Sub

        Catch ex As Exception
            Grabar_Bitacoras("Error en Leer_Suc - " & ex.Message, 0)
        Finally
            cmdPdv.Dispose()
            dapPdv.Dispose()
            cnnBDPdv.Close()
            cnnBDPdv.Dispose()
        End Try

    End Sub

    Private Sub PictureBox2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Lists each database name beside its server or instance value in one message box. Pairs
        ' are separated by two carriage returns.
        MessageBox.Show("BDPdv  -  " & mInstPdv & Chr(13) & Chr(13) & _
                        strSvrOpe & "  -  " & mSvrOpe & Chr(13) & Chr(13) & _
                        strSvrCxc & "  -  " & mSvrCxc & Chr(13) & Chr(13) & _
                        strSvrCnt & "  -  " & mSvrCnt & Chr(13) & Chr(13) & _
                        modstrBDRFC & "  -  " & modSvrSql & Chr(13) & Chr(13) & _
                        "SKU  -  " & mInsSku & Chr(13) & Chr(13) & _
                        "BDPdv_Ventas  -  " & mUseBdPdvVentas, "Conexiones. BD e Instancia")
    End Sub

    Private Sub PicCfd_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles PicCfd.DoubleClick

    End Sub

    Private Sub MenuItem8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub MenuItem9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub PicCfd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PicCfd.Click

    End Sub

    Private Sub MenuItem10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Decides whether the user stored in User.dat is valid for today. The first line is sliced by
    ''' position: characters 1-4 are the user key, 5-14 are a date, and the name runs from 15
    ''' onward. Key and name are both copied into the session variables. intUsr becomes 1 once the
    ''' line has been read, then drops back to 0 unless the stored date equals today.
    ''' </summary>
    Private Sub Verifica_Usr()

        intUsr = 0
        Try

            ' The file sits on the drive of the current directory. A current directory of
            ' C:\Anything gives C:\SierraDocs\User.dat.
            strLinea = Mid(CurDir, 1, 2) & "\SierraDocs\User.dat"
            objStreamReader = New System.IO.StreamReader(strLinea)
            strLinea2 = objStreamReader.ReadLine()
            objStreamReader.Close()
            Try
                modClaveUsuarioAcceso = Mid(strLinea2, 1, 4)
            Catch ex As Exception
                modClaveUsuarioAcceso = ""
            End Try
            modClaveUsuario = modClaveUsuarioAcceso


            Try
                ' Assigning the ten-character slice to a Date uses VB string conversion under the
                ' current culture. Text that does not parse falls back to yesterday, which makes
                ' the final check set intUsr to 0.
                datFecUsr = Mid(strLinea2, 5, 10)
            Catch ex As Exception
                datFecUsr = Today.AddDays(-1)
            End Try
            Try
                modNombreUsuarioAcceso = Mid(strLinea2, 15)
            Catch ex As Exception
                modNombreUsuarioAcceso = ""
            End Try
            modNombreUsuario = modNombreUsuarioAcceso

            intUsr = 1
        Catch ex2 As Exception
            objStreamReader.Close()
        End Try

        ' Sits after the Try, so it runs even when the record was read in full. For example, a
        ' record written on any earlier day still gives intUsr 0.
        If datFecUsr <> Now.Date Then
            intUsr = 0
        End If
    End Sub

    ''' <summary>
    ''' Overwrites User.dat (append False) with one line in the layout Verifica_Usr slices: key,
    ''' today's short date, name. The round trip only lines up when the key is four characters and
    ''' the short date is ten, as with a dd/MM/yyyy pattern. Any other length shifts the date and
    ''' name slices. Errors are swallowed after the writer is closed.
    ''' </summary>
    Private Sub Actualiza_Usr()
        Try

            objStreamWriter = My.Computer.FileSystem.OpenTextFileWriter(Mid(CurDir, 1, 2) & "\SierraDocs\User.dat", False)
            strLinea = modClaveUsuario & Now.ToShortDateString & modNombreUsuarioAcceso
            objStreamWriter.WriteLine(strLinea)
            objStreamWriter.Close()
        Catch ex2 As Exception
            If objStreamWriter IsNot Nothing Then objStreamWriter.Close()
        End Try
    End Sub

    Private Sub AltClientesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AltClientesToolStripMenuItem.Click
        ' Standard menu pattern: set the wait cursor, show the form modally, dispose it on return,
        ' then restore the default cursor. Each click builds a fresh form.
        Cursor.Current = Cursors.WaitCursor

        Dim frmRfcClientes As New FrmRfc_AltaClientes

        frmRfcClientes.ShowDialog()
        frmRfcClientes.Dispose()
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub AltCiudadesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AltCiudadesToolStripMenuItem.Click
        Cursor.Current = Cursors.WaitCursor

        Dim frmRfcCiudades As New FrmRfc_AltaCiudades

        frmRfcCiudades.ShowDialog()
        frmRfcCiudades.Dispose()
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub AltConceptosToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AltConceptosToolStripMenuItem.Click
        Cursor.Current = Cursors.WaitCursor

        Dim frmRfcConceptos As New FrmRfc_AltaConceptos

        frmRfcConceptos.ShowDialog()
        frmRfcConceptos.Dispose()
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub AltIvasToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AltIvasToolStripMenuItem.Click
        Cursor.Current = Cursors.WaitCursor

        Dim frmRfcIvas As New FrmRfc_AltaIvas

        frmRfcIvas.ShowDialog()
        frmRfcIvas.Dispose()
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub AltFacturarToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AltFacturarToolStripMenuItem.Click
        Cursor.Current = Cursors.WaitCursor

        ' Invoicing runs through Proceso_facturar instead of opening a dialog here, under the same
        ' wait cursor.
        Proceso_facturar()

        Cursor.Current = Cursors.Default

    End Sub


    Private Sub RepClientesToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RepClientesToolStripMenuItem1.Click
        Cursor.Current = Cursors.WaitCursor

        Dim frmRfcCatalogoCli As New frmRfc_CatalogoClientes

        frmRfcCatalogoCli.ShowDialog()
        frmRfcCatalogoCli.Dispose()
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub RepCiudadesToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RepCiudadesToolStripMenuItem1.Click
        Cursor.Current = Cursors.WaitCursor

        Dim frmRfcCatalogoCiu As New frmRfc_CatalogoCiudades

        frmRfcCatalogoCiu.ShowDialog()
        frmRfcCatalogoCiu.Dispose()
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub RepConceptosToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RepConceptosToolStripMenuItem1.Click
        Cursor.Current = Cursors.WaitCursor

        Dim frmRfcCatalogoCon As New frmRfc_CatalogoConceptos

        frmRfcCatalogoCon.ShowDialog()
        frmRfcCatalogoCon.Dispose()
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub RepIvasToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RepIvasToolStripMenuItem1.Click
        Cursor.Current = Cursors.WaitCursor

        Dim frmRfcCatalogoIva As New frmRfc_CatalogoIvas

        frmRfcCatalogoIva.ShowDialog()
        frmRfcCatalogoIva.Dispose()
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub RepReimprimirToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RepReimprimirToolStripMenuItem.Click
        Cursor.Current = Cursors.WaitCursor

        ' mSta is reset to "0" before the reprint dialog opens.
        mSta = "0"
        Dim frmRfcFacturasReimprime As New frmRfc_FacturasReimprime

        frmRfcFacturasReimprime.ShowDialog()
        frmRfcFacturasReimprime.Dispose()
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub RepDetalleToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RepDetalleToolStripMenuItem.Click
        Cursor.Current = Cursors.WaitCursor

        ' modTipoSistema "1" selects the alternative detail form. Only the other branch resets
        ' mRecEle to 0 first.
        If modTipoSistema = "1" Then

            Dim frmRfcFacturasDetalleHon As New frmRfc_FacturasDetalleHon

            frmRfcFacturasDetalleHon.ShowDialog()
            frmRfcFacturasDetalleHon.Dispose()
        Else
            mRecEle = 0
            Dim frmRfcFacturasDetalle As New frmRfc_FacturasDetalle

            frmRfcFacturasDetalle.ShowDialog()
            frmRfcFacturasDetalle.Dispose()
        End If

        Cursor.Current = Cursors.Default
    End Sub

    Private Sub RepResumenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RepResumenToolStripMenuItem.Click
        Cursor.Current = Cursors.WaitCursor

        ' The same modTipoSistema switch chooses between the two summary forms.
        If modTipoSistema = "1" Then
            Dim frmRfcFacturasResumenHM As New frmRfc_FacturasResumenHM

            frmRfcFacturasResumenHM.ShowDialog()
            frmRfcFacturasResumenHM.Dispose()
        Else
            Dim frmRfcFacturasResumen As New frmRfc_FacturasResumen

            frmRfcFacturasResumen.ShowDialog()
            frmRfcFacturasResumen.Dispose()
        End If

        Cursor.Current = Cursors.Default

    End Sub

    Private Sub RepAnualToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RepAnualToolStripMenuItem.Click
        Cursor.Current = Cursors.WaitCursor

        Dim frmRfcFacturasAnual As New frmRfc_FacturasAnual

        frmRfcFacturasAnual.ShowDialog()
        frmRfcFacturasAnual.Dispose()
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub RepDetalleImpuestosToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RepDetalleImpuestosToolStripMenuItem.Click
        ' These three report handlers leave the cursor unchanged but follow the same
        ' show-then-dispose pattern.
        Dim frmRfcFacturasResumenImp As New frmRfc_FacturasResumenImp

        frmRfcFacturasResumenImp.ShowDialog()
        frmRfcFacturasResumenImp.Dispose()
    End Sub

    Private Sub RepResumenPorUuidToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RepResumenPorUuidToolStripMenuItem.Click
        Dim frmRfcFacturasResumenUUID As New frmRfc_FacturasResumenUUID

        frmRfcFacturasResumenUUID.ShowDialog()
        frmRfcFacturasResumenUUID.Dispose()
    End Sub

    Private Sub RepReimprimeRepsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RepReimprimeRepsToolStripMenuItem.Click
        Dim frmRfcFacturasReimprimeRep As New frmRfc_FacturasReimprimeRep

        frmRfcFacturasReimprimeRep.ShowDialog()
        frmRfcFacturasReimprimeRep.Dispose()
    End Sub


    ''' <summary>
    ''' Once the parameters dialog closes, the handler recomputes, in this order, the version label,
    ''' the logo, the month name, the parameters, the company name and the sales-database option.
    ''' </summary>
    Private Sub ManParámetrosToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ManParámetrosToolStripMenuItem.Click
        Cursor.Current = Cursors.WaitCursor
        Dim frmRfcMantParametros As New frmRfc_MantParametros

        frmRfcMantParametros.ShowDialog()
        frmRfcMantParametros.Dispose()

        lblVersion.Text = "Cfdi 4.0"

        ' Flag 22 of mVecRfc takes priority over flag 8 when choosing the logo. Flag 22 set gives
        ' the PNG; otherwise flag 8 set gives one JPG, and neither set gives the other. A file
        ' that fails to load is ignored, and the previous image stays.
        If Mid(mVecRfc, 22, 1) = "1" Then
            Try
                PicCfd.Image = Image.FromFile(strPF & "\Sistemas SIERRA\Facturación Rfc\Logos\CBB.png")
            Catch ex As System.Exception
            End Try
        Else
            If Mid(mVecRfc, 8, 1) = "1" Then
                Try

                    PicCfd.Image = Image.FromFile(strPF & "\Sistemas SIERRA\Facturación Rfc\Logos\Cfdi.jpg")
                Catch ex As System.Exception
                End Try
            Else
                Try

                    PicCfd.Image = Image.FromFile(strPF & "\Sistemas SIERRA\Facturación Rfc\Logos\Cfd.jpg")
                Catch ex As System.Exception
                End Try
            End If
        End If


        Nombre_Mes()
        lblNomMes.Text = modNomMes

        Call Leer_Parametros()

        strNombreEmpresa = modNombreEmpresa

        ' With flag 61 set, the company name doubles as the XML name. Otherwise Asignar_NomEmpXml
        ' fills strNomEmpXml, and that value is used.
        If Mid(mVecRfc, 61, 1) = "1" Then
            mNomEmpXml = strNombreEmpresa
        Else
            Asignar_NomEmpXml()
            mNomEmpXml = strNomEmpXml
        End If


        ' Cleared first, so with flag 67 unset it stays False and UseBdPdvVentas is never called.
        mUseBdPdvVentas = False
        If Mid(mVecRfc, 67, 1) = "1" Then
            mUseBdPdvVentas = UseBdPdvVentas()
        End If

        Cursor.Current = Cursors.Default
    End Sub

    Private Sub ManCierreAnualToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ManCierreAnualToolStripMenuItem.Click
        Cursor.Current = Cursors.WaitCursor
        Dim frmRfcMantCieAnu As New frmRfc_MantCierreAnual

        ' mCieAnu is reset before the dialog opens. A value of 1 afterwards hides and closes this
        ' main menu form.
        mCieAnu = 0
        frmRfcMantCieAnu.ShowDialog()
        frmRfcMantCieAnu.Dispose()
        Cursor.Current = Cursors.Default
        If mCieAnu = 1 Then
            Me.Visible = False
            Me.Close()
        End If
    End Sub

    Private Sub ManPeriodoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ManPeriodoToolStripMenuItem.Click
        Cursor.Current = Cursors.WaitCursor
        Dim frmRfcManPeriodo As New frmRfc_ManPeriodo

        frmRfcManPeriodo.ShowDialog()
        frmRfcManPeriodo.Dispose()
        ' The month name is recomputed after the period dialog so the label follows any change
        ' made there.
        Nombre_Mes()
        lblNomMes.Text = modNomMes
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub ManCancelarFacturasToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ManCancelarFacturasToolStripMenuItem.Click
        Cursor.Current = Cursors.WaitCursor

        ' Flag 11 of mVecRfc maps inversely onto mStaFac: "1" gives 0 and anything else gives 1.
        ' The value is set before the cancel dialog opens.
        If Mid(mVecRfc, 11, 1) = "1" Then
            mStaFac = 0
        Else
            mStaFac = 1
        End If

        Dim frmRfcCanFac As New frmRfc_CancelarFactura

        frmRfcCanFac.ShowDialog()
        frmRfcCanFac.Dispose()
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub ManConsultarSeguridadToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ManConsultarSeguridadToolStripMenuItem.Click
        Cursor.Current = Cursors.WaitCursor
        Dim frmRfcConSeg As New frmSeg_ConsultarSeguridad

        frmRfcConSeg.ShowDialog()
        frmRfcConSeg.Dispose()
        Cursor.Current = Cursors.Default
    End Sub


End Class
