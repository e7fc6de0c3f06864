''' <summary>
''' The PC licence of this machine: Leer_LicenciaMac sets mLicPc to the code of its first network
''' adapter that is up (claseMacAdr), "" when it has none. The start form compares it with the PC
''' code authorised in the licence file (mLicAutPc) and refuses any difference.
''' </summary>
Public Class claseLeerLicMacAdr
    Public Sub Leer_LicenciaMac()
        claseMacAdr.Llenar_LicMacAdr(False)
        mLicPc = modLicMacAdr(1)
    End Sub
End Class
