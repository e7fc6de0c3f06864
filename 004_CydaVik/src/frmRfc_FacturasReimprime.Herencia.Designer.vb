Partial Class frmRfc_FacturasReimprime
    Inherits System.Windows.Forms.Form

End Class
