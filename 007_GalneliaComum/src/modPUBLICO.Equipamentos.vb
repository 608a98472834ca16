Imports System.Net
Imports System.Net.Sockets
Imports Galnelia.DBA

' Funções de modPUBLICO usadas pela comunicação com os equipamentos (ControliD, comunicação
' offline): listas em partes, bloqueio financeiro, nível de acesso da pessoa, tipo do sistema e IP local.
Partial Public Module modPUBLICO

    ''' <summary>Tipos de equipamento (equipamentos.tipo) como o visualizador de acessos os nomeia.</summary>
    Public Enum TIPO_EQUIPAMENTOS As Integer
        VisuDeAcesso = TipoEquipamento.VisuDeAcesso
    End Enum

    ''' <summary>Divide a lista em partes de no máximo "tamanho" itens, na ordem (ex.: 250 em 100 dá 100, 100, 50).</summary>
    Public Function DividirLista(Of T)(ByVal lista As IEnumerable(Of T), ByVal tamanho As Integer) As List(Of List(Of T))
        Dim itens = lista.ToList()
        Dim partes As New List(Of List(Of T))
        For i = 0 To itens.Count - 1 Step tamanho
            partes.Add(itens.GetRange(i, Math.Min(tamanho, itens.Count - i)))
        Next
        Return partes
    End Function

    ''' <summary>
    ''' Linhas de "dados" (coluna id = pessoa) das pessoas com conta a receber não quitada e
    ''' vencida antes de hoje.
    ''' </summary>
    Public Function BuscarListaPessoasBloqueadoFinanceiro(ByVal dados As DataTable, ByVal Sessao As Sessao) As List(Of DataRow)
        Dim banco As IDBConnection = Cria_Database(Sessao)
        banco.PreparaSelectComando("SELECT DISTINCT pessoa_id FROM contas_receber WHERE quitado = @quitado AND vencimento < @hoje AND pessoa_id IS NOT NULL")
        banco.Insere_Parametro("@quitado", False, TiposCampos.Booleano)
        banco.Insere_Parametro("@hoje", Date.Today, TiposCampos.Data)

        Dim devedores As New HashSet(Of Integer)
        Using tabela As DataTable = banco.RetornaSelectComando()
            For Each linha As DataRow In tabela.Rows
                devedores.Add(Convert.ToInt32(linha("pessoa_id")))
            Next
        End Using

        Return dados.Rows.Cast(Of DataRow).Where(Function(x) devedores.Contains(Convert.ToInt32(x("id")))).ToList()
    End Function

    ''' <summary>Nível de acesso da pessoa (pessoas.nivel_id); sem nível, o nível 1.</summary>
    Public Function RetornaNivelIDPorPessoaEquipamento(ByVal PessoaID As Integer, ByVal EquipamentoID As Integer, ByVal Sessao As Sessao) As Integer
        Dim banco As IDBConnection = Cria_Database(Sessao)
        banco.PreparaSelectComando("SELECT nivel_id FROM pessoas WHERE id = @id")
        banco.Insere_Parametro("@id", PessoaID, TiposCampos.Int32Type)
        Using tabela As DataTable = banco.RetornaSelectComando()
            If tabela.Rows.Count > 0 AndAlso Not IsDBNull(tabela.Rows(0)("nivel_id")) Then Return Convert.ToInt32(tabela.Rows(0)("nivel_id"))
        End Using
        Return 1
    End Function


    Public Function EhAcademia(ByVal Sessao As Sessao) As Boolean
        Return Sessao.TipoSistema = TiposSistema.AcademiaNet
    End Function

    ''' <summary>Primeiro endereço IPv4 desta máquina que não seja o de loopback; sem rede, 127.0.0.1.</summary>
    Public Function RetornaIPLocal() As String
        Try
            For Each endereco In Dns.GetHostAddresses(Dns.GetHostName())
                If endereco.AddressFamily = AddressFamily.InterNetwork AndAlso Not IPAddress.IsLoopback(endereco) Then Return endereco.ToString()
            Next
        Catch ex As SocketException
        End Try
        Return "127.0.0.1"
    End Function

    ''' <summary>
    ''' Modelos que as telas de digitais comparam com equipamentos.tipo fora da numeração de
    ''' TipoEquipamento: o Inner de QR code e barras não é modelo do catálogo, então nenhum
    ''' equipamento cadastrado tem este tipo.
    ''' </summary>
    Public Enum TiposEquipamentos As Integer
        INNER_QRCODE_BARRAS = -1
    End Enum

End Module
