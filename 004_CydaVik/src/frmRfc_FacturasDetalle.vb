Partial Public Class frmRfc_FacturasDetalle
    Inherits System.Windows.Forms.Form

End Class
