Imports System.IO
Imports Galnelia.Comum
Imports Galnelia.Estacionamento

''' <summary>
''' The station's lists: the WPF combos can't be shown under Mono, so each is followed through its
''' markup (what the combo shows and where its items come from) and the query that fills it.
''' </summary>
Partial Public Class EstacaoTests

    ''' <summary>The element of the station's XAML file with that Name (or x:Name).</summary>
    Private Shared Function ElementoXaml(ByVal arquivo As String, ByVal nome As String) As Xml.Linq.XElement
        Dim caminho = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", "..", "001_GalneliaEstacionamentoEstacao", "src", arquivo)
        Return Xml.Linq.XDocument.Load(caminho).Descendants().Single(Function(e) e.Attributes().Any(Function(a) a.Name.LocalName = "Name" AndAlso a.Value = nome))
    End Function

    ''' <summary>
    ''' frmLOGIN: Loaded puts the stations' table in the combo's DataContext, whose rows are the
    ''' combo's items ({Binding}), shown by "nome" with "id" as the value; OK takes that station.
    ''' </summary>
    <Fact>
    Public Sub LoginListaAsEstacoesDaTabela()
        Assert.Equal("{Binding}", ElementoXaml("frmLOGIN.xaml", "cboESTACAO").Attribute("ItemsSource")?.Value)

        Dim lista As DataTable = New Consultas(_banco.Sessao).RetornaTabela("select id, nome from estacoes order by nome")
        Dim linha = lista.Rows.Cast(Of DataRow).Single(Function(r) r("nome").ToString = _banco.DadosEstacao.Nome)
        Dim escolhida As New Estacoes.stuESTACAO
        Assert.True(New Estacoes(_banco.Sessao).LocalizarEstacao(CInt(linha("id")), escolhida))
        Assert.Equal(_banco.DadosEstacao.ID, escolhida.ID)
    End Sub

    ''' <summary>
    ''' PaymentFieldsControl.PreencherComboConvenios: "Nenhum" and each agreement of the table as
    ''' DadosComboBox items (Descricao, Valor = id), which show their Valor unless the combo shows Descricao.
    ''' </summary>
    <Fact>
    Public Sub PagamentoListaConveniosPeloNome()
        Assert.Equal("Descricao", ElementoXaml("PaymentFieldsControl.xaml", "cboConvenio").Attribute("DisplayMemberPath")?.Value)

        Assert.Equal(Convenios.ResultadoGravacaoConvenio.OK, New Convenios(_banco.Sessao).IncluirConvenio(
            New Convenios.DadosConvenio With {.Descricao = "Loja Azul", .Tipo = Convenios.TipoConvenio.Percentual, .Valor = "10"}))
        Dim lista = modPUBLICO.Cria_Database(_banco.Sessao).RetornaTabela("select id, descricao from convenios order by descricao", 0)
        Assert.Contains("Loja Azul", lista.Rows.Cast(Of DataRow).Select(Function(r) r("Descricao").ToString))
    End Sub

End Class
