Public Class frmMySqlConfig
    Inherits Form

End Class
