''' <summary>Situação das contas no relatório de contas a pagar (índice da lista da tela).</summary>
Public Enum StatusConta
    Todos = 0
    Quitados = 1
    AQuitar = 2
End Enum
