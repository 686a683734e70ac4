Public Class frmDownload
    Inherits Form
    Friend WithEvents ProgressBar1 As New ProgressBar
    Friend WithEvents Label1 As New Label
    Friend WithEvents Label2 As New Label
End Class
