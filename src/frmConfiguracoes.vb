Public Class frmConfiguracoes
    Inherits Form

End Class
