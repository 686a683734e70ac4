''' <summary>Menu principal do sistema (frmPrincipal.menuPrincipal).</summary>
Public Class MenuStripEx
    Inherits MenuStrip
End Class
