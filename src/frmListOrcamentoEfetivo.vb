Public Class frmListOrcamentoEfetivo
    Inherits Form

End Class
