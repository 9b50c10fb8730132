Public Class FrmConciliacaoFinac
    Inherits Form

End Class
