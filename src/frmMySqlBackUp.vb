Public Class frmMySqlBackUp
    Inherits Form

End Class
