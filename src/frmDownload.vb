''' <summary>
''' Andamento de um download (assistência remota): frmPrincipal passa ProgressBar1, Label1 (o
''' arquivo) e Label2 (os bytes) a AutoUpdate.DownloadFile e fecha o formulário no fim.
''' </summary>
Public Class frmDownload

End Class
