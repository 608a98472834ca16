''' <summary>
''' Quem criou e quem alterou um registro, e quando (colunas criacao_usu_id, criacao_data,
''' alteracao_usu_id, alteracao_data). AlteracaoData = Nothing: nunca alterado.
''' </summary>
Public Structure ControleDeRegistro
    Public CriacaoIDUsuario As Integer
    Public CriacaoData As Date
    Public AlteracaoIDUsuario As Integer
    Public AlteracaoData As Date
End Structure
