Partial Class frmBukkenEnt
    Inherits System.Windows.Forms.Form

End Class
