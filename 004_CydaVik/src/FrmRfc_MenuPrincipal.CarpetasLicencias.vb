' Start-up housekeeping for this form. It makes sure working folders and helper files exist on the
' current drive and, when modCnx is 1, on the c share of the modNomSvrSql host. It reads encrypted
' license and credential files, and it records license status and machine use in the authorization
' database. Every file read works the same way: the first line is decrypted through FuncCls and
' cut into fixed-width fields with Mid. Leer_Licencia_SSkey builds its file name from
' modClaveLicencia, so that key must be set first, for example by Leer_LicenciaTemporal. The city
' routines open and close cnnBDRFC themselves, while Leer_StatusActivo and Verificar_Uso use
' cnnBDAut as they find it.
Imports System.Data.SqlClient
Imports System.ServiceModel
Imports System.IO
Imports System.Environment
Imports dllActualizaBDRfc.BDSierra
Imports dllActualizaBDRfc.ActualizacionesRfc
Imports dllActualizaSsDat
Imports dllActualizaSsKey


Partial Public Class FrmRfc_MenuPrincipal
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Starts True in Leer_StatusActivo and becomes False only when an AutLicencias row is actually
    ''' read.
    ''' </summary>
    Private bolError As Boolean

    Private strClaveLicencia As String

    ''' <summary>
    ''' Full path of the license file most recently opened by Leer_LicenciaTemporal or
    ''' Leer_Licencia_SSkey.
    ''' </summary>
    Private strLicencia As String
    Private strLicenciaSS As String
    Private strNombreFiscalSS As String
    Private strCodigoSS As String
    Private strClaveSS As String
    Private strAutorizacionesSS As String
    Private strStatusPruebaSS As String
    Private strNumeroAutSS As String
    Private strNumeroStaSS As String


    Private strDirSie As String
    Private strPathTrfRfc As String
    Private strPathBdriveZBack As String
    Private strPathBdriveZBack2 As String

    ''' <summary>
    ''' strPF and strDirSie are prefixed to the install subfolders that helper files are copied
    ''' from.
    ''' </summary>
    Private strPF As String
    ''' <summary>
    ''' Scratch source (str1) and destination (str2) paths, reused by every copy in this file.
    ''' </summary>
    Private str1 As String
    Private str2 As String


    ''' <summary>
    ''' Set by Leer_CiudadWeb and read right after it by Verifica_CiudadWeb.
    ''' </summary>
    Private bolExisteCiu As Boolean

    Private strPathPos As String
    Private strCarpReport As String
    Private strDirUti As String

    'para determinar cual archivo leer
    Private FuncCls As EncDecMD5
    Private objStreamReader As StreamReader
    Private objDesencriptado As Object

    'para leer datos del servicio sierra
    Private cnnBDAut As SqlClient.SqlConnection
    Private dapLic As SqlClient.SqlDataAdapter
    Private cmdLic As SqlClient.SqlCommand
    Private darLic As SqlClient.SqlDataReader
    Private strLic As String

    Private strFue As String
    Private strLinea As String

    Private strVerSft As String
    Private strSvrSqlCnx As String


    'para verificar los servicios instalados en el pc
    Private bolExisteUso As String
    ''' <summary>
    ''' Third key column of AutUso alongside the two license keys, so each system gets its own usage
    ''' row per machine.
    ''' </summary>
    Private strSis As String

    ''' <summary>
    ''' Unlike the other folder routines, this one catches nothing, so a failed create or copy
    ''' reaches the caller.
    ''' </summary>
    Private Sub Validar_CarpetaTrf()
        If Directory.Exists(strPathBdriveZBack) = False Then
            Directory.CreateDirectory(strPathBdriveZBack)
        End If
        If Directory.Exists(strPathBdriveZBack2) = False Then
            Directory.CreateDirectory(strPathBdriveZBack2)
        End If

        If Directory.Exists(strPathTrfRfc) = False Then
            Directory.CreateDirectory(strPathTrfRfc)
        End If

        If System.IO.Directory.Exists(strCarpReport) = False Then
            System.IO.Directory.CreateDirectory(strCarpReport)
        End If

        ' Mid(CurDir(), 1, 2) keeps the drive, e.g. "C:\Sistemas" gives "C:". Dir returns "" when
        ' the file is absent, and only then is it copied from the install folder.
        If Dir(Mid(CurDir(), 1, 2) & "\TrfRfc\SNC_Export.exe", FileAttribute.Normal) = "" Then
            ' The copy always targets \TrfRfc on the current drive, whatever strPathTrfRfc holds.
            str1 = strPF & strDirSie & "\Facturación Rfc\SNC_Export.exe"
            str2 = Mid(CurDir(), 1, 2) & "\TrfRfc\SNC_Export.exe"
            FileSystem.FileCopy(str1, str2)
        End If

        If Dir(Mid(CurDir(), 1, 2) & "\TrfRfc\POSB_CSV", FileAttribute.Normal) = "" Then
            str1 = strPF & strDirSie & "\Facturación Rfc\POSB_CSV"
            str2 = Mid(CurDir(), 1, 2) & "\TrfRfc\POSB_CSV"
            FileSystem.FileCopy(str1, str2)
        End If

    End Sub

    Private Sub Validar_CarpetaPos()
        If Directory.Exists(strPathPos) = False Then
            Try
                Directory.CreateDirectory(strPathPos)
            Catch ex As Exception
            End Try
        End If

        ' Ensures the local \Pos copy of SNC_Export.exe, and any create or copy failure is
        ' ignored.
        strFue = Mid(CurDir(), 1, 2) & "\Pos\SNC_Export.exe"
        If File.Exists(strFue) = False Then
            str1 = strPF & strDirSie & "\Facturación Rfc\SNC_Export.exe"
            str2 = Mid(CurDir(), 1, 2) & "\Pos\SNC_Export.exe"
            Try
                FileSystem.FileCopy(str1, str2)
            Catch ex As Exception
            End Try
        End If

        'Server
        Select Case modCnx
            Case 0, 2
                'nada 
            Case 1
                ' The server copy goes under a UNC path on the host's c share, built by prefixing
                ' strPathPos with "\\" & modNomSvrSql & "\c".
                strPath = "\\" & modNomSvrSql & "\c" & strPathPos
                If Directory.Exists(strPath) = False Then
                    Try
                        Directory.CreateDirectory(strPath)
                    Catch ex As Exception
                    End Try
                End If

                strFue = "\\" & modNomSvrSql & "\c\Pos\SNC_Export.exe"
                If File.Exists(strFue) = False Then
                    str1 = strPF & strDirSie & "\Facturación Rfc\SNC_Export.exe"
                    str2 = "\\" & modNomSvrSql & "\c\Pos\SNC_Export.exe"
                    Try
                        FileSystem.FileCopy(str1, str2)
                    Catch ex As Exception
                    End Try
                End If

        End Select

    End Sub

    Private Sub Validar_CarpetaBItmaps()

        ' Creates the local SierraDocs\BitMaps tree. The parent is created first so the next step
        ' has a place to go.
        strPath = Mid(CurDir(), 1, 2) & "\SierraDocs"
        If Directory.Exists(strPath) = False Then
            Try
                Directory.CreateDirectory(strPath)
            Catch ex As Exception
            End Try
        End If

        strPath = Mid(CurDir(), 1, 2) & "\SierraDocs\BitMaps"
        If Directory.Exists(strPath) = False Then
            Try
                Directory.CreateDirectory(strPath)
            Catch ex As Exception
            End Try
        End If

        Select Case modCnx
            Case 0, 2
                ' The local folders were already handled above, so these checks act only if those
                ' earlier attempts failed.
                strPath = Mid(CurDir(), 1, 2) & "\SierraDocs"
                If Directory.Exists(strPath) = False Then
                    Try
                        Directory.CreateDirectory(strPath)
                    Catch ex As Exception
                    End Try
                End If

                strPath = Mid(CurDir(), 1, 2) & "\SierraDocs\BitMaps"
                If Directory.Exists(strPath) = False Then
                    Try
                        Directory.CreateDirectory(strPath)
                    Catch ex As Exception
                    End Try
                End If
            Case 1 'servidor
                ' For the server connection the same tree is mirrored on the host's c share.
                strPath = "\\" & modNomSvrSql & "\c\SierraDocs"
                If Directory.Exists(strPath) = False Then
                    Try
                        Directory.CreateDirectory(strPath)
                    Catch ex As Exception
                    End Try
                End If

                strPath = "\\" & modNomSvrSql & "\c\SierraDocs\BitMaps"
                If Directory.Exists(strPath) = False Then
                    Try
                        Directory.CreateDirectory(strPath)
                    Catch ex As Exception
                    End Try
                End If
        End Select

    End Sub

    Private Sub Leer_LicenciaTemporal()
        ' The temporary license always has the fixed name SS000000.key in \WinLic on the current
        ' drive.
        strLicencia = Mid(CurDir(), 1, 2) & "\WinLic\SS000000.key"

        Try
            objStreamReader = New StreamReader(strLicencia)
            'lee clave
            strLinea = objStreamReader.ReadLine
            ' Only the first line is used. After decryption it holds the key in characters 1–6,
            ' the company name in 7–86 and the code in 87–94.
            objDesencriptado = FuncCls.DecryptPassword(strLinea)
            strLinea = objDesencriptado.ToString

            ' Sets modClaveLicencia, which Leer_Licencia_SSkey later uses to find the full license
            ' file.
            modClaveLicencia = Mid(strLinea, 1, 6).Trim
            modNombreEmpresa = Mid(strLinea, 7, 80).Trim
            modCodigo = Mid(strLinea, 87, 8).Trim

            objStreamReader.Close()

        Catch ex As Exception
            ' On failure the three module values keep whatever they held before.
            MessageBox.Show(ex.Message.ToString & vbCr & "Licencia temporal.", "Acceso no autorizado...", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub Leer_Licencia_SSkey()
        strClaveLicencia = modClaveLicencia
        ' With a key of "123456" this opens modPathLics & "\SS123456.key".
        strLicencia = modPathLics & "\SS" & strClaveLicencia & ".key"
        Try
            objStreamReader = New StreamReader(strLicencia)
            'lee clave
            strLinea = objStreamReader.ReadLine
            objDesencriptado = FuncCls.DecryptPassword(strLinea)
            strLinea = objDesencriptado.ToString

            ' Fixed-width layout after decryption: key 1–6, name 7–86, code 87–94, password
            ' 95–102, authorizations 103–152, trial status 153–202, trial date 203–702, and
            ' two-character counts at 703 and 705.
            strLicenciaSS = Mid(strLinea, 1, 6).Trim
            strNombreFiscalSS = Mid(strLinea, 7, 80).Trim
            strCodigoSS = Mid(strLinea, 87, 8).Trim
            strClaveSS = Mid(strLinea, 95, 8).Trim
            strAutorizacionesSS = Mid(strLinea, 103, 50).Trim
            strStatusPruebaSS = Mid(strLinea, 153, 50).Trim
            strFechaPruebaSS = Mid(strLinea, 203, 500).Trim
            strNumeroAutSS = Mid(strLinea, 703, 2).Trim
            strNumeroStaSS = Mid(strLinea, 705, 2).Trim
            ' Characters 707–709 hold modCnr and 710–715 the PC license. That value goes both to
            ' mLicAutPc and to modLicPc, which later joins modClaveLicencia to form keys in
            ' AutLicencias and AutUso.
            mLicAutPc = Mid(strLinea, 710, 6).Trim
            modLicPc = Mid(strLinea, 710, 6).Trim
            modAutorizaciones = Mid(strLinea, 103, 50).Trim
            modAutorizacionesDemo = Mid(strLinea, 153, 50).Trim

            modCnr = Mid(strLinea, 707, 3).Trim

            ' Mid returns "" when the start is past the end of the line, so a short line still
            ' parses and still sets this flag to True. Only an exception, such as a missing file,
            ' sets it to False.
            mExisteLicSs = True

            objStreamReader.Close()

        Catch ex As Exception
            mExisteLicSs = False
        End Try

    End Sub


#Region " Tabla Ciudades "

    ''' <summary>
    ''' Makes sure the RfcCiudades row keyed "WEB" exists, inserting it only when Leer_CiudadWeb
    ''' found none.
    ''' </summary>
    Private Sub Verifica_CiudadWeb()
        Leer_CiudadWeb()
        If bolExisteCiu = False Then
            Try
                ' The INSERT has no column list, so it depends on RfcCiudades having exactly four
                ' columns, all of which get "WEB".
                strCiudades = "INSERT INTO RfcCiudades VALUES (" & PreparaStr("WEB") & "," & PreparaStr("WEB") & "," & PreparaStr("WEB") & "," & PreparaStr("WEB") & ")"
                dapCiudades.InsertCommand = New SqlClient.SqlCommand(strCiudades, cnnBDRFC)
                ' The statement actually runs through strDatos in Actualiza_Datos, which opens its
                ' own connection, and not through the adapter's InsertCommand.
                strDatos = strCiudades
                Actualiza_Datos()

            Catch ex As Exception

            Finally
                dapCiudades.Dispose()
            End Try
        End If

    End Sub

    Private Sub Leer_CiudadWeb()
        bolExisteCiu = False

        Try
            ' Appending Connect Timeout=5 caps the wait for an unreachable server at five seconds.
            ' The connection is opened here and closed in Finally, so callers get it back closed.
            cnnBDRFC.ConnectionString = modstrcnnBDRFC & ";Connect Timeout=5"
            cnnBDRFC.Open()
            strCiudades = "SELECT * FROM RfcCiudades WHERE RfcCiudades_ClaveCiudad = " & PreparaStr("WEB")
            cmdCiudades = New SqlClient.SqlCommand(strCiudades, cnnBDRFC)
            dapCiudades.SelectCommand = New SqlClient.SqlCommand(strCiudades, cnnBDRFC)

            darCiudades = cmdCiudades.ExecuteReader
            ' bolExisteCiu turns True only when a matching row can be read. On any error it stays
            ' False after the message is shown.
            If darCiudades.HasRows = True Then
                If darCiudades.Read Then
                    bolExisteCiu = True
                End If
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            If cmdCiudades IsNot Nothing Then cmdCiudades.Dispose()
            If dapCiudades IsNot Nothing Then dapCiudades.Dispose()
            If darCiudades IsNot Nothing Then darCiudades.Close()
            cnnBDRFC.Close()
            cnnBDRFC.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Runs whatever statement is in strDatos as a non-query on a freshly opened cnnBDRFC, then
    ''' closes and disposes it whether or not it succeeded.
    ''' </summary>
    Private Sub Actualiza_Datos()
        Try
            'se abre la conexión
            cnnBDRFC.ConnectionString = modstrcnnBDRFC & ";Connect Timeout=5"
            cnnBDRFC.Open()
            cmdDatos = New SqlClient.SqlCommand(strDatos, cnnBDRFC)
            cmdDatos.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show("Error al actualizar datos: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

        Finally
            If cmdDatos IsNot Nothing Then cmdDatos.Dispose()
            cnnBDRFC.Close()
            cnnBDRFC.Dispose()
        End Try

    End Sub

#End Region



    ''' <summary>
    ''' Reads ss.dat from the utilities folder into the module password fields and builds two HTTP
    ''' URLs that carry credentials for mSvr.
    ''' </summary>
    Private Sub Leer_SsDat()

        'se limpian las variables
        mPswUsr = ""
        ' Only these six are cleared. After a failed read they stay empty, while mPswBd, mPswSrv
        ' and mFecVal keep their earlier values.
        mPswDoc = ""
        mPswSft = ""
        mPswUti = ""
        mPswSql = ""
        mPswLic = ""

        strVerSft = strPF & strDirUti & "ss.dat"

        Try
            objStreamReader = New StreamReader(strVerSft)
            'lee clave
            strLinea = objStreamReader.ReadLine
            objDesencriptado = FuncCls.DecryptPassword(strLinea)
            strLinea = objDesencriptado.ToString

            ' Nine ten-character fields start at 1, 11, 21 and so on up to 81, so the decrypted
            ' line must be at least 90 characters to fill them all.
            mPswUsr = Mid(strLinea, 1, 10).Trim
            mPswDoc = Mid(strLinea, 11, 10).Trim
            mPswSft = Mid(strLinea, 21, 10).Trim
            mPswUti = Mid(strLinea, 31, 10).Trim
            mPswSql = Mid(strLinea, 41, 10).Trim
            mPswBd = Mid(strLinea, 51, 10).Trim
            mPswSrv = Mid(strLinea, 61, 10).Trim
            mPswLic = Mid(strLinea, 71, 10).Trim
            mFecVal = Mid(strLinea, 81, 10).Trim

            ' Both URLs use mPswUsr as the user name. The first uses mPswSft as the password and
            ' the second uses mPswDoc.
            mstrPathSvrSqlSft = "http://" & mPswUsr & ":" & mPswSft & "@" & mSvr
            mstrUrl = "http://" & mPswUsr & ":" & mPswDoc & "@" & mSvr
            objStreamReader.Close()

        Catch ex As Exception
        End Try
    End Sub

    Private Sub Leer_StatusActivo()
        bolError = True
        strSvrSqlCnx = mSvr & ",1433"

        Try
            ' The license key is the SS key and the PC license run together, e.g. "123456" and
            ' "000001" give "123456000001".
            strLic = "SELECT * FROM AutLicencias WHERE AutLicencias_Cve = " & PreparaStr(modClaveLicencia & modLicPc)
            cmdLic = New SqlClient.SqlCommand(strLic, cnnBDAut)
            dapLic.SelectCommand = New SqlClient.SqlCommand(strLic, cnnBDAut)

            darLic = cmdLic.ExecuteReader
            If darLic.HasRows = True Then
                If darLic.Read Then
                    Try
                        ' Reads column 1, the second column, as a 16-bit integer. If it is null or
                        ' of another type, the status falls back to "0".
                        mSta = darLic.GetInt16(1).ToString
                    Catch ex As Exception
                        mSta = "0"
                    End Try
                    bolError = False
                End If
            End If

        Catch ex As Exception
            ' A query failure is logged through Grabar_Bitacoras with code 0 instead of being
            ' shown, and bolError stays True.
            Grabar_Bitacoras("No puede abrir la Base de Datos " & vbCr & cnnBDAut.Database, 0)
        Finally
            If cmdLic IsNot Nothing Then cmdLic.Dispose()
            If dapLic IsNot Nothing Then dapLic.Dispose()
            If darLic IsNot Nothing Then darLic.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Inserts or refreshes this machine's AutUso row, keyed by SS key, PC license and strSis, so
    ''' the row holds the last time it was seen.
    ''' </summary>
    Private Sub Verificar_Uso()
        'Rutina que identifica los equipo que están actiovs

        'se define una tabla en la autorización en donde se identifique que equipos están activos
        'Primero se identifica si ya existe por la llave de servicio
        bolExisteUso = False
        Try
            ' A failed lookup is swallowed, which leaves bolExisteUso False and sends the flow to
            ' the INSERT branch.
            strLic = "SELECT * FROM AutUso WHERE AutUso_LicSie = " & PreparaStr(modClaveLicencia) & _
                    " AND AutUso_LicPc = " & PreparaStr(modLicPc) & _
                    " AND AutUso_Sis = " & PreparaStr(strSis)
            cmdLic = New SqlClient.SqlCommand(strLic, cnnBDAut)
            dapLic.SelectCommand = New SqlClient.SqlCommand(strLic, cnnBDAut)

            darLic = cmdLic.ExecuteReader
            If darLic.HasRows = True Then
                If darLic.Read Then
                    bolExisteUso = True
                End If
            End If

        Catch ex As Exception
        Finally
            If cmdLic IsNot Nothing Then cmdLic.Dispose()
            If dapLic IsNot Nothing Then dapLic.Dispose()
            If darLic IsNot Nothing Then darLic.Close()
        End Try

        Select Case bolExisteUso
            Case False
                Try
                    'hay que dar de alta el equipo
                    strLic = "INSERT INTO AutUso VALUES (" & PreparaStr(modClaveLicencia) & "," _
                                                                  & PreparaStr(modLicPc) & "," _
                                                                  & PreparaStr(strSis) & "," _
                                                                  & PreparaStr(Format(Now, "yyyyMMdd HH:mm:ss").ToString) & ")"
                    dapLic.InsertCommand = New SqlClient.SqlCommand(strLic, cnnBDAut)

                    cmdLic = New SqlClient.SqlCommand(strLic, cnnBDAut)
                    cmdLic.ExecuteNonQuery()

                Catch ex As Exception
                Finally
                    dapLic.Dispose()
                End Try

            Case True
                Try
                    'hay que actualizar la fecha 
                    strLic = "UPDATE AutUso SET AutUso_Fec = " & PreparaStr(Format(Now, "yyyyMMdd HH:mm:ss").ToString) & _
                                " WHERE AutUso_LicSie = " & PreparaStr(modClaveLicencia) & _
                                " AND AutUso_LicPc = " & PreparaStr(modLicPc) & _
                                " AND AutUso_Sis = " & PreparaStr(strSis)
                    dapLic.UpdateCommand = New SqlClient.SqlCommand(strLic, cnnBDAut)

                    cmdLic = New SqlClient.SqlCommand(strLic, cnnBDAut)
                    cmdLic.ExecuteNonQuery()

                Catch ex As Exception
                    dapLic.Dispose()
                End Try
        End Select

    End Sub


    ''' <summary>
    ''' Builds the SierraDocs\Pdv\Botones\Cuadrados tree, places the 39.bmp and 40.bmp button images
    ''' there, and ensures the \Pos and \TrfRfc folders on the current drive.
    ''' </summary>
    Private Sub Crear_Carpetas()
        'Rutima que crea los foder que requiere el sprinter
        'SierraDocs\Pdv\Registros
        strFue = Mid(CurDir(), 1, 2) & "\SierraDocs"
        If Directory.Exists(strFue) = False Then
            Try
                Directory.CreateDirectory(strFue)
            Catch ex As Exception

            End Try
        End If

        ' Subfolders and images are set up inside this block only when Pdv did not exist yet.
        strFue = Mid(CurDir(), 1, 2) & "\SierraDocs\Pdv"
        If Directory.Exists(strFue) = False Then
            Try
                Directory.CreateDirectory(strFue)

                'Botones
                strFue = Mid(CurDir(), 1, 2) & "\SierraDocs\Pdv\Botones"
                If Directory.Exists(strFue) = False Then
                    Try
                        Directory.CreateDirectory(strFue)
                    Catch ex As Exception
                    End Try
                End If

                strFue = Mid(CurDir(), 1, 2) & "\SierraDocs\Pdv\Botones\Cuadrados"
                If Directory.Exists(strFue) = False Then
                    Try
                        Directory.CreateDirectory(strFue)
                    Catch ex As Exception
                    End Try
                End If

                str1 = strPF & "\Utilerias SIERRA\Utilerias de Base de Datos SQL\39.bmp"
                str2 = Mid(CurDir(), 1, 2) & "\SierraDocs\Pdv\Botones\Cuadrados\39.bmp"
                Try
                    FileSystem.FileCopy(str1, str2)
                Catch ex As Exception
                End Try

                str1 = strPF & "\Utilerias SIERRA\Utilerias de Base de Datos SQL\40.bmp"
                str2 = Mid(CurDir(), 1, 2) & "\SierraDocs\Pdv\Botones\Cuadrados\40.bmp"
                Try
                    FileSystem.FileCopy(str1, str2)
                Catch ex As Exception
                End Try

            Catch ex As Exception
            End Try
        End If

        'se copian
        strFue = Mid(CurDir(), 1, 2) & "\SierraDocs\Pdv\Botones\Cuadrados\39.bmp"
        If File.Exists(strFue) = False Then
            str1 = strPF & "\Utilerias SIERRA\Utilerias de Base de Datos SQL\39.bmp"
            str2 = Mid(CurDir(), 1, 2) & "\SierraDocs\Pdv\Botones\Cuadrados\39.bmp"
            Try
                FileSystem.FileCopy(str1, str2)
            Catch ex As Exception
            End Try
        End If

        strFue = Mid(CurDir(), 1, 2) & "\SierraDocs\Pdv\Botones\Cuadrados\40.bmp"
        If File.Exists(strFue) = False Then
            str1 = strPF & "\Utilerias SIERRA\Utilerias de Base de Datos SQL\40.bmp"
            str2 = Mid(CurDir(), 1, 2) & "\SierraDocs\Pdv\Botones\Cuadrados\40.bmp"
            Try
                FileSystem.FileCopy(str1, str2)
            Catch ex As Exception
            End Try
        End If

        ' The same \Pos and \TrfRfc folders are also created by Validar_CarpetaPos and
        ' Validar_CarpetaTrf from their own path fields, and whichever runs first creates them.
        strFue = Mid(CurDir(), 1, 2) & "\Pos"
        If Directory.Exists(strFue) = False Then
            Try
                Directory.CreateDirectory(strFue)
            Catch ex As Exception
            End Try
        End If

        strFue = Mid(CurDir(), 1, 2) & "\TrfRfc"
        If Directory.Exists(strFue) = False Then
            Try
                Directory.CreateDirectory(strFue)
            Catch ex As Exception
            End Try
        End If


    End Sub


End Class
