''' <summary>
''' Consulta del catálogo de países del SAT (RfcPaiSat): el país elegido (doble clic o Enter) deja
''' su clave en mPaiSat y su nombre en mNomPaiSat. Cerrar sin elegir deja mPaiSat vacío.
''' </summary>
Public Class frmRfc_ConsultarPaiSat
    Inherits frmRfc_ConsultarCatProdSat

    Public Sub New()
        MyBase.New()
        Me.Name = "frmRfc_ConsultarPaiSat"
        Me.Text = "Sistema de Facturación - Países SAT"
    End Sub

    Protected Overrides ReadOnly Property strConsulta() As String
        Get
            Return "SELECT * FROM RfcPaiSat ORDER BY RfcPaiSat_Cve"
        End Get
    End Property

    Protected Overrides Sub Limpia_campos()
        mPaiSat = ""
        mNomPaiSat = ""
    End Sub

    Protected Overrides Sub Asigna_seleccion(ByVal drvSel As DataRowView)
        mPaiSat = Texto(drvSel, 0)
        mNomPaiSat = Texto(drvSel, 1)
    End Sub
End Class
