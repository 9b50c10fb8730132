Public Class frmMySqlRestore
    Inherits Form

End Class
