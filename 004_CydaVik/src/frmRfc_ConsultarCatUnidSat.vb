''' <summary>
''' Consulta del catálogo de unidades de medida del SAT (vwUniSat): la unidad elegida (doble clic
''' o Enter) queda en mClave y su descripción en mClaveDes. Cerrar sin elegir deja mClave vacío.
''' </summary>
Public Class frmRfc_ConsultarCatUnidSat
    Inherits frmRfc_ConsultarCatProdSat

    Public Sub New()
        MyBase.New()
        Me.Name = "frmRfc_ConsultarCatUnidSat"
        Me.Text = "Sistema de Facturación - Unidades SAT"
    End Sub

    Protected Overrides ReadOnly Property strConsulta() As String
        Get
            Return "SELECT aCve, aDes FROM vwUniSat ORDER BY aCve"
        End Get
    End Property
End Class
