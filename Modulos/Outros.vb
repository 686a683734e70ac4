' Módulos da biblioteca que alguns formulários importam sem usar nenhum membro
' (frmRelBalancete.Processar.vb: funcoes, Relatorio_XLS, Relatorio_CSV, Arquivos; frmRelPlanoContas.vb:
' modLocal). Só precisam existir.

Public Module funcoes
End Module

Public Module Relatorio_XLS
End Module

Public Module Relatorio_CSV
End Module

Public Module Arquivos
End Module

Public Module modLocal
End Module
