' Holds e-mail notice settings for overdue payments and for lack of access, and sends those
' notices. ChecaDados trims and validates the settings, ConfigsToString stores them as one
' pipe-delimited string, and StringToConfigs reads that string back by position. Because
' ChecaDados rejects any "|" in enabled subjects and texts, a validated configuration splits back
' into the same eight fields. EnviaAvisosEmail takes recipient rows from two reports and queues
' one send per row on the thread pool.
Imports Galnelia.Comum
Imports Galnelia.Comum.modPUBLICO
Imports System.Threading

Public Class AvisosEmail

    ''' <summary>
    ''' The session given to the constructor is passed to every database, report, e-mail, error and
    ''' log helper used here.
    ''' </summary>
    Private _sessao As Sessao

    Sub New(ByVal DLLSessao As Sessao)
        _sessao = DLLSessao
    End Sub

    ''' <summary>
    ''' ChecaDados returns only the first failed check, so at most one problem is reported per call.
    ''' </summary>
    Public Enum ResultadoGravacaoConfigs
        OK
        AtrasoPagtoAssuntoVazio
        AtrasoPagtoAssuntoCaracsInvalidos
        AtrasoPagtoTextoVazio
        AtrasoPagtoTextoCaracsInvalidos
        AtrasoPagtoNumDiasInvalido
        SemAcessoAssuntoVazio
        SemAcessoAssuntoCaracsInvalidos
        SemAcessoTextoVazio
        SemAcessoTextoCaracsInvalidos
        SemAcessoNumDiasInvalido
    End Enum


    Public Structure stConfigAvisosEmail
        Public EnviarAtrasoPagto As Boolean
        Public AtrasoPagtoNumDias As Integer
        Public AtrasoPagtoAssunto As String
        Public AtrasoPagtoTexto As String
        Public EnviarSemAcesso As Boolean
        Public SemAcessoNumDias As Integer
        Public SemAcessoAssunto As String
        Public SemAcessoTexto As String
    End Structure

    ''' <summary>
    ''' The field order must match the indexes StringToConfigs reads. For example, enabled overdue
    ''' notices at 5 days with no-access notices off gives "True|5|Subject|Text|False|0||" when the
    ''' last two strings are empty.
    ''' </summary>
    Public Function ConfigsToString(ByVal configs As stConfigAvisosEmail) As String

        Return String.Join("|", configs.EnviarAtrasoPagto.ToString,
                                configs.AtrasoPagtoNumDias.ToString,
                                configs.AtrasoPagtoAssunto,
                                configs.AtrasoPagtoTexto,
                                configs.EnviarSemAcesso.ToString,
                                configs.SemAcessoNumDias.ToString,
                                configs.SemAcessoAssunto,
                                configs.SemAcessoTexto
            )

    End Function

    Public Function StringToConfigs(ByVal str As String) As stConfigAvisosEmail

        Dim configs As stConfigAvisosEmail

        ' These defaults are returned unchanged when the stored string is null or empty.
        configs.EnviarAtrasoPagto = False
        configs.AtrasoPagtoNumDias = 0
        configs.AtrasoPagtoAssunto = ""
        configs.AtrasoPagtoTexto = ""
        configs.EnviarSemAcesso = False
        configs.SemAcessoNumDias = 0
        configs.SemAcessoAssunto = ""
        configs.SemAcessoTexto = ""

        If Not String.IsNullOrEmpty(str) Then

            ' A "|" inside any subject or text would shift every later field. A string with fewer
            ' than eight parts makes the index reads below throw.
            Dim vals() As String = str.Split("|")

            ' The Boolean and Integer fields are converted implicitly from text, so a value such
            ' as "abc" throws instead of falling back to a default.
            configs.EnviarAtrasoPagto = vals(0)
            configs.AtrasoPagtoNumDias = vals(1)
            configs.AtrasoPagtoAssunto = vals(2)
            configs.AtrasoPagtoTexto = vals(3)
            configs.EnviarSemAcesso = vals(4)
            configs.SemAcessoNumDias = vals(5)
            configs.SemAcessoAssunto = vals(6)
            configs.SemAcessoTexto = vals(7)

        End If

        Return configs

    End Function


    ''' <summary>
    ''' cfg is ByRef, so the trimmed strings are written back to the caller. Fields of a disabled
    ''' notice are not checked. Overdue-payment checks run before no-access checks.
    ''' </summary>
    Public Function ChecaDados(ByRef cfg As stConfigAvisosEmail) As ResultadoGravacaoConfigs

        ' The connection is used here only for its AntiSQLIn check on the text fields.
        Dim db As Galnelia.DBA.IDBConnection = Cria_Database(_sessao)

        ' Trimming happens before the emptiness checks, so a subject of only spaces fails as
        ' empty.
        If Not String.IsNullOrEmpty(cfg.AtrasoPagtoAssunto) Then cfg.AtrasoPagtoAssunto = cfg.AtrasoPagtoAssunto.Trim()
        If Not String.IsNullOrEmpty(cfg.AtrasoPagtoTexto) Then cfg.AtrasoPagtoTexto = cfg.AtrasoPagtoTexto.Trim()
        If Not String.IsNullOrEmpty(cfg.SemAcessoAssunto) Then cfg.SemAcessoAssunto = cfg.SemAcessoAssunto.Trim()
        If Not String.IsNullOrEmpty(cfg.SemAcessoTexto) Then cfg.SemAcessoTexto = cfg.SemAcessoTexto.Trim()

        If cfg.EnviarAtrasoPagto Then
            If String.IsNullOrEmpty(cfg.AtrasoPagtoAssunto) Then Return ResultadoGravacaoConfigs.AtrasoPagtoAssuntoVazio
            ' A "|" is rejected because it would break the pipe-delimited storage format.
            If db.AntiSQLIn(cfg.AtrasoPagtoAssunto) OrElse cfg.AtrasoPagtoAssunto.Contains("|") Then Return ResultadoGravacaoConfigs.AtrasoPagtoAssuntoCaracsInvalidos
            If String.IsNullOrEmpty(cfg.AtrasoPagtoTexto) Then Return ResultadoGravacaoConfigs.AtrasoPagtoTextoVazio
            If db.AntiSQLIn(cfg.AtrasoPagtoTexto) OrElse cfg.AtrasoPagtoTexto.Contains("|") Then Return ResultadoGravacaoConfigs.AtrasoPagtoTextoCaracsInvalidos
            ' The day count must be at least 1, so 0 or a negative number fails.
            If cfg.AtrasoPagtoNumDias < 1 Then Return ResultadoGravacaoConfigs.AtrasoPagtoNumDiasInvalido
        End If

        If cfg.EnviarSemAcesso Then
            If String.IsNullOrEmpty(cfg.SemAcessoAssunto) Then Return ResultadoGravacaoConfigs.SemAcessoAssuntoVazio
            If db.AntiSQLIn(cfg.SemAcessoAssunto) OrElse cfg.SemAcessoAssunto.Contains("|") Then Return ResultadoGravacaoConfigs.SemAcessoAssuntoCaracsInvalidos
            If String.IsNullOrEmpty(cfg.SemAcessoTexto) Then Return ResultadoGravacaoConfigs.SemAcessoTextoVazio
            If db.AntiSQLIn(cfg.SemAcessoTexto) OrElse cfg.SemAcessoTexto.Contains("|") Then Return ResultadoGravacaoConfigs.SemAcessoTextoCaracsInvalidos
            If cfg.SemAcessoNumDias < 1 Then Return ResultadoGravacaoConfigs.SemAcessoNumDiasInvalido
        End If

        Return ResultadoGravacaoConfigs.OK

    End Function

    ''' <summary>
    ''' quantidade counts queued sends, not delivered ones. A True result means every row was
    ''' queued, not that any message was sent. If the overdue block fails, the method returns False,
    ''' skips the no-access block, and keeps the count reached so far.
    ''' </summary>
    Public Function EnviaAvisosEmail(ByVal configs As stConfigAvisosEmail, ByRef quantidade As Integer) As Boolean

        Dim relatorios As New Relatorios(_sessao)
        Dim sender As New Emails(_sessao)

        quantidade = 0

        Try

            If configs.EnviarAtrasoPagto Then

                'Lista de emails com atraso no pagamento
                Dim filtros As New Relatorios.stuFILTRO_CONTA_RECEBER_ATRASO
                filtros.DiasAtraso = configs.AtrasoPagtoNumDias
                For Each dr As DataRow In relatorios.DtContasReceberEmAtraso(filtros).Rows

                    If Not IsDBNull(dr("email")) Then

                        ' The address is copied into a local declared inside the loop, so each
                        ' queued lambda captures its own address.
                        Dim email As String = dr("email").ToString

                        ' Exceptions inside the worker do not reach the surrounding Try, so each
                        ' one is logged here instead.
                        ThreadPool.QueueUserWorkItem(Sub()
                                                         Try
                                                             sender.Enviar(email, configs.AtrasoPagtoAssunto, configs.AtrasoPagtoTexto, Nothing)
                                                         Catch ex As Exception
                                                             GravaErro(_sessao, ex)
                                                         End Try
                                                     End Sub)

                        quantidade += 1

                    End If

                Next

                ' One log entry is written per run after the whole list is queued, even when no
                ' row had an e-mail.
                GeraLog(_sessao, Galnelia.Estacionamento.modPUBLICO.EVENTO_LOG.RELATORIO_ENVIO_EMAIL_AVISOS_EM_ATRASO, "")

            End If

        Catch ex As Exception
            GravaErro(_sessao, ex)
            Return False
        End Try

        Try

            If configs.EnviarSemAcesso Then

                'Lista de emails sem acesso
                Dim filtros As New Relatorios.FiltrosRelatorioUltimoAcesso
                ' The no-access day threshold from the settings becomes the report filter.
                filtros.QuantidadeUltimoAcesso = configs.SemAcessoNumDias
                filtros.ListarSemAcesso = True
                For Each dr As DataRow In relatorios.RelatorioUltimoAcesso(filtros).DataTable.Rows

                    If Not IsDBNull(dr("email")) Then

                        Dim email As String = dr("email").ToString

                        ThreadPool.QueueUserWorkItem(Sub()
                                                         Try
                                                             ' The send uses the same shared Emails instance as
                                                             ' every other queued item.
                                                             sender.Enviar(email, configs.SemAcessoAssunto, configs.SemAcessoTexto, Nothing)
                                                         Catch ex As Exception
                                                             GravaErro(_sessao, ex)
                                                         End Try
                                                     End Sub)

                        ' Rows with a null e-mail are skipped and not counted.
                        quantidade += 1

                    End If

                Next

                GeraLog(_sessao, Galnelia.Estacionamento.modPUBLICO.EVENTO_LOG.RELATORIO_ENVIO_EMAIL_AVISOS_SEM_ACESSO, "")

            End If

        Catch ex As Exception
            GravaErro(_sessao, ex)
            Return False
        End Try

        ' True is returned even when neither notice type is enabled, with quantidade left at 0.
        Return True

    End Function


End Class
