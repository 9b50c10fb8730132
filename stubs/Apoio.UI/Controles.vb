' Stand-in for the maker's UI library Apoio.UI (not available here): its controls and module, with only the
' members the program uses.
Public Class DateTimePickerEx
    Inherits DateTimePicker
End Class

Public Class MenuStripEx
    Inherits MenuStrip
End Class

Public Module modLocal
    Public strNomeSistema As String = ""
End Module
