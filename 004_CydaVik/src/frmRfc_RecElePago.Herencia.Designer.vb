Partial Class frmRfc_RecElePago
    Inherits System.Windows.Forms.Form

End Class
