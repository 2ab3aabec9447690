' Declares shared configuration key names as string constants, so code that reads or saves these
' settings uses one spelling.
Imports Galnelia.DBA
Imports Galnelia.Comum
Friend Module modPUBLICO
    Public Const CONFIG_Sugestao_Quantidade_Digitos As String = "Sugestao_Quantidade_Digitos"
    Public Const CONFIG_Sugestao_Copiar_N_Folha As String = "Sugestao_Copiar_N_Folha"
    Public Const CONFIG_ExibirNFolhaDisplay As String = "ExibirNFolhaDisplay"
End Module
