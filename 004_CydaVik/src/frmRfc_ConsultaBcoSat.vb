''' <summary>
''' Consulta de bancos del catálogo del SAT (RfcSatBan): el banco elegido (doble clic o Enter)
''' deja su clave en mCveBcoSat y, según mBco, su nombre y RFC en mNomBcoEmi/mRfcBcoEmi (0,
''' banco ordenante) o en mNomBcoRec/mRfcBcoRec (1, banco beneficiario). Cerrar sin elegir deja
''' mCveBcoSat vacío. Las columnas se leen por posición como en Leer_BancoSat: 0 clave, 1 nombre,
''' 3 RFC.
''' </summary>
Public Class frmRfc_ConsultaBcoSat
    Inherits frmRfc_ConsultarCatProdSat

    Public Sub New()
        MyBase.New()
        Me.Name = "frmRfc_ConsultaBcoSat"
        Me.Text = "Sistema de Facturación - Bancos SAT"
    End Sub

    Protected Overrides ReadOnly Property strConsulta() As String
        Get
            Return "SELECT * FROM RfcSatBan ORDER BY RfcSatBan_Cve"
        End Get
    End Property

    Protected Overrides Sub Limpia_campos()
        mCveBcoSat = ""
    End Sub

    Protected Overrides Sub Asigna_seleccion(ByVal drvSel As DataRowView)
        mCveBcoSat = Texto(drvSel, 0)
        If mBco = 1 Then
            mNomBcoRec = Texto(drvSel, 1)
            mRfcBcoRec = Texto(drvSel, 3)
        Else
            mNomBcoEmi = Texto(drvSel, 1)
            mRfcBcoEmi = Texto(drvSel, 3)
        End If
    End Sub
End Class
