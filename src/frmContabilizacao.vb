Public Class frmContabilizacao
    Inherits Form
    Friend txtCodigoPrincipal As New TextBox
    Friend txtValorCusto As New TextBox
    Friend dtDataLancamento As New DateTimePicker
    Friend txtDescricaoHistorico As New TextBox
    Friend LblStatus As New Label
End Class
