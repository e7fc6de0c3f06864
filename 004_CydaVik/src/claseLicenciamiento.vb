''' <summary>
''' The licence of the program.
''' Leer_servidor gives the SQL Server the program works with, before Define_conexion builds the
''' connection strings: this machine's own server ("(local)", which InstRfc.txt or InstRfcCli.txt
''' then replace in Leer_Instancias), reached as sa with the SQL password of ss.dat (mPswSql, read
''' just before by Leer_SsDat), and modAccBd "010010" (server and program on this machine).
''' Autoriza_Licencia asks the maker's licence server whether the licence (ClaveLicencia,
''' NombreFiscal, Codigo, Sistema) is authorised. That server cannot be reached here and nothing
''' else can vouch for a licence, so it refuses: bolAutorizaLicencia = False.
''' </summary>
Public Class claseLicenciamiento
    Public ClaveLicencia As String
    Public NombreFiscal As String
    Public Codigo As String
    Public Sistema As String
    Public bolAutorizaLicencia As Boolean

    Public Sub Leer_servidor()
        modSvrSql = "(local)"
        modNomSvrSql = Environment.MachineName
        modPswSql = mPswSql
        modAccBd = "010010"
    End Sub

    Public Sub Autoriza_Licencia()
        bolAutorizaLicencia = False
    End Sub
End Class
