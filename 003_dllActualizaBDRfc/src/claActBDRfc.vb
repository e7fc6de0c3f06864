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

End Class
