Partial Class frmKio_Kiosco
    Inherits System.Windows.Forms.Form

    Friend WithEvents lblUnidad As System.Windows.Forms.Label
    Friend WithEvents btnProp As System.Windows.Forms.Button
End Class
