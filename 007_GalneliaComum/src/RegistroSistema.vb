Imports System.IO
Imports System.Text
Imports Galnelia.DBA
Imports QRCoder

''' <summary>
''' Registro (licença) do sistema: configuração do registro, contador de acessos sem registro e
''' empresas pendentes (tabela registro_sistema_config e config xPERMITIDO).
''' O esquema das chaves de registro não existe aqui: nenhuma chave é aceita e o registro online
''' é recusado, então o sistema segue não registrado, com o contador de acessos valendo.
''' </summary>
Public Class RegistroSistema

    Public Const ACESSOS_PERMITIDOS_PADRAO As Integer = 40
    Public Const ACESSOS_LIBERACAO_EXTRA As Integer = 40

    Public Enum ModalidadeRegistro
        Normal = 0
        Mensalidade = 1
        Anuidade = 2
        Avaliacao = 3
    End Enum

    Public Enum SituacoesRegistro
        OK = 0
        DataAlterada
        ErroUsandoDLL
        ErroConexaoBanco
        NaoConfigurado
        LimiteEmpresas
        LimitePessoas
        LimiteVisitantes
        Expirado
        LimiteRegistros
    End Enum

    Public Enum ResultadoRegistroOnline
        Registrado = 0
        EmailBranco
        EmailInvalido
        SenhaeBranco
        SenhaInvalida
        CopiaInvalido
        OBSInvalido
        LoginNaoEncontrado
        ConfigInvalida
        ProcessoCancelado
        ErroInesperado
    End Enum

    ''' <summary>Limite do registro (gravado em quantidade_pessoas).</summary>
    Public Enum TiposQuantidadesPessoas As Byte
        LimiteEmpresas = 0
    End Enum

    Private m_sessao As Sessao
    Private m_cancelarOnline As Boolean

    Public Sub New(ByVal Sessao As Sessao)
        m_sessao = Sessao
    End Sub

    Public Sub New(ByVal Sessao As Sessao, ByVal VersaoMaior As Short, ByVal VersaoMenor As Short, ByVal VersaoBuild As Short)
        m_sessao = Sessao
    End Sub

#Region "Configuração"

    Private Function LeConfig() As DataRow
        Using dt As DataTable = Cria_Database(m_sessao).RetornaTabela("select * from registro_sistema_config", 1)
            If dt.Rows.Count = 0 Then Return Nothing
            Return dt.Rows(0)
        End Using
    End Function

    Private Sub GravaConfig(ByVal campos As Dictionary(Of String, Object))
        Dim db As IDBConnection = Cria_Database(m_sessao)
        Dim existe As Boolean = LeConfig() IsNot Nothing
        If existe Then db.Inicia_Update("registro_sistema_config") Else db.Inicia_Insert("registro_sistema_config")
        For Each campo In campos
            db.Insere_Campo(campo.Key, If(campo.Value, DBNull.Value))
        Next
        db.Atualiza()
    End Sub

    ''' <summary>
    ''' Configuração do registro; False quando não há configuração gravada.
    ''' </summary>
    Public Function RetornaConfigRegistro(ByRef TipoQuantidade As TiposQuantidadesPessoas, ByRef NumeroEquipamentos As Integer,
                                          ByRef QuantidadePessoas As Integer, ByRef TemHD As Boolean, ByRef Validade As Date,
                                          ByRef Mini As Boolean, ByRef Modalidade As ModalidadeRegistro, ByRef DataBaseControleRecursos As String,
                                          Optional ByRef UsaAcessoNetApp As Boolean = False) As Boolean
        Dim r As DataRow = LeConfig()
        If r Is Nothing Then Return False
        TipoQuantidade = CType(Inteiro(r("quantidade_pessoas")), TiposQuantidadesPessoas)
        NumeroEquipamentos = Inteiro(r("n_equipamentos"))
        QuantidadePessoas = 0
        TemHD = True
        Validade = If(IsDBNull(r("validade")), Nothing, CDate(r("validade")))
        Mini = Not IsDBNull(r("mini")) AndAlso CBool(r("mini"))
        Modalidade = CType(Inteiro(r("modalidade")), ModalidadeRegistro)
        DataBaseControleRecursos = If(IsDBNull(r("data_base_controle_recursos")), "", r("data_base_controle_recursos").ToString)
        UsaAcessoNetApp = Not IsDBNull(r("usa_acessonet_app")) AndAlso CBool(r("usa_acessonet_app"))
        Return True
    End Function

    Public Function SalvarConfigRegistro(ByVal TipoQuantidade As TiposQuantidadesPessoas, ByVal NumeroEquipamentos As Integer,
                                         ByVal QuantidadePessoas As Integer, ByVal TemHD As Boolean, ByVal Validade As Date,
                                         ByVal Mini As Boolean, ByVal Modalidade As ModalidadeRegistro, ByVal DataBaseControleRecursos As String,
                                         Optional ByVal UsaAcessoNetApp As Boolean = False) As Boolean
        Try
            GravaConfig(New Dictionary(Of String, Object) From {
                {"quantidade_pessoas", CInt(TipoQuantidade)},
                {"n_equipamentos", NumeroEquipamentos},
                {"validade", If(Validade = Nothing, Nothing, CObj(Validade.Date))},
                {"mini", Mini},
                {"modalidade", CInt(Modalidade)},
                {"data_base_controle_recursos", If(String.IsNullOrEmpty(DataBaseControleRecursos) OrElse DataBaseControleRecursos.Contains("_"), Nothing, DataBaseControleRecursos)},
                {"usa_acessonet_app", UsaAcessoNetApp}})
            UsaMiniAcesso = Mini
            Return True
        Catch ex As Exception
            GravaErro(m_sessao, ex)
            Return False
        End Try
    End Function

    ''' <summary>Apaga a configuração do registro (é preciso configurar de novo).</summary>
    Public Sub LimparRegistro()
        GravaConfig(New Dictionary(Of String, Object) From {
            {"n_equipamentos", 0}, {"validade", Nothing}, {"modalidade", Nothing}, {"data_base_controle_recursos", Nothing}})
    End Sub

    ''' <summary>
    ''' Limite de equipamentos do registro: NEquipamentos vem da configuração do registro (0 sem
    ''' configuração, que não deixa cadastrar nenhum); com ContarEquipamentos, SistemaNEquips traz
    ''' quantas estações e equipamentos o sistema já tem (como em RetornaRegistrosPendentes).
    ''' </summary>
    Public Function RetornaConfigsDLL(ByVal ContarEquipamentos As Boolean) As Global.Galnelia.vhc.stuCONFIGS_REGISTRO
        Dim configs As New Global.Galnelia.vhc.stuCONFIGS_REGISTRO
        Dim r As DataRow = LeConfig()
        If r IsNot Nothing Then configs.NEquipamentos = Inteiro(r("n_equipamentos"))
        If ContarEquipamentos Then
            Dim db As IDBConnection = Cria_Database(m_sessao)
            For Each tabelaEquip As String In {"equipamentos", "estacoes"}
                Using dt = db.RetornaTabela("select count(*) from " & tabelaEquip)
                    configs.SistemaNEquips += CInt(dt.Rows(0)(0))
                End Using
            Next
        End If
        Return configs
    End Function

    ''' <summary>O registro sempre amarra o sistema ao disco.</summary>
    Public Function PermiteSemHD() As Boolean
        Return False
    End Function

    ''' <summary>Modalidade configurada; sem configuração, Avaliacao.</summary>
    Public Function RetornarTipoRegistro() As ModalidadeRegistro
        Dim r As DataRow = LeConfig()
        If r Is Nothing OrElse Inteiro(r("n_equipamentos")) = 0 OrElse IsDBNull(r("modalidade")) Then Return ModalidadeRegistro.Avaliacao
        Return CType(Inteiro(r("modalidade")), ModalidadeRegistro)
    End Function

    ''' <summary>
    ''' Registro por mensalidade ou anuidade que vence nos próximos 10 dias: True, com a data.
    ''' </summary>
    Public Function MostrarAvisoRegistroMensalidade(ByRef DataVencimento As String) As Boolean
        If Not m_sessao.EhSistemaRegistrado() Then Return False
        Dim r As DataRow = LeConfig()
        If r Is Nothing OrElse IsDBNull(r("validade")) Then Return False
        Dim modalidade = CType(Inteiro(r("modalidade")), ModalidadeRegistro)
        If modalidade <> ModalidadeRegistro.Mensalidade AndAlso modalidade <> ModalidadeRegistro.Anuidade Then Return False
        Dim validade As Date = CDate(r("validade"))
        If validade.Subtract(Today).TotalDays > 10 Then Return False
        DataVencimento = validade.ToString("dd/MM/yyyy")
        Return True
    End Function

    ''' <summary>
    ''' True quando o controle de recursos do registro (data base "yyyy/MM") cobre o recurso
    ''' lançado no mês informado ("yyyy/MM").
    ''' </summary>
    Public Function TestarControleRecursos(ByVal MesRecurso As String) As Boolean
        Dim r As DataRow = LeConfig()
        If r Is Nothing OrElse IsDBNull(r("data_base_controle_recursos")) Then Return False
        Return String.CompareOrdinal(r("data_base_controle_recursos").ToString, MesRecurso) >= 0
    End Function

#End Region

#Region "Acessos sem registro"

    ''' <summary>
    ''' Conta um acesso do sistema não registrado e guarda a data do acesso. DataAlterada quando
    ''' o relógio voltou para antes do último acesso num registro com validade.
    ''' </summary>
    Friend Function RegistraAcessoNaoRegistrado() As SituacoesRegistro
        Dim r As DataRow = LeConfig()
        Dim acessos As Integer = If(r Is Nothing, 0, Inteiro(r("acessos")))
        Dim situacao As SituacoesRegistro = SituacaoData(r)
        Dim ultima As Date = If(r Is Nothing OrElse IsDBNull(r("ultima_data")), Now, CDate(r("ultima_data")))
        GravaConfig(New Dictionary(Of String, Object) From {
            {"acessos", acessos + 1},
            {"ultima_data", If(Now > ultima, Now, ultima)}})
        Return situacao
    End Function

    Private Shared Function SituacaoData(ByVal r As DataRow) As SituacoesRegistro
        If r Is Nothing OrElse IsDBNull(r("validade")) OrElse IsDBNull(r("ultima_data")) Then Return SituacoesRegistro.OK
        If Now < CDate(r("ultima_data")) Then Return SituacoesRegistro.DataAlterada
        Return SituacoesRegistro.OK
    End Function

    ''' <summary>
    ''' Libera, uma única vez, mais 40 acessos: o limite (config xPERMITIDO, o código do primeiro
    ''' caractere) sobe 40.
    ''' </summary>
    Public Sub LiberarMais40Acessos()
        If JaLiberouMais40Acessos() Then Exit Sub
        Dim atual As String = m_sessao.LerConfig("xPERMITIDO")
        Dim limite As Integer = If(atual = "", ACESSOS_PERMITIDOS_PADRAO, AscW(atual))
        m_sessao.SalvarConfig("xPERMITIDO", ChrW(limite + ACESSOS_LIBERACAO_EXTRA).ToString)
        GravaConfig(New Dictionary(Of String, Object) From {{"liberou_mais_acessos", True}})
    End Sub

    Friend Function JaLiberouMais40Acessos() As Boolean
        Dim r As DataRow = LeConfig()
        Return r IsNot Nothing AndAlso Not IsDBNull(r("liberou_mais_acessos")) AndAlso CBool(r("liberou_mais_acessos"))
    End Function

#End Region

#Region "Empresas e chaves"

    ''' <summary>
    ''' Empresas a registrar (colunas id, n_estacoes, nome, registro: o número que identifica o
    ''' pedido de registro). Devolve a situação que impede o registro, ou OK.
    ''' </summary>
    Public Function RetornaRegistrosPendentes(ByRef Tabela As DataTable) As SituacoesRegistro
        Tabela = New DataTable("registros")
        Tabela.Columns.Add("id", GetType(Integer))
        Tabela.Columns.Add("n_estacoes", GetType(Integer))
        Tabela.Columns.Add("nome", GetType(String))
        Tabela.Columns.Add("registro", GetType(String))
        Try
            Dim r As DataRow = LeConfig()
            If SituacaoData(r) = SituacoesRegistro.DataAlterada Then Return SituacoesRegistro.DataAlterada
            Dim equipamentos As Integer = If(r Is Nothing, 0, Inteiro(r("n_equipamentos")))
            If equipamentos = 0 Then Return SituacoesRegistro.NaoConfigurado
            If Not IsDBNull(r("validade")) AndAlso CDate(r("validade")) < Today Then Return SituacoesRegistro.Expirado

            Dim db As IDBConnection = Cria_Database(m_sessao)
            Dim usados As Integer = 0
            For Each tabelaEquip As String In {"equipamentos", "estacoes"}
                Using dt = db.RetornaTabela("select count(*) from " & tabelaEquip)
                    usados += CInt(dt.Rows(0)(0))
                End Using
            Next
            If usados > equipamentos Then Return SituacoesRegistro.LimiteEmpresas

            Dim serial As String = Hex(Serial_HD(m_sessao.CaminhoApp)).PadLeft(8, "0"c)
            Using dt = db.RetornaTabela("select id, nome from empresas order by id")
                For Each empresa As DataRow In dt.Rows
                    Dim id As Integer = CInt(empresa("id"))
                    Tabela.Rows.Add(id, equipamentos, empresa("nome").ToString,
                                    String.Format("{0}-{1:0000}-{2:000}-{3}", serial, id, equipamentos, Inteiro(r("modalidade"))))
                Next
            End Using
            Return SituacoesRegistro.OK
        Catch ex As Exception
            GravaErro(m_sessao, ex)
            Return SituacoesRegistro.ErroConexaoBanco
        End Try
    End Function

    ''' <summary>
    ''' Registra a empresa com a chave informada. O esquema das chaves não existe aqui: nenhuma
    ''' chave é aceita.
    ''' </summary>
    Public Function RegistraSistema(ByVal EmpresaID As Integer, ByVal Chave As String) As Boolean
        GeraLog(m_sessao, LOG_CHAVE_RECUSADA, "Empresa " & EmpresaID.ToString)
        Return False
    End Function

    ''' <summary>Não há chaves gravadas a remover: só registra o pedido no log.</summary>
    Public Sub RemoverRegistro()
        GeraLog(m_sessao, LOG_REMOCAO_REGISTROS, "")
    End Sub

    ''' <summary>
    ''' Grava o arquivo de pedido de registro (.rse): uma linha "nome;registro" por empresa
    ''' pendente.
    ''' </summary>
    Public Function SalvarArquivoRSE(ByVal Arquivo As String) As Boolean
        Try
            Dim tabela As DataTable = Nothing
            If RetornaRegistrosPendentes(tabela) <> SituacoesRegistro.OK Then Return False
            Dim sb As New StringBuilder
            For Each linha As DataRow In tabela.Rows
                sb.AppendLine(linha("nome").ToString & ";" & linha("registro").ToString)
            Next
            File.WriteAllText(ConexaoBancoDeDados.CaminhoLocal(Arquivo), sb.ToString, Encoding.UTF8)
            Return True
        Catch ex As Exception
            GravaErro(m_sessao, ex)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Importa o arquivo de chaves (.cse). Nenhuma chave é aceita, então nada é importado.
    ''' </summary>
    Public Function ImportarArquivoCSE(ByVal Arquivo As String) As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Registro online: o servidor de registro do fabricante não está disponível, o registro é
    ''' recusado.
    ''' </summary>
    Public Function RegistroOnline(ByVal Email As String, ByVal Senha As String, ByVal Copia As String, ByVal Observacoes As String,
                                   ByVal TrocaComputador As Boolean, ByRef RetornoServidor As String) As ResultadoRegistroOnline
        m_cancelarOnline = False
        If String.IsNullOrWhiteSpace(Email) Then Return ResultadoRegistroOnline.EmailBranco
        If Not Email.Contains("@") Then Return ResultadoRegistroOnline.EmailInvalido
        If String.IsNullOrEmpty(Senha) Then Return ResultadoRegistroOnline.SenhaeBranco
        If m_cancelarOnline Then Return ResultadoRegistroOnline.ProcessoCancelado
        RetornoServidor = m_sessao.TraduzPalavra("Servidor de registro não disponível")
        Return ResultadoRegistroOnline.ErroInesperado
    End Function

    Public Sub CancelarRegistroOnline()
        m_cancelarOnline = True
    End Sub

    Public Function GeraQRCodeSimples(ByVal Dados As String) As Bitmap
        Using gerador As New QRCodeGenerator, conteudo = gerador.CreateQrCode(Dados, QRCodeGenerator.ECCLevel.Q), codigo As New QRCode(conteudo)
            Return codigo.GetGraphic(4)
        End Using
    End Function

    ''' <summary>QR code com o ícone do programa no centro (sem ícone, o simples).</summary>
    Public Function GeraQRCodeComLogotipo(ByVal Dados As String) As Bitmap
        Dim logo As Bitmap = Nothing
        Try
            logo = Icon.ExtractAssociatedIcon(Application.ExecutablePath).ToBitmap
        Catch ex As Exception
        End Try
        If logo Is Nothing Then Return GeraQRCodeSimples(Dados)
        Using gerador As New QRCodeGenerator, conteudo = gerador.CreateQrCode(Dados, QRCodeGenerator.ECCLevel.H), codigo As New QRCode(conteudo)
            Return codigo.GetGraphic(4, Color.Black, Color.White, logo)
        End Using
    End Function

#End Region

    Private Shared Function Inteiro(ByVal valor As Object) As Integer
        If IsDBNull(valor) Then Return 0
        Return CInt(valor)
    End Function

End Class
