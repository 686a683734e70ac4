'Módulo importado por frmExportacaoSPEDContab.2.vb.
Module Fabrica
End Module
