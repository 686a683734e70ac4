'Módulo importado por frmExportacaoSPEDContab.Procedimentos.vb.
Module Fabrica
End Module
