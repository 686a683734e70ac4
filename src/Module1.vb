'Módulo importado por frmExportacaoSPEDContab.vb.
Module Module1
End Module
