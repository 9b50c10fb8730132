Public Class frmListPrevisaoOrcamentoPagto
    Inherits Form

End Class
