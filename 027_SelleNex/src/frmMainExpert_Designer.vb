Partial Class frmMainExpert
    Inherits System.Windows.Forms.Form

End Class
