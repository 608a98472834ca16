Imports System.Runtime.Serialization
Imports Galnelia.DBA

''' <summary>
''' Lista de biometrias trocada com os equipamentos: uma linha por template (ou por pessoa, quando
''' se pede ao equipamento as biometrias de alguém). pessoa_id é procurado pelo n_identificador
''' quando a sessão é informada, e fica nulo para um identificador sem pessoa.
''' </summary>
<Serializable>
Public Class DataTableListaDigitais
    Inherits DataTable

    ''' <summary>
    ''' The field is public and marked NonSerialized, so a table that arrives through serialization
    ''' has it as Nothing. Set it before calling IncluirLinha, or every new row gets a null
    ''' pessoa_id.
    ''' </summary>
    <NonSerialized> Public minhaSESSAO As Sessao

    ''' <summary>
    ''' IncluirLinha fills these seven columns by name, so a rename here must be made there too.
    ''' tipo_biometria holds the Integer value of ScannersDigitais.TiposBiometrias rather than the
    ''' enum itself.
    ''' </summary>
    Public Sub New()
        MyBase.New("lista_digitais")
        Columns.Add("n_identificador", GetType(String))
        Columns.Add("dedo", GetType(String))
        Columns.Add("master", GetType(Boolean))
        Columns.Add("panico", GetType(Boolean))
        Columns.Add("template_codigo", GetType(String))
        Columns.Add("tipo_biometria", GetType(Integer))
        Columns.Add("pessoa_id", GetType(Integer))
    End Sub

    ''' <summary>
    ''' The serialization constructor rebuilds columns and rows from the stream. minhaSESSAO is not
    ''' restored.
    ''' </summary>
    Protected Sub New(info As SerializationInfo, context As StreamingContext)
        MyBase.New(info, context)
    End Sub

    ''' <summary>
    ''' When a session is set, each call runs one query against pessoas, so filling a long list
    ''' costs one round trip per template.
    ''' </summary>
    Public Sub IncluirLinha(nIdentificador As String, dedo As String, master As Boolean, panico As Boolean, templateCodigo As String, tipo As ScannersDigitais.TiposBiometrias)
        Dim linha = NewRow()
        linha("n_identificador") = nIdentificador
        linha("dedo") = dedo
        linha("master") = master
        linha("panico") = panico
        linha("template_codigo") = templateCodigo
        linha("tipo_biometria") = CInt(tipo)
        Dim pessoaId = BuscarPessoaId(nIdentificador)
        ' A DataRow cell that is empty must receive DBNull.Value rather than Nothing. When no
        ' person is found, pessoa_id stays null.
        linha("pessoa_id") = If(pessoaId.HasValue, CObj(pessoaId.Value), DBNull.Value)
        Rows.Add(linha)
    End Sub

    Private Function BuscarPessoaId(nIdentificador As String) As Integer?
        ' Neither a missing session nor an empty identifier reaches the database; both yield
        ' Nothing.
        If minhaSESSAO Is Nothing OrElse String.IsNullOrEmpty(nIdentificador) Then Return Nothing
        Dim db = Cria_Database(minhaSESSAO)
        db.PreparaSelectComando("select id from pessoas where n_identificador = @n")
        db.Insere_Parametro("@n", nIdentificador, TiposCampos.StringType)
        Dim tabela = db.RetornaSelectComando()
        ' If several people share the identifier, the id in the first returned row is used.
        If tabela.Rows.Count = 0 Then Return Nothing
        Return CInt(tabela.Rows(0)("id"))
    End Function

End Class

''' <summary>
''' Registros coletados de um equipamento que não foram gravados, com o motivo.
''' </summary>
<Serializable>
Public Class DataTableRejeitados
    Inherits DataTable

    ''' <summary>
    ''' These numbers are what callers pass to IncluirLinha. Any value not listed there falls into
    ''' Case Else and shows as "Formato inválido".
    ''' </summary>
    Public Enum TiposMotivos
        JaRecebido = 1
        NaoEncontraIdentificador = 2
        EquipamentoDesativado = 3
        FormatoInvalido = 4
    End Enum

    ''' <summary>
    ''' The field is set only by the session constructor or by InformarSessao. The parameterless and
    ''' deserialization paths leave it Nothing.
    ''' </summary>
    <NonSerialized> Private minhaSESSAO As Sessao

    Public Sub New()
        MyBase.New("rejeitados")
        Columns.Add("n_identificador", GetType(String))
        Columns.Add("data", GetType(String))
        Columns.Add("hora", GetType(String))
        Columns.Add("equipamento", GetType(String))
        Columns.Add("motivo", GetType(String))
    End Sub

    Public Sub New(sessao As Sessao)
        Me.New()
        minhaSESSAO = sessao
    End Sub

    Protected Sub New(info As SerializationInfo, context As StreamingContext)
        MyBase.New(info, context)
    End Sub

    ''' <summary>A tabela vinda do servidor online não traz a sessão; o cliente informa a sua.</summary>
    Public Sub InformarSessao(sessao As Sessao)
        minhaSESSAO = sessao
    End Sub

    ''' <summary>
    ''' The parameters are Object so that raw database values, Dates or strings can be passed. Each
    ''' one becomes text before it is stored.
    ''' </summary>
    Public Sub IncluirLinha(nIdentificador As Object, data As Object, hora As Object, equipamento As Object, motivo As TiposMotivos)
        Dim texto As String
        Select Case motivo
            Case TiposMotivos.JaRecebido : texto = "Registro já recebido"
            Case TiposMotivos.NaoEncontraIdentificador : texto = "Identificador não encontrado"
            Case TiposMotivos.EquipamentoDesativado : texto = "Equipamento desativado"
            Case Else : texto = "Formato inválido"
        End Select
        ' The reason is translated only when a session is known; otherwise the Portuguese text is
        ' stored as is.
        If minhaSESSAO IsNot Nothing Then texto = minhaSESSAO.TraduzPalavra(texto, False, False)

        Dim dataTexto As String = ""
        ' A Date is formatted with ToShortDateString in the current culture. Nothing becomes "",
        ' and DBNull.Value also ends up as "" through ToString.
        If TypeOf data Is Date Then dataTexto = CDate(data).ToShortDateString Else If data IsNot Nothing Then dataTexto = data.ToString
        ' Values follow the column order set in the constructor. Convert.ToString turns Nothing
        ' and DBNull into "".
        Rows.Add(Convert.ToString(nIdentificador), dataTexto, Convert.ToString(hora), Convert.ToString(equipamento), texto)
    End Sub

End Class
