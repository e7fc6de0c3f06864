Imports System.Data.SqlClient

Partial Public Class claActBDRfc

    Private cnnBDRFC As New SqlConnection
    Private cnnBDRfcCiu As New SqlConnection
    Private cnnBDRfcPrm As New SqlConnection
    Private modstrcnnBDRfc As String
    Private bolDllAutVersion As Boolean
    Private strDllMsg As String

    'Variables de CLIENTES DB
    Private dapClientes As New SqlDataAdapter
    Private davClientes As New DataView
    Private cmdClientes As New SqlCommand
    Private darClientes As SqlDataReader
    Private dasClientes As New DataSet
    Private strClientes As String

    ''Variable de CIUDADES DB
    Private dapCiudades As New SqlDataAdapter
    Private dasCiudades As New DataSet
    Private cmdCiudades As New SqlCommand
    Private darCiudades As SqlDataReader
    Private strCiudades As String

    ''Variables de BANCOS DB
    Private dapBco As New SqlDataAdapter

    ''Variables de VERSION DB
    Private dapVersion As New SqlDataAdapter
    Private dasVersion As New DataSet
    Private cmdVersion As New SqlCommand
    Private darVersion As SqlDataReader
    Private strVersion As String
    Private strVector As String
    Private strVectorZero As String

    ''Variables de RFC DB
    Private dapRfc As New SqlDataAdapter

    ''Variables de DICCIONARIO DB
    Private strDatos As String
    Private cmdDatos As New SqlCommand
    Private dapDatos As New SqlDataAdapter

    ''Variables generales
    Private intVer As Integer
    Private intKont As Integer
    Private intI As Integer
    Private bolError As Boolean
    Private bolExisteRegistro As Boolean
    Private dr1 As DataRow

    ''Variables para conversion Ciudades y estados
    Private strCiu As String
    Private strClave As String = "0001"
    Private strPrm As String = "0001"
    Private strCiuX As String
    Private strEdoX As String
    Private strPaiX As String

    ''Variables para conversion catalogo FormaPago
    Private strCve As String
    Private strDes As String

    ''Variables manejo de archivos
    Private strArch As String
    Private strLinea As String

    ''Variables para derivar PF al RFC
    Private strPF As String
    Private strNom As String
    Private strRfc As String

    ''Variables para conversion cat. Bancos
    Private strCveBcoSat As String
    Private strRfcBco As String

    ''' <summary>
    ''' Sets strPF to the program files folder, runs the version check, and returns bolError as
    ''' text.
    ''' </summary>
    Public Function AutVerRfc(ByVal modstrcnnBDRfcIn As String) As String

        ''Se checa la version de la plataforma de WINDOWS
        strPF = Environment.GetEnvironmentVariable("processor_architecture")
        ' The comparison is exact and case-sensitive; any other value, including an unset
        ' variable, takes the Else branch.
        If strPF = "AMD64" Then
            strPF = Environment.GetEnvironmentVariable("programfiles(x86)")
        Else
            strPF = Environment.GetEnvironmentVariable("programfiles")
        End If

        ' The connection string must be stored before Verifica_Version runs, because it takes no
        ' arguments and can only read it from this field.
        modstrcnnBDRfc = modstrcnnBDRfcIn
        Call Verifica_Version()
        bolDllAutVersion = bolError
        ' CStr of a Boolean gives "True" or "False", so callers receive the check result as text
        ' rather than as a Boolean.
        Return CStr(bolDllAutVersion)

    End Function

    ''' <summary>
    ''' Lee el vector de RfcVersion y lo valida. Solo con el vector vigente se ponen al dia las
    ''' tablas y los catalogos; al terminar, bolError queda con el resultado de la validacion.
    ''' </summary>
    Private Sub Verifica_Version()
        'Leer la tabla de version; sin tabla o sin registro la base no puede operar
        Leer_TablaVersion()
        If bolError Then
            Exit Sub
        End If
        'Validar el vector de version
        Validar_Version()
        If bolError Then
            Exit Sub
        End If

        'Parametros sin regimen fiscal, forma y metodo de pago en texto (strClave = "0001")
        If Contar_Registros("RfcParametros", "RfcParametros_ClaveParametros = @Clave AND RfcParametros_RegFisTxt IS NULL") > 0 Then
            Grabar_Parametros2()
        End If
        'Facturas sin tipo de factura
        If Contar_Registros("RfcFacturas", "RfcFacturas_TipFac IS NULL") > 0 Then
            Actualizar_Facturas()
        End If

        'Catalogos del SAT: se crean y se cargan mientras esten vacios
        Try
            If Contar_Registros("RfcCatSat") = 0 Then
                Crear_CatalogoProductosSat()
            End If
        Catch ex As Exception
        End Try
        Try
            If Contar_Registros("RfcUniSat") = 0 Then
                Crear_CatalogoUnidadesSat()
            End If
        Catch ex As Exception
        End Try
        Try
            If Contar_Registros("RfcSatBan") = 0 Then
                Alta_CatBanSat()
            End If
            Actualizar_BcoSat()
        Catch ex As Exception
        End Try
        Try
            If Contar_Registros("RfcPaiSat") = 0 Then
                Alta_PaisesSat()
            End If
        Catch ex As Exception
        End Try
        Try
            If Contar_Registros("WebMpa") = 0 Then
                Crear_Mpa()
            End If
        Catch ex As Exception
        End Try

        'Ciudad, estado y pais de los clientes segun su clave de ciudad
        Try
            Actualizar_Clientes()
        Catch ex As Exception
        End Try

        'Los errores de la puesta al dia no cambian el resultado de la validacion
        bolError = False
    End Sub

    ''' <summary>
    ''' Cuenta los registros de strTabla que cumplen strCondicion (@Clave toma strClave). Una tabla
    ''' que no existe, o cualquier error, cuenta 0.
    ''' </summary>
    Private Function Contar_Registros(ByVal strTabla As String, Optional ByVal strCondicion As String = "") As Integer
        Dim cnnCuenta As New SqlConnection
        Dim cmdCuenta As SqlCommand = Nothing
        Try
            cnnCuenta.ConnectionString = modstrcnnBDRfc
            cnnCuenta.Open()
            strDatos = "SELECT COUNT(*) FROM " & strTabla
            If strCondicion <> "" Then
                strDatos = strDatos & " WHERE " & strCondicion
            End If
            cmdCuenta = New SqlCommand(strDatos, cnnCuenta)
            If strCondicion.Contains("@Clave") Then
                cmdCuenta.Parameters.AddWithValue("@Clave", strClave)
            End If
            Contar_Registros = CInt(cmdCuenta.ExecuteScalar)
        Catch ex As Exception
            Contar_Registros = 0
        Finally
            If Not cmdCuenta Is Nothing Then
                cmdCuenta.Dispose()
            End If
            cnnCuenta.Close()
            cnnCuenta.Dispose()
        End Try
    End Function

End Class
