Partial Class frmLanctoReceber
    Inherits System.Windows.Forms.Form

End Class
