''' <summary>
''' Holds the system name that frmAguarde uses as its window title.
''' </summary>
Public Module modLocal
    Public strNomeSistema As String
End Module
