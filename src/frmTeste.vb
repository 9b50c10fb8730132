Public Class frmTeste
    Inherits Form

End Class
