''' <summary>Barra de ferramentas dos formulários (uma ToolStrip; frmImportacaoContabAntigo trata seu ItemClicked).</summary>
Public Class ToolStripEx
    Inherits ToolStrip

    Public Sub New()
        MyBase.New()
    End Sub

End Class
