Public Class FrmListRazaoBanco
    Inherits Form

End Class
