' Keeps the form's ADO.NET connections and the SQL each method runs, all built as text by
' concatenation. Define_conexion must run before anything that opens a connection, since every
' Open uses the strings it builds. Writes to RfcParametros go through a shared field: a caller
' puts the statement in strDatos, then calls Actualiza_datosRfcPrm, which runs it on a connection
' of its own. City lookups fill module-level fields and set bolExisteRegistro. Two timers turn the
' logo: Timer2 counts ticks and starts Timer1, which draws one rotation step per tick.
Imports System.Data.SqlClient

Partial Public Class FrmRfc_MenuPrincipal
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each tick draws the logo one degree further on, and the timer turns itself off after a full
    ''' turn.
    ''' </summary>
    Friend WithEvents Timer1 As System.Windows.Forms.Timer

#Region "Conecxiones ADO Net"

    Dim cnnBDRFC As SqlConnection
    Dim cnnBDRfcCiu As SqlConnection
    Dim cnnBDRfcPrm As SqlConnection
    Dim strcnnBDRFC As String

    Dim dapRfc As SqlDataAdapter 'Adaptador para BDRFC (normal)
    Dim dapCiudades As SqlDataAdapter
    Dim cmdCiudades As SqlCommand
    Dim darCiudades As SqlDataReader 'SqlDataReader para BDRFC (normal)
    Dim strCiudades As String

    Dim dapParametros As SqlDataAdapter
    Dim cmdParametros As SqlCommand
    Dim strParametros As String
    Dim strPrm As String

    ''' <summary>
    ''' SQL text passed to Actualiza_datosRfcPrm, which reads it and takes no argument, so callers
    ''' must set it just before the call.
    ''' </summary>
    Dim strDatos As String

    ''' <summary>
    ''' intIr is the logo angle in degrees and also its frame counter; intJr counts Timer2 ticks up
    ''' to intSegundos.
    ''' </summary>
    Dim intIr As Integer
    Dim intJr As Integer
    Dim intSegundos As Integer
    Dim strRota As String
    ''' <summary>
    ''' Ten-character dates in a row, one per system slot: slot n takes characters 10*(n-1)+1 to
    ''' 10n, so slot 3 is characters 21 to 30.
    ''' </summary>
    Dim strFechaPruebaSS As String

    Dim strCveCiu As String

    ''' <summary>
    ''' Key of the RfcParametros row that every UPDATE here changes.
    ''' </summary>
    Dim strClave As String
    Dim strNomSvr As String

    Dim claLic As claseLicenciamiento

    Dim strFechaGope As String
    Dim strSisAut, strSisDem As String
    Dim intSisFacWeb As Integer
    Dim datFecOpe, datFecAnt As Date

#End Region

#Region "Procedimientos privados"
    ''' <summary>
    ''' Stores mVecRfc in the parameter row for strClave. Errors are shown and logged with code 0.
    ''' </summary>
    Private Sub Grabar_parametros()
        'Graba datos del Cliente en el servidor
        Try
            ' Each value goes through PreparaStr before it is joined into the statement text.
            strPrm = "UPDATE RfcParametros SET RfcParametros_VecRfc = " & PreparaStr(mVecRfc) & " WHERE RfcParametros_ClaveParametros = " & PreparaStr(strClave)
            dapRfc.UpdateCommand = New SqlCommand(strPrm, cnnBDRFC)
            strDatos = strPrm
            Call Actualiza_datosRfcPrm()

        Catch e As Exception
            MessageBox.Show(e.Message.ToString, "Status", MessageBoxButtons.OK, MessageBoxIcon.Stop)
            Call Grabar_Bitacoras("Error en Grabar_parametros - " & e.Message, 0)
        Finally
            dapRfc.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Takes the character at position intSisFacWeb from the authorization and demo strings. For
    ''' example, with intSisFacWeb = 2 it takes the second character of each and trial date
    ''' characters 11 to 20. It writes them to the parameter row only when the operation date is
    ''' later than datFecAnt.
    ''' </summary>
    Private Sub Actualizar_Web()

        strSisAut = Mid(modAutorizaciones, intSisFacWeb, 1)

        strSisDem = Mid(modAutorizacionesDemo, intSisFacWeb, 1)

        datFecOpe = Mid(strFechaPruebaSS, 10 * (intSisFacWeb - 1) + 1, 10)

        ' With the demo flag "1" the date comes from the trial slice, and otherwise from
        ' mdatFecOpe. Text is turned into a Date by implicit conversion, so a slice that is not a
        ' date throws here, outside the Try.
        If strSisDem = "1" Then
            datFecOpe = Mid(strFechaPruebaSS, 10 * (intSisFacWeb - 1) + 1, 10)
        Else
            datFecOpe = mdatFecOpe
        End If

        ' Eight digits, year first, so the text sorts in the same order as the dates.
        strFechaGope = Format(datFecOpe.Date, "yyyyMMdd").ToString

        ' An equal or earlier date skips the write completely.
        If datFecOpe > datFecAnt Then
            'Graba datos del Cliente en el servidor
            Try

                strPrm = "UPDATE RfcParametros SET RfcParametros_WebEmp = " &
                            PreparaStr(modNombreEmpresa) &
                            " ,RfcParametros_WebAut = " &
                            PreparaStr(strSisAut) &
                            " ,RfcParametros_WebDem = " &
                            PreparaStr(strSisDem) &
                            " ,RfcParametros_WebFecOpe = " &
                            PreparaStr(strFechaGope) &
                            " ,RfcParametros_RegFisTxt = " &
                            PreparaStr(cmbRegFis.SelectedItem) &
                            " ,RfcParametros_ForPagTxt = " &
                            PreparaStr(cmbForPag.SelectedItem) &
                            " ,RfcParametros_MetPagTxt = " &
                            PreparaStr(cmbMetPag.SelectedItem) &
                            " WHERE RfcParametros_ClaveParametros = " & PreparaStr(strClave)
                dapRfc.UpdateCommand = New SqlCommand(strPrm, cnnBDRFC)
                strDatos = strPrm
                Call Actualiza_datosRfcPrm()

            Catch e As Exception
                MessageBox.Show(e.Message.ToString, "Status", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                Call Grabar_Bitacoras("Error en Actualizar_Web - " & e.Message, 0)
            Finally
                dapRfc.Dispose()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Opens cnnBDRfcPrm, runs strDatos as a non-query and closes the connection again on every
    ''' call. Failures are shown here and not rethrown, so the callers' Catch blocks only see errors
    ''' raised before this call.
    ''' </summary>
    Private Sub Actualiza_datosRfcPrm()

        Try

            ' The connection string is set on every call, which works because the Finally below
            ' always leaves the connection closed.
            cnnBDRfcPrm.ConnectionString = modstrcnnBDRFC & ";Connect Timeout=5"
            cnnBDRfcPrm.Open()

            cmdDatos = New SqlCommand(strDatos, cnnBDRfcPrm)
            cmdDatos.ExecuteNonQuery()

        Catch e As Exception
            MessageBox.Show("Error al actualizar datos:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            cmdDatos.Dispose()
            cnnBDRfcPrm.Close()
            cmdDatos.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Looks up strCveCiu and copies columns 1 to 3 into the city, state and country fields, and
    ''' into their company copies. The columns are read by position from SELECT *, so this depends
    ''' on the table's column order. A null or non-string value becomes "". bolExisteRegistro is
    ''' True only when a row was read.
    ''' </summary>
    Private Sub Leer_Ciudad()
        Try

            bolExisteRegistro = False
            cnnBDRfcCiu.ConnectionString = modstrcnnBDRFC & ";Connect Timeout=5"
            cnnBDRfcCiu.Open()

            strCiudades = "SELECT * FROM RfcCiudades WHERE RfcCiudades_ClaveCiudad = " &
                PreparaStr(strCveCiu)

            cmdCiudades = New SqlCommand(strCiudades, cnnBDRfcCiu)
            dapCiudades.SelectCommand = New SqlCommand(strCiudades, cnnBDRfcCiu)
            darCiudades = cmdCiudades.ExecuteReader()

            ' Only the first matching row is used.
            If darCiudades.HasRows Then
                If darCiudades.Read() Then

                    Try
                        modCiu = darCiudades.GetString(1).Trim
                    Catch ex As Exception
                        modCiu = ""
                    End Try

                    modCiuEmp = modCiu

                    Try
                        modEdo = darCiudades.GetString(2).Trim
                    Catch ex As Exception
                        modEdo = ""
                    End Try

                    modEdoEmp = modEdo

                    Try
                        modPai = darCiudades.GetString(3).Trim
                    Catch ex As Exception
                        modPai = ""
                    End Try

                    modPaiEmp = modPai

                    bolExisteRegistro = True
                End If
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            ' The Nothing checks cover a command or reader that was never created because Open
            ' failed on the first call.
            If cmdCiudades IsNot Nothing Then cmdCiudades.Dispose()
            dapCiudades.Dispose()
            If darCiudades IsNot Nothing Then darCiudades.Close()
            cnnBDRfcCiu.Close()
            cnnBDRfcCiu.Dispose()
        End Try


    End Sub
    ''' <summary>
    ''' Same lookup as Leer_Ciudad, but it leaves the company city, state and country fields as they
    ''' were.
    ''' </summary>
    Private Sub Leer_CiudadE()
        Try

            bolExisteRegistro = False
            cnnBDRfcCiu.ConnectionString = modstrcnnBDRFC & ";Connect Timeout=5"
            cnnBDRfcCiu.Open()

            strCiudades = "SELECT * FROM RfcCiudades WHERE RfcCiudades_ClaveCiudad = " &
                PreparaStr(strCveCiu)

            cmdCiudades = New SqlCommand(strCiudades, cnnBDRfcCiu)
            dapCiudades.SelectCommand = New SqlCommand(strCiudades, cnnBDRfcCiu)
            darCiudades = cmdCiudades.ExecuteReader()

            If darCiudades.HasRows Then
                If darCiudades.Read() Then

                    Try
                        modCiu = darCiudades.GetString(1).Trim
                    Catch ex As Exception
                        modCiu = ""
                    End Try

                    Try
                        modEdo = darCiudades.GetString(2).Trim
                    Catch ex As Exception
                        modEdo = ""
                    End Try

                    Try
                        modPai = darCiudades.GetString(3).Trim
                    Catch ex As Exception
                        modPai = ""
                    End Try

                    bolExisteRegistro = True
                End If
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            cmdCiudades.Dispose()
            dapCiudades.Dispose()
            darCiudades.Close()
            cnnBDRfcCiu.Close()
            cnnBDRfcCiu.Dispose()
        End Try


    End Sub

#End Region

#Region "Eventos"

    ''' <summary>
    ''' Rotates the PicLogoF image by intIr degrees about its centre into a new bitmap just large
    ''' enough for it, and shows that bitmap in PicLogo.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick

        ' The angle goes through a string and is read back with Single.Parse below.
        strRota = intIr
        intIr = intIr + 1

        Dim bit As New Bitmap(Me.PicLogoF.Image)
        Dim bit2 As Bitmap

        Dim pts() As Point
        Dim cx, cy As Single
        Dim i As Long
        Dim ang, sin_theta, cos_theta As Single
        Dim x, y, min_x, min_y As Single
        Dim wid, hgt As Single
        Dim gr As Graphics
        Dim P0, P1, P2, P3 As Point

        ' Get the corners.
        wid = bit.Width
        hgt = bit.Height
        ' Corners in the order top-left, top-right, bottom-left, bottom-right. DrawImage takes a
        ' three-point array as the targets of the upper-left, upper-right and lower-left corners,
        ' which is why the array is cut to three below.
        ReDim pts(3)
        P0 = New Point(0, 0)
        P1 = New Point(CInt(wid), 0)
        P2 = New Point(0, CInt(hgt))
        P3 = New Point(CInt(wid), CInt(hgt))
        pts(0) = P0
        pts(1) = P1
        pts(2) = P2
        pts(3) = P3

        ' Translate to center the bounding box at the origin.
        cx = wid / 2
        cy = hgt / 2
        For i = 0 To 3
            pts(i).X -= cx
            pts(i).Y -= cy
        Next i

        ' Rotate.
        ang = Single.Parse(strRota) * Math.PI / 180.0
        sin_theta = Math.Sin(ang)
        cos_theta = Math.Cos(ang)
        For i = 0 To 3
            x = pts(i).X
            y = pts(i).Y
            ' Point holds integers, so the rotated coordinates are rounded. At 90 degrees, (x, y)
            ' becomes (y, -x).
            pts(i).X = x * cos_theta + y * sin_theta
            pts(i).Y = -x * sin_theta + y * cos_theta
        Next i

        ' Translate so X >= 0 and Y >= 0 for all corners.
        min_x = pts(0).X
        min_y = pts(0).Y
        For i = 1 To 3
            If min_x > pts(i).X Then min_x = pts(i).X
            If min_y > pts(i).Y Then min_y = pts(i).Y
        Next i
        For i = 0 To 3
            pts(i).X -= min_x
            pts(i).Y -= min_y
        Next i

        ' Draw onto the result bitmap.
        bit2 = New Bitmap(CInt(-2 * min_x), CInt(-2 * min_y))
        gr = Graphics.FromImage(bit2)
        ReDim Preserve pts(2)
        gr.DrawImage(bit, pts)
        gr.Dispose()
        bit.Dispose()

        ' The old image is disposed only after PicLogo has the new one, so the control never shows
        ' a disposed bitmap.
        Dim oldImg As Image = Me.PicLogo.Image
        Me.PicLogo.Image = bit2
        If oldImg IsNot Nothing Then oldImg.Dispose()

        ' intIr reaches 361 right after the 360-degree frame. The reset to 1 makes later turns
        ' start at one degree.
        If intIr > 360 Then
            Me.Timer1.Enabled = False
            intIr = 1
        End If

    End Sub

    'Frecuencia con que el logo va a girar en segundos
    Private Sub Timer2_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        ' This is an equality test. Because the count restarts at 1, later triggers come every
        ' intSegundos-1 ticks, and with intSegundos = 1 it fires only on the first tick.
        intJr = intJr + 1
        If intJr = intSegundos Then
            Me.Timer1.Enabled = True

            intJr = 1

        End If
    End Sub

#End Region

    ''' <summary>
    ''' Checks that BDSeg can be opened, returning "" on success or the exception text. Finally
    ''' closes the connection either way, and an already open connection returns "" untested.
    ''' </summary>
    Public Function PruebaConexion_BDSeg(Optional ByVal UserName As String = "",
                                        Optional ByVal Password As String = "",
                                        Optional ByVal DataSource As String = "") As String

        If cnnBDSEG.State <> ConnectionState.Open Then
            Try

                cnnBDSEG.ConnectionString = modstrCnnBDSEG & ";Connect Timeout=5"
                cnnBDSEG.Open()
                Return ("")
            Catch ex As Exception

                MessageBox.Show("No puede abrir la Base de Datos " & vbCr &
                     cnnBDSEG.Database, "Error...",
                         MessageBoxButtons.OK, MessageBoxIcon.Error)

                Grabar_Bitacoras("No puede abrir la Base de Datos " & vbCr &
                     cnnBDSEG.Database, 0)

                Return (ex.Message)

            Finally
                cnnBDSEG.Close()
                cnnBDSEG.Dispose()
            End Try
        End If
        Return ("")

    End Function

    ''' <summary>
    ''' Character 5 of mVecCnx and mCnxRfc are cleared first and set to "1" only after Open
    ''' succeeds. Finally still runs after each Return, so the connection is closed whatever the
    ''' result.
    ''' </summary>
    Public Function PruebaConexion_BDRfc(Optional ByVal UserName As String = "",
                                        Optional ByVal Password As String = "",
                                        Optional ByVal DataSource As String = "") As String

        Mid(mVecCnx, 5, 1) = "0"
        mCnxRfc = "0"


        If cnnBDRFC.State <> ConnectionState.Open Then
            Try

                cnnBDRFC.ConnectionString = modstrcnnBDRFC & ";Connect Timeout=5"
                cnnBDRFC.Open()
                Mid(mVecCnx, 5, 1) = "1"
                mCnxRfc = "1"
                Return ("")
            Catch ex As Exception

                MessageBox.Show(ex.Message, "Error...",
                         MessageBoxButtons.OK, MessageBoxIcon.Error)

                Grabar_Bitacoras("Error en PruebaConexion_BDRfc - " & ex.Message, 0)

                Return (ex.Message)
            Finally
                cnnBDRFC.Close()
                cnnBDRFC.Dispose()
            End Try
        End If
        Return ("")

    End Function

    ''' <summary>
    ''' Leer_servidor and Leer_Instancias run first, so the strings pick up whatever modSvrSql and
    ''' modPswSql hold after them. The four strings differ only in catalog, and with pooling off
    ''' each Open makes a new physical connection.
    ''' </summary>
    Private Sub Define_conexion()

        claLic.Leer_servidor()
        Leer_Instancias(False)

        modstrBDSEG = "BDSeg"
        modstrCnnBDSEG = "Data Source=" & modSvrSql & ";User ID=sa;Password=" & modPswSql & ";Initial Catalog=" & modstrBDSEG & ";POOLING=FALSE"

        modstrBDRFC = "BDRfc"
        modstrcnnBDRFC = "Data Source=" & modSvrSql & ";User ID=sa;Password=" & modPswSql & ";Initial Catalog=" & modstrBDRFC & ";POOLING=FALSE"

        modstrBDRFCciudades = "BDRfc"
        modstrcnnBDRFCciudades = "Data Source=" & modSvrSql & ";User ID=sa;Password=" & modPswSql & ";Initial Catalog=" & modstrBDRFCciudades & ";POOLING=FALSE"

        modstrBDRFCivas = "BDRfc"
        modstrcnnBDRFCivas = "Data Source=" & modSvrSql & ";User ID=sa;Password=" & modPswSql & ";Initial Catalog=" & modstrBDRFCivas & ";POOLING=FALSE"

        Asigna_modCnx()

        modNomSvr = strNomSvr

        ' Status bar panel 4 shows the access type worked out by Asigna_modCnx, and panel 5 shows
        ' the SQL server.
        sbaPrincipal.Panels(4).Text = strNomSvr
        sbaPrincipal.Panels(5).Text = modSvrSql

    End Sub

    ''' <summary>
    ''' Maps the six-character modAccBd code to modCnx 0, 1 or 2 and a label. Any other code falls
    ''' back to 0 and "Local".
    ''' </summary>
    Private Sub Asigna_modCnx()

        'Asigna el tipo de conexión
        Dim strAccBd As String
        strAccBd = modAccBd

        Select Case strAccBd
            Case "010010" 'Svr local y prg en local
                modCnx = 0
                strNomSvr = "Local"
            Case "010110" 'Svr local y prg en red
                modCnx = 1
                strNomSvr = "Red"
            Case "011010" 'Svr local y prg en internet
                modCnx = 2
                strNomSvr = "Internet"
            Case Else
                modCnx = 0
                strNomSvr = "Local"
        End Select

        mNomSvr = strNomSvr
        mTipCnx = strNomSvr


    End Sub
    ''' <summary>
    ''' Connection strings already built keep the old password until Define_conexion builds them
    ''' again.
    ''' </summary>
    Private Sub Modifica_LicSvr()
        claLic.Leer_servidor()
        modPswSql = modPswSqlNew

    End Sub

    ''' <summary>
    ''' Runs sp_password with the current password, the new one and the login, over modstrcnnBDRFC,
    ''' which still holds the current password. The cleanup in Finally runs before the error reaches
    ''' the caller.
    ''' </summary>
    Private Sub ModificaPasswordSql()
        'Modifica el password con el que se va a conectar el SQL

        Try

            cnnBDRFC.ConnectionString = modstrcnnBDRFC & ";Connect Timeout=5"
            cnnBDRFC.Open()

            strParametros = "EXEC sp_password " & PreparaStr(modPswSql) &
                ", " & PreparaStr(modPswSqlNew) & ", " & PreparaStr(modSa)

            cmdParametros = New SqlCommand(strParametros, cnnBDRFC)

            dapParametros.UpdateCommand = New SqlCommand(strParametros, cnnBDRFC)
            cmdParametros.ExecuteNonQuery()

        Catch ex As Exception
            ' The caller is told, so it does not go on to store a password the server refused.
            Throw
        Finally
            cmdParametros.Dispose()
            dapParametros.Dispose()
            cnnBDRFC.Close()
            cnnBDRFC.Dispose()
        End Try

    End Sub

End Class
