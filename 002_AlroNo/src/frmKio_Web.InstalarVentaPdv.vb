' Restores the point-of-sale backup for the ticket date into the local SQL Server instance.
' Instalar_VentaPdv drops any database and folders left for that date, copies the dated BK zip
' into mPathRfc, extracts it, checks that the data file is there, and then attaches it. The steps
' share form-level fields. Drop_BD calls Asignar_conexion, which sets strBDPdv and the master
' connection string that the attach step reuses later. strConecBD holds the SQL text for both the
' drop and the attach.
Imports ComponentAce.Compression.Libs.zlib
Imports System.IO
Imports System.Threading
Imports ComponentAce.Compression.ZipForge
Imports ComponentAce.Compression.Archiver
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared


Partial Public Class frmKio_Web
    Inherits System.Windows.Forms.Form

    'variables para validacion de informacion descomprimida


    Private Sub Instalar_VentaPdv()
        ' For month 3 and day 5, Format pads them to "03" and "05", giving year & "0305".
        ' strFechaG builds the same yyyyMMdd text.
        strFechaBk = datFecTkt.Year & Format(datFecTkt.Month, "00") & Format(datFecTkt.Day, "00")
        strBKaaaammdd = "BK" & strFechaBk & ".zip"
        strFechaG = Format(datFecTkt.Date, "yyyyMMdd")

        'Se asigna informacion para los casos de CEDIS
        If mBolCedisRfc Then
            ' Keeps only the host part of the instance, so "SRV\INST,1433" becomes "SRV".
            mSvrRed = mStrInstPdv
            mSvrRed = mSvrRed.Split("\")(0)
            mSvrRed = mSvrRed.Split(",")(0)
        End If

        'Se borran archivos
        Borrar_archivosPdv()
        'Si no esta configurado el server de Red, se copian los archivos del server local
        If mSvrRed = "" Then
            ' When no network server is set, the zip comes from modPathVenta\year. Any copy
            ' failure ends the install before extraction or attach.
            Try
                strFue = modPathVenta & "\" & datFecTkt.Year.ToString & "\" & strBKaaaammdd
                strDes = mPathRfc & "\" & strBKaaaammdd
                FileCopy(strFue, strDes)
            Catch ex As Exception
                Exit Sub
            End Try

        Else
            strSvr = strSvr
            'Si la sucursal no tiene servidor local, se copian los archivos del server de Red
            If strSvr.ToUpper = mSvrRed.ToUpper Then
                Try
                    strFue = modPathVenta & "\" & datFecTkt.Year.ToString & "\" & strBKaaaammdd
                    strDes = mPathRfc & "\" & strBKaaaammdd
                    FileCopy(strFue, strDes)
                Catch ex As Exception
                    Exit Sub
                End Try

            Else
                'Se copian los archivos de la red local 
                Try
                    ' Reads from the network server's "c" share under SierraBDBak\Pdv\year.
                    strFue = "\\" & mSvrRed & "\c\SierraBDBak\Pdv\" & datFecTkt.Year.ToString & "\" & strBKaaaammdd
                    strDes = mPathRfc & "\" & strBKaaaammdd
                    FileCopy(strFue, strDes)
                Catch ex As Exception
                    Exit Sub
                End Try
            End If
        End If


        ' Waits intSleep milliseconds before extraction and again before checking the extracted
        ' file.
        Thread.Sleep(intSleep)
        Descompacta_BkPdv()
        Thread.Sleep(intSleep)
        strArch = mPathRfc & "\BdPdv\" & "BDPdv" & strFechaBk & "_Data.MDF"
        ' A missing MDF means the copy or extraction failed, and this blocks the attach.
        If File.Exists(strArch) = True Then bolErrTransf = False Else bolErrTransf = True
        strPathPdv = mPathRfc & "\BdPdv"
        ' strBDPdv was set by Asignar_conexion during Borrar_archivosPdv, so this must run after
        ' that call.
        strConecBD = "EXEC sp_attach_db '" & strBDPdv & "', '" & strPathPdv & "\" & strBDPdv & "_Data.mdf'" & ", '" & strPathPdv & "\" & strBDPdv & "_Log.ldf'"

        If Not bolErrTransf Then Adjuntar_BD()
    End Sub


    Private Sub Borrar_archivosPdv()
        'Se borra base de datos
        ChDir(mstrPathRfc)
        strBKaaaammdd = "BK" & strFechaBk & ".zip"
        ' Drops the database from an earlier install for this date, so attaching the same name
        ' does not clash.
        strConecBD = "DROP DATABASE BDPdv" & strFechaBk
        Drop_BD()

        'Se borra archivo temporal ZIP en dir raiz
        Try
            ' The relative name resolves against the directory set by ChDir above. Errors are
            ' ignored, for example when there is no zip.
            Kill(strBKaaaammdd)
        Catch ex As Exception

        End Try

        'Se borra directorio /BdPdv
        Try
            Directory.Delete(mstrPathRfc & "\BdPdv", True)
        Catch ex As Exception

        End Try


        'Se borra directorio /Reps
        Try
            Directory.Delete(mstrPathRfc & "\Reps", True)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub Drop_BD()
        ' Must run first, because Adjuntar_BD reuses strCnnBDm and strBDPdv from here.
        Asignar_conexion()
        cnnBD.ConnectionString = strCnnBDm
        Try
            cnnBD.Open()
            cmdDatos.Connection = cnnBD
            cmdDatos.CommandText = strConecBD
            cmdDatos.ExecuteNonQuery()
        Catch ex As Exception
            ' Failures, such as a database that does not exist, are logged and not raised.
            strMsgLog = "Drop_BD - " & ex.Message
            Grabar_ErrLog()
        Finally
            cmdDatos.Dispose()
        End Try
        cnnBD.Close()
        cnnBD.Dispose()
    End Sub

    Private Sub Asignar_conexion()
        strBDPdv = "BDPdv" & strFechaBk
        strCnnBD = "Data Source=" & mInstLoc & ";User ID=sa" & ";Password=" & modPswSql & ";Initial Catalog=" & strBDPdv & ";POOLING=FALSE"
        ' DROP and sp_attach_db run against master, not the dated database.
        strCnnBDm = "Data Source=" & mInstLoc & ";User ID=sa" & ";Password=" & modPswSql & ";Initial Catalog=master"
    End Sub

    Private Sub Adjuntar_BD()
        cnnBD.ConnectionString = strCnnBDm
        Try
            cnnBD.Open()
            cmdDatos.Connection = cnnBD

            cmdDatos.CommandText = strConecBD
            cmdDatos.ExecuteNonQuery()
            ' Set only after a successful attach.
            bolBKFound = True
        Catch ex As Exception
            ' When mMet is 0, a message box is shown. When it is 1, the error is queued in
            ' lstFacSemMsg and logged. Any other value stays silent.
            Select Case mMet
                Case 0
                    MessageBox.Show("Error al adjuntar la Base de Datos: " & vbCr & ex.Message.ToString, strSistema, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Case 1
                    strMsgLog = "Error al adjuntar la Base de Datos"
                    lstFacSemMsg.Add(strMsgLog)
                    strMsgLog = "Adjuntar_BD Error al adjuntar la Base de Datos - " & ex.Message
                    Grabar_ErrLog()
            End Select


        Finally
            cmdDatos.Dispose()
        End Try
        cnnBD.Close()
        cnnBD.Dispose()
    End Sub

    Private Sub Descompacta_BkPdv()
        ChDir(mPathRfc)
        Try
            strZip = mPathRfc & "\" & strBKaaaammdd
            With ZipForge1
                .FileName = strZip
                .OpenArchive(System.IO.FileMode.Open)
                ' Entries extract under mPathRfc, which is where Instalar_VentaPdv looks for
                ' BdPdv\BDPdv<date>_Data.MDF.
                .BaseDir = mPathRfc
                .ExtractFiles("*.*")
            End With

        Catch ex As Exception
            ' Extraction errors are swallowed. The caller detects them through the missing MDF.
            Exit Sub
        Finally
            With ZipForge1
                ' The archive is closed even when opening or extraction fails.
                .CloseArchive()
            End With
        End Try

    End Sub

End Class
