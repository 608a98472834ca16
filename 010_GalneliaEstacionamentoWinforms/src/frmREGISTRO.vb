' Drives the software registration screen. It reads the registration configuration and the
' companies still waiting for a key through Comum.RegistroSistema, and shows them in a grid with a
' QR code for each row. The user can then register with a typed key, online, or through exported
' and imported files. objREG is created in Load and shared by most handlers, so no handler may run
' before Load. CarregaDados is the central refresh: the configuration OK button, an accepted key,
' a successful online registration and a file import all end by calling it. The configuration
' panel opens when the registration is not configured or the status check reports a problem.
Imports System.Text

Public Class frmREGISTRO

    ''' <summary>
    ''' Registration service built in Load from the session and the application's major, minor and
    ''' build numbers. It is used by CarregaDados and by the configuration, key, online, file and
    ''' removal handlers.
    ''' </summary>
    Dim objREG As Comum.RegistroSistema
    ''' <summary>
    ''' Set only in the Shown event. Until then CarregaDados suppresses its error message boxes,
    ''' except for DataAlterada, so problems found during Load only open the configuration panel.
    ''' </summary>
    Dim tela_exibida As Boolean

    Private Sub btnCONFIG_CANCELAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCONFIG_CANCELAR.Click
        pnlCONFIG.Visible = False
    End Sub

    Private Sub CarregaDados()
        Dim Tabela As New DataTable
        ' RetornaRegistrosPendentes fills Tabela and returns a status. The grid is unbound first,
        ' so old rows disappear when the status is an error.
        Dim Situacao As Comum.RegistroSistema.SituacoesRegistro = objREG.RetornaRegistrosPendentes(Tabela)
        dgvGRADE.DataSource = Nothing

        ' Clears the key fields and disables Registrar until RowEnter selects a row, which enables
        ' it again.
        txtNOME.Text = ""
        txtNREG.Text = ""
        txtCHAVE.Text = ""
        btnREGISTRAR.Enabled = False
        picQR_CODE.Image = Nothing
        Dim Mensagem As String = ""

        ' Each problem status maps to a translated message. Any status not listed falls through to
        ' the Else branch, which binds the pending list.
        If Situacao = Comum.RegistroSistema.SituacoesRegistro.ErroUsandoDLL Then
            Mensagem = DLLSessao.TraduzPalavra("Houve um erro ao utilizar a DLL de registro. O registro não pode ser verificado")
        ElseIf Situacao = Comum.RegistroSistema.SituacoesRegistro.ErroConexaoBanco Then
            Mensagem = DLLSessao.TraduzPalavra("Houve um erro ao conectar com o banco de dados. O registro não pode ser verificado")
        ElseIf Situacao = Comum.RegistroSistema.SituacoesRegistro.NaoConfigurado Then
            Mensagem = DLLSessao.TraduzPalavra("O registro ainda não foi configurado corretamente, faça a configuração para poder registrar o sistema")
        ElseIf Situacao = Comum.RegistroSistema.SituacoesRegistro.LimiteEmpresas Then
            Mensagem = DLLSessao.TraduzPalavra("O limite de equipamentos e estações foi excedido, configure o registro para suportar mais equipamentos e estações ou exclua alguns")
        ElseIf Situacao = Comum.RegistroSistema.SituacoesRegistro.LimitePessoas Then
            Mensagem = DLLSessao.TraduzPalavra("O limite de pessoas foi excedido, configure o registro para suportar mais pessoas ou exclua algumas")
        ElseIf Situacao = Comum.RegistroSistema.SituacoesRegistro.LimiteVisitantes Then
            Mensagem = DLLSessao.TraduzPalavra("O limite de visitantes foi excedido, configure o registro para suportar mais visitantes ou exclua alguns")
        ElseIf Situacao = Comum.RegistroSistema.SituacoesRegistro.Expirado Then
            Mensagem = DLLSessao.TraduzPalavra("A validade do registro foi excedida")
        ElseIf Situacao = Comum.RegistroSistema.SituacoesRegistro.DataAlterada Then
            Mensagem = DLLSessao.TraduzPalavra("A data do Windows foi alterada para uma data anterior à que estava sendo utilizada. Isto não pode ocorrer quando se usa registro com validade. Será necessário reconfigurar e registrar o sistema novamente.")
            ' A clock moved backwards invalidates a dated registration, so the stored registration
            ' is wiped and must be configured and registered again.
            objREG.LimparRegistro()
        ElseIf Situacao = Comum.RegistroSistema.SituacoesRegistro.LimiteRegistros Then
            Mensagem = DLLSessao.TraduzPalavra("O limite de tentativas de registro foi excedido. O registro não pode ser verificado")
        Else
            With dgvGRADE
                .DataSource = Tabela
                ' Columns 0 and 1 hold the company id and station count that btnREGISTRAR_Click
                ' reads. Columns 2 and 3 are the name and registration number used by RowEnter and
                ' the QR code.
                .Columns(0).Visible = False
                .Columns(1).Visible = False
                .Columns(2).Width = 400
                .Columns(3).Width = 520

                ' Count is converted to Boolean, so any non-zero row count selects the first
                ' visible cell of row 0. That raises RowEnter, which fills the name, number and QR
                ' code.
                If .Rows.Count Then
                    .CurrentCell = .Rows(0).Cells(2)
                    .Focus()
                End If
            End With

            DLLSessao.TraduzGrid(dgvGRADE)
        End If

        If Mensagem.Length <> 0 Then
            ' Message boxes appear only after the form has been shown, or for DataAlterada because
            ' the registration was just wiped. In every problem case the configuration panel is
            ' then opened.
            If tela_exibida OrElse Situacao = Comum.RegistroSistema.SituacoesRegistro.DataAlterada Then MsgBox(Mensagem, MsgBoxStyle.Critical)

            'Mostra a configuração
            btnCONFIG_Click(Nothing, Nothing)
        End If

        Dim dt As Comum.Consultas
        Dim dr As DataTable
        Dim empresas As Integer = 0
        Dim rec As String = ""
        Dim sbInfo As New StringBuilder

        ' The info header comes only from company id 1. With no such row, the name and CNPJ lines
        ' are left out.
        dt = New Comum.Consultas(DLLSessao)
        dr = dt.RetornaTabela("select nome, cnpj from empresas where id = 1")
        If dr.Rows.Count Then
            sbInfo.Append(DLLSessao.TraduzPalavra("Empresa") & ": ")
            sbInfo.Append(dr.Rows(0).Item(0))
            sbInfo.AppendLine("")
            sbInfo.Append(DLLSessao.TraduzPalavra("CNPJ") & ": ")
            sbInfo.Append(dr.Rows(0).Item(1))
            sbInfo.AppendLine("")
        End If
        dr.Dispose()

        Dim tipoQtd As Comum.RegistroSistema.TiposQuantidadesPessoas
        Dim isMiniEstacionamento As Boolean
        Dim validade As Date
        Dim modalidade As Comum.RegistroSistema.ModalidadeRegistro
        Dim temHD As Boolean
        ' When the configuration can be read, the info text adds the equipment count, the expiry
        ' date if one is set, the disk serial and, for Normal registrations with a value, the
        ' resource-control base.
        If objREG.RetornaConfigRegistro(tipoQtd, empresas, 0, temHD, validade, isMiniEstacionamento, modalidade, rec) Then
            sbInfo.Append(DLLSessao.TraduzPalavra("Nº de Equipamentos e estações") & ": ")
            sbInfo.Append(empresas)
            sbInfo.AppendLine("")
            ' An unset Date compares equal to Nothing, so registrations without expiry show no
            ' Validade line.
            If Not validade = Nothing Then
                sbInfo.Append(DLLSessao.TraduzPalavra("Validade") & ": ")
                sbInfo.Append(validade.ToString("dd/MM/yyyy"))
                sbInfo.AppendLine("")
            End If
            sbInfo.Append(DLLSessao.TraduzPalavra("HD Serial:") & " ")
            Dim Serial As String
            ' The serial is shown as two groups of four hex digits. When the registration permits
            ' running without a disk serial it becomes "0", which is padded to 00000000 and
            ' printed as 0000-0000.
            If objREG.PermiteSemHD() Then
                Serial = "0"
            Else
                Serial = Hex(Comum.modPUBLICO.Serial_HD(DLLSessao.CaminhoApp))
            End If
            ' Shorter hex strings are left-padded with zeros, so 1A2B3C becomes 001A2B3C and
            ' prints as 001A-2B3C. Substring(4, 4) needs at least eight characters.
            If Not Serial.Length = 8 Then Serial = Serial.PadLeft(8, "0"c)
            sbInfo.Append(Serial.Substring(0, 4))
            sbInfo.Append("-")
            sbInfo.AppendLine(Serial.Substring(4, 4))

            If modalidade = Comum.RegistroSistema.ModalidadeRegistro.Normal AndAlso Not String.IsNullOrEmpty(rec) Then
                sbInfo.Append(DLLSessao.TraduzPalavra("Controle de Recursos"))
                sbInfo.Append(": ")
                sbInfo.AppendLine(rec)
            End If
        End If
        txtINFO.Text = sbInfo.ToString()

        'Se não está sendo usado o limite mostrar o link.
        If Not Comum.modPUBLICO.MostrarLink40Acessos(DLLSessao) OrElse DLLSessao.EhSistemaRegistrado Then
            lnkLIBERAR.Enabled = False
        End If
    End Sub

    Private Sub frmREGISTRO_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        GC.Collect()
    End Sub

    ''' <summary>
    ''' Creates objREG before anything else and lays out and translates the screen. It then either
    ''' shows the pending list or opens the configuration panel.
    ''' </summary>
    Private Sub frmREGISTRO_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        objREG = New Comum.RegistroSistema(DLLSessao, CShort(My.Application.Info.Version.Major), CShort(My.Application.Info.Version.Minor), CShort(My.Application.Info.Version.Build))
        AjustaTela()

        Dim tipoQtd As Comum.RegistroSistema.TiposQuantidadesPessoas
        Dim Quantidades As Integer
        Dim temHD As Boolean
        Dim validade As Date
        Dim isMiniEstacionamento As Boolean
        Dim modalidade As Comum.RegistroSistema.ModalidadeRegistro
        Dim recursos As String = ""
        ' RetornaConfigRegistro reports whether a configuration exists. A stored quantity of zero
        ' is treated as not configured as well.
        Dim Cadastrado As Boolean = objREG.RetornaConfigRegistro(tipoQtd, Quantidades, 0, temHD, validade, isMiniEstacionamento, modalidade, recursos)

        If Cadastrado Then
            If Quantidades = 0 Then
                Cadastrado = False
            End If
        End If

        ' Index 0 is the mini product and index 1 the full product, matching the item order added
        ' in AjustaTela.
        If isMiniEstacionamento Then
            cboTIPO_SISTEMA.SelectedIndex = 0
        Else
            cboTIPO_SISTEMA.SelectedIndex = 1
        End If

        ' Called directly so the registration-type options are enabled and defaulted for the
        ' chosen product even if setting SelectedIndex did not raise the event.
        cboTIPO_SISTEMA_SelectedIndexChanged(Nothing, Nothing)

        If Cadastrado Then
            CarregaDados()
        Else
            btnCONFIG_Click(Nothing, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Sizes and centres the form and its overlay panels, translates it and fills the product
    ''' combo. Load must call it before setting cboTIPO_SISTEMA.SelectedIndex, because the combo is
    ''' empty until then.
    ''' </summary>
    Private Sub AjustaTela()
        ' On a main window wider than 1200 pixels, the form is fixed at 1150 wide and centred over
        ' it. The config panel width is then the form width minus 30.
        If frmPRINCIPAL.Width > 1200 Then
            Me.Width = 1150
            CentralizaObjeto(Me, frmPRINCIPAL)
        End If

        pnlCONFIG.Location = New Point(12, 12)
        pnlCONFIG.Width = Me.Width - 30

        CentralizaObjeto(pnlREGISTRO, Me)
        CentralizaObjeto(pnlAGUARDE, Me)
        CentralizaObjeto(pnlARQUIVO, Me)

        DLLSessao.TraduzTela(Me)

        With cboTIPO_SISTEMA
            .Items.Clear()
            ' Each branch adds exactly two items, so index 0 always means the mini product for
            ' UsandoMiniEstacionamento.
            If EhPersonalizado() Then
                If Comum.modPUBLICO.ESPECIAL_CALVIDOR_ZK Then
                    .Items.Add("x-parking")
                    .Items.Add("x-parking mensualidad")
                Else
                    .Items.Add(DLLSessao.TraduzPalavra("Mini"))
                    .Items.Add(DLLSessao.TraduzPalavra("Completo"))
                End If
            Else
                .Items.Add(DLLSessao.TraduzPalavra("Mini Estacionamento.Net"))
                .Items.Add(DLLSessao.TraduzPalavra("Estacionamento.Net"))
            End If
        End With

        DLLSessao.TraduzTela(Me)

        ' The resource-control base field sits at the same spot as the expiry date, and
        ' optT_REGISTRO_NORMAL_CheckedChanged shows only one of them at a time. It starts
        ' read-only and is unlocked by the key combination in frmREGISTRO_KeyDown.
        mskDATA_BASE_CONTROLE_RECURSOS.Location = mskDATA.Location
        lblDATA_BASE_CONTROLE_RECURSOS.Location = lblVENCIMENTO.Location
        mskDATA_BASE_CONTROLE_RECURSOS.ReadOnly = True
    End Sub

    ''' <summary>
    ''' Validates the configuration panel, saves it through SalvarConfigRegistro and refreshes the
    ''' screen. Every failed check shows a message, focuses the field and leaves without saving.
    ''' </summary>
    Private Sub btnCONFIG_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCONFIG_OK.Click
        Dim msgErro As String = ""

        ' Stays as the unset Date for Normal registrations, which later reads back as no expiry.
        Dim data As Date = Nothing
        If Not IsNumeric(txtEQUIPS.Text) Then
            MsgBox(DLLSessao.TraduzPalavra("Informe corretamente a quantidade de equipamentos e estações"), MsgBoxStyle.Exclamation)
            txtEQUIPS.Focus()
            Exit Sub
        End If

        If optT_REGISTRO_VALIDADE.Checked Then
            MsgBox(DLLSessao.TraduzPalavra("Selecione ao menos uma opção"), MsgBoxStyle.Exclamation)
            Exit Sub
        Else
            If Not optT_REGISTRO_NORMAL.Checked Then
                If Not IsDate(mskDATA.Text) Then
                    MsgBox(DLLSessao.TraduzPalavra("Preencha a data corretamente"), MsgBoxStyle.Exclamation)
                    mskDATA.Focus()
                    Exit Sub
                End If

                Dim dataValidade As Date = CDate(mskDATA.Text)
                ' Whole days from today to the chosen expiry date. For Mensalidade or Anuidade the
                ' date must be more than 30 days ahead, so 31 days passes and 30 fails.
                Dim dif As Integer = dataValidade.Subtract(Now.Date).Days

                If optT_REGISTRO_VALIDADE.Checked Then
                    If Not (dif > 0 And dif < 151) Then
                        MsgBox(DLLSessao.TraduzPalavra("A validade deve ser entre") & " 1 " & DLLSessao.TraduzPalavra("e").ToLower & " 60 " & DLLSessao.TraduzPalavra("dias"), MsgBoxStyle.Exclamation)
                        mskDATA.Focus()
                        Exit Sub
                    End If
                Else
                    If Not dif > 30 Then
                        MsgBox(DLLSessao.TraduzPalavra("A validade deve ser superior a") & " 30 " & DLLSessao.TraduzPalavra("dias"), MsgBoxStyle.Exclamation)
                        mskDATA.Focus()
                        Exit Sub
                    End If
                End If

                data = CDate(mskDATA.Text)
            End If
        End If

        ' The quantity type saved is always LimiteEmpresas; only the equipment count from
        ' txtEQUIPS varies.
        Dim tipoQtd As Comum.RegistroSistema.TiposQuantidadesPessoas = Comum.RegistroSistema.TiposQuantidadesPessoas.LimiteEmpresas
        If optT_REGISTRO_NORMAL.Checked Then
            Dim dataInvalida As Boolean = False

            ' The mask text is yyyy/MM, so "____/__" means nothing was typed. Otherwise characters
            ' 5-6 are the month and 0-3 the year; they are rebuilt as 15/MM/yyyy and parsed with
            ' the current culture.
            If mskDATA_BASE_CONTROLE_RECURSOS.Text = "____/__" Then
                dataInvalida = True
            Else
                Dim sbData As New StringBuilder
                sbData.Append("15/")
                sbData.Append(mskDATA_BASE_CONTROLE_RECURSOS.Text.Substring(5, 2))
                sbData.Append("/")
                sbData.Append(mskDATA_BASE_CONTROLE_RECURSOS.Text.Substring(0, 4))

                Dim data_base As Date
                If Date.TryParse(sbData.ToString(), data_base) Then
                    ' The base date must pass TestaPeriodoSmallDate and must not fall after the
                    ' 15th of the current month. The current month or an earlier one is accepted,
                    ' and any later month is rejected.
                    dataInvalida = Not Comum.modPUBLICO.TestaPeriodoSmallDate(data_base) OrElse New Date(Now.Year, Now.Month, 15) < data_base
                Else
                    dataInvalida = True
                End If
            End If

            If dataInvalida Then
                MsgBox(DLLSessao.TraduzPalavra("Preencha a data base corretamente"), MsgBoxStyle.Exclamation)
                mskDATA_BASE_CONTROLE_RECURSOS.Focus()
                Exit Sub
            End If
        End If

        Dim modalidade As Comum.RegistroSistema.ModalidadeRegistro
        ' Normal takes precedence over the Mensalidade and Anuidade options when choosing the
        ' saved modality.
        If optT_REGISTRO_NORMAL.Checked Then
            modalidade = Comum.RegistroSistema.ModalidadeRegistro.Normal
        ElseIf optMENSALIDADE.Checked Then
            modalidade = Comum.RegistroSistema.ModalidadeRegistro.Mensalidade
        ElseIf optANUIDADE.Checked Then
            modalidade = Comum.RegistroSistema.ModalidadeRegistro.Anuidade
        End If

        ' The saved mini flag comes from the product combo and is also copied to the global
        ' UsaMiniAcesso. The base field is saved as typed, in yyyy/MM form.
        objREG.SalvarConfigRegistro(tipoQtd, CInt(txtEQUIPS.Text), 0, False, data, UsandoMiniEstacionamento(), modalidade, mskDATA_BASE_CONTROLE_RECURSOS.Text)
        Comum.modPUBLICO.UsaMiniAcesso = UsandoMiniEstacionamento()

        pnlCONFIG.Visible = False
        ' The refresh runs after saving, so the status check sees the new configuration.
        CarregaDados()
    End Sub

    ''' <summary>
    ''' Opens the configuration panel pre-filled from the stored configuration. CarregaDados and
    ''' Load also call it directly with Nothing arguments.
    ''' </summary>
    Private Sub btnCONFIG_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCONFIG.Click
        Dim tipoQtd As Comum.RegistroSistema.TiposQuantidadesPessoas
        Dim Quantidades As Integer
        Dim temHD As Boolean
        Dim validade As Date
        Dim isMiniEstacionamento As Boolean
        Dim modalidade As Comum.RegistroSistema.ModalidadeRegistro
        Dim recursos As String = ""
        objREG.RetornaConfigRegistro(tipoQtd, Quantidades, 0, temHD, validade, isMiniEstacionamento, modalidade, recursos)

        txtEQUIPS.Text = CStr(Quantidades)
        ' A stored expiry date selects Mensalidade, Anuidade or, for any other modality, the
        ' Validade option. Without an expiry date, the Normal option is forced only for the mini
        ' product.
        If Not validade = Nothing Then
            mskDATA.Text = validade.ToString("dd/MM/yyyy")
            optT_REGISTRO_NORMAL.Checked = False

            If modalidade = Comum.RegistroSistema.ModalidadeRegistro.Mensalidade Then
                optMENSALIDADE.Checked = True
            ElseIf modalidade = Comum.RegistroSistema.ModalidadeRegistro.Anuidade Then
                optANUIDADE.Checked = True
            Else
                optT_REGISTRO_VALIDADE.Checked = True
            End If
        Else
            If UsandoMiniEstacionamento() Then
                optT_REGISTRO_NORMAL.Checked = True
                optT_REGISTRO_VALIDADE.Checked = False
                optMENSALIDADE.Checked = False
                optANUIDADE.Checked = False
            End If
        End If

        pnlCONFIG.Visible = True

        mskDATA_BASE_CONTROLE_RECURSOS.Text = recursos
        ' Any exception from Focus is ignored, so opening the panel does not fail on it.
        Try
            txtEQUIPS.Focus()
        Catch ex As Exception
        End Try

        ' Non-administrators can view the panel, but the OK button is disabled. Nothing in this
        ' form enables it again.
        If Not DLLSessao.DadosUsuario.Administrador Then
            MsgBox(DLLSessao.TraduzPalavra("Somente usuários administradores podem alterar informações desta tela"), MsgBoxStyle.Exclamation)
            btnCONFIG_OK.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Each row entered shows its name (column 2) and registration number (column 3), regenerates
    ''' the QR code and enables Registrar. ToString needs both cell values to be non-Nothing.
    ''' </summary>
    Private Sub dgvGRADE_RowEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvGRADE.RowEnter
        txtNOME.Text = dgvGRADE.Rows(e.RowIndex).Cells(2).Value.ToString
        txtNREG.Text = dgvGRADE.Rows(e.RowIndex).Cells(3).Value.ToString
        picQR_CODE.Image = MontaQRCode(txtNOME.Text, txtNREG.Text)
        btnREGISTRAR.Enabled = True
    End Sub

    ''' <summary>
    ''' The QR payload is the name and registration number joined by "|". Customised installations
    ''' get a plain code; others get one with the logo.
    ''' </summary>
    Private Function MontaQRCode(ByVal Nome As String, ByVal NRegistro As String) As System.Drawing.Bitmap
        Dim Dados As String = Nome & "|" & NRegistro
        If DLLSessao.EhPersonalizado Then
            Return objREG.GeraQRCodeSimples(Dados)
        Else
            Return objREG.GeraQRCodeComLogotipo(Dados)
        End If
    End Function

    ''' <summary>
    ''' Registers the selected company with the key typed in txtCHAVE, using the hidden id in column
    ''' 0. With no current row it only beeps.
    ''' </summary>
    Private Sub btnREGISTRAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnREGISTRAR.Click
        If IsNothing(dgvGRADE.CurrentRow) Then
            Beep()
            Exit Sub
        End If

        Dim IDEmpresa As Integer = CInt(dgvGRADE.CurrentRow.Cells(0).Value)
        Dim NEstacoes As Integer = CInt(dgvGRADE.CurrentRow.Cells(1).Value)

        ' On success the list is reloaded, so the pending grid reflects the new registration.
        If objREG.RegistraSistema(IDEmpresa, txtCHAVE.Text) Then
            MsgBox(DLLSessao.TraduzPalavra("A empresa foi registrada com êxito!, ela será liberada na próxima vez que o sistema for acessado."), MsgBoxStyle.Information)
            CarregaDados()
        Else
            MsgBox(DLLSessao.TraduzPalavra("Chave de registro inválida"), MsgBoxStyle.Exclamation)
        End If
    End Sub

    ''' <summary>
    ''' The button stays disabled while the report is built and shown.
    ''' </summary>
    Private Sub btnIMPRIMIR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnIMPRIMIR.Click
        btnIMPRIMIR.Enabled = False
        Imprimir()
        btnIMPRIMIR.Enabled = True
    End Sub

    ''' <summary>
    ''' Builds one report row per grid row with the name, registration number, shared info text and
    ''' a fresh QR image. It then renders the report template from resources, either to a viewer or,
    ''' when GerarEmail is True, to registro.pdf.
    ''' </summary>
    Private Sub Imprimir(Optional ByVal GerarEmail As Boolean = False)
        Dim rel As New Stimulsoft.Report.StiReport
        Dim i As Integer
        Dim dt As New DataTable

        With dt
            .Columns.Add("Nome", GetType(String))
            .Columns.Add("Registro", GetType(String))
            .Columns.Add("Info", GetType(String))
            .Columns.Add("QRCode", GetType(System.Drawing.Image))

            For i = 0 To dgvGRADE.Rows.Count - 1
                ' Cells are looked up by the column names nome and registro, so the table from
                ' RetornaRegistrosPendentes must use those names.
                .Rows.Add(dgvGRADE.Rows(i).Cells("nome").Value, dgvGRADE.Rows(i).Cells("registro").Value, txtINFO.Text, MontaQRCode(dgvGRADE.Rows(i).Cells("nome").Value.ToString, dgvGRADE.Rows(i).Cells("registro").Value.ToString))
            Next
        End With

        Try
            With rel
                .Load(My.Resources.registro)

                ' The table is registered under the name datatable, and the first dictionary
                ' source is renamed to match so the template binds to it.
                .RegData("datatable", dt)

                'Sincroniza para mostrar os dados no designer
                .Dictionary.Synchronize()

                'Renomeia a fonte de dados para coincidir com a tabela
                .Dictionary.DataSources(0).Name = "datatable"
                .Dictionary.DataSources(0).Alias = "datatable"

                .Dictionary.Variables("SubTitulo").Value = DLLSessao.TituloAplicacao
                .Dictionary.Variables("Titulo").Value = DLLSessao.TraduzPalavra("Formulário para Registro do Software")
                .Dictionary.Variables("OsSeguintesProdutos").Value = DLLSessao.TraduzPalavra("Os seguintes produtos ainda não possuem registro...")
                .Dictionary.Variables("OutrasInformacoes").Value = DLLSessao.TraduzPalavra("Outras informações sobre o registro") & ":'"

                Comum.modPUBLICO.ConfiguraRelatorio(rel, New Estacionamento.Empresas(DLLSessao).RetornaLogo(1), DLLSessao.CaminhoApp, NomePrograma)
                Comum.modPUBLICO.TraduzRelatorio(rel, DLLSessao)

                ' Compile must follow all variable and configuration changes, and Render must come
                ' before showing or exporting.
                .Compile()
                .Render()
                .ReportName = DLLSessao.TraduzPalavra("Registro do sistema")
                If GerarEmail Then
                    Dim export As New Stimulsoft.Report.Export.StiPdfExportService
                    ' The PDF path is CaminhoApp concatenated directly with the file name, so
                    ' CaminhoApp must end in a path separator.
                    .ExportDocument(export, DLLSessao.CaminhoApp & "registro.pdf", True)
                Else
                    .Show()
                End If
            End With
        Catch ex As Exception
            ' Any failure while loading, compiling, rendering or exporting ends in this single
            ' message.
            MsgBox(DLLSessao.TraduzPalavra("Houve um erro inesperado na geração do relatório"), MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the file-exchange panel above the others.
    ''' </summary>
    Private Sub btnTEXTO_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTEXTO.Click
        pnlARQUIVO.Visible = True
        pnlARQUIVO.BringToFront()
    End Sub

    Private Sub frmREGISTRO_Shown(sender As System.Object, e As System.EventArgs) Handles MyBase.Shown
        tela_exibida = True
    End Sub

    Private Sub btnREG_ONLINE_Click(sender As Object, e As EventArgs) Handles btnREG_ONLINE.Click
        pnlREGISTRO.Visible = True
        pnlREGISTRO.BringToFront()
        txtEMAIL.Focus()
    End Sub

    ''' <summary>
    ''' Runs the online registration on a worker thread while this handler keeps pumping messages
    ''' with DoEvents. This keeps the wait panel responsive and lets btnCANCELAR be clicked; cmdOK
    ''' stays disabled for the duration.
    ''' </summary>
    Private Sub cmdOK_Click(sender As System.Object, e As System.EventArgs) Handles cmdOK.Click

        pnlAGUARDE.Visible = True
        pnlAGUARDE.BringToFront()
        cmdOK.Enabled = False
        btnCANCELAR.Enabled = True

        Dim resultado As Comum.RegistroSistema.ResultadoRegistroOnline
        Dim retorno_servidor As String = Nothing

        ' resultado and retorno_servidor are captured by the lambda and read only after the thread
        ' has ended.
        Dim thread As New Threading.Thread(Sub()
                                               resultado = objREG.RegistroOnline(txtEMAIL.Text, txtSENHA.Text, txtCOPIA.Text, txtOBSERVACOES.Text, chkTROCA.Checked, retorno_servidor)
                                           End Sub)
        thread.Start()

        While thread.IsAlive
            Application.DoEvents()
        End While

        pnlAGUARDE.Visible = False
        cmdOK.Enabled = True

        ' Only Registrado reloads the data and closes the online panel. Every other result leaves
        ' the panel open and, for field errors, focuses the field concerned.
        Select Case resultado
            Case Comum.RegistroSistema.ResultadoRegistroOnline.Registrado

                ' A non-empty server text still counts as registered but is shown as a warning.
                If String.IsNullOrEmpty(retorno_servidor) Then
                    MsgBox(DLLSessao.TraduzPalavra("Processo concluído com êxito"), MsgBoxStyle.Information)
                Else
                    MsgBox(DLLSessao.TraduzPalavra("O processo foi concluído, porém o servidor retornou alguns erros: " & vbNewLine & retorno_servidor), MsgBoxStyle.Exclamation)
                End If

                CarregaDados()
                cmdFECHAR_Click(Nothing, Nothing)

            Case Comum.RegistroSistema.ResultadoRegistroOnline.EmailInvalido
                MsgBox(DLLSessao.TraduzPalavra("O campo") & "Email' " & DLLSessao.TraduzPalavra("contém caracteres inválidos") & " " & vbCr & MsgCaracteresInvalidos(), MsgBoxStyle.Exclamation)
                txtEMAIL.Focus()

            Case Comum.RegistroSistema.ResultadoRegistroOnline.SenhaInvalida
                MsgBox(DLLSessao.TraduzPalavra("O campo") & "Senha' " & DLLSessao.TraduzPalavra("contém caracteres inválidos") & " " & vbCr & MsgCaracteresInvalidos(), MsgBoxStyle.Exclamation)
                txtSENHA.Focus()

            Case Comum.RegistroSistema.ResultadoRegistroOnline.CopiaInvalido
                MsgBox(DLLSessao.TraduzPalavra("O campo") & "Email Cópia' " & DLLSessao.TraduzPalavra("contém caracteres inválidos") & " " & vbCr & MsgCaracteresInvalidos(), MsgBoxStyle.Exclamation)
                txtCOPIA.Focus()

            Case Comum.RegistroSistema.ResultadoRegistroOnline.OBSInvalido
                MsgBox(DLLSessao.TraduzPalavra("O campo") & "OBS' " & DLLSessao.TraduzPalavra("contém caracteres inválidos") & " " & vbCr & MsgCaracteresInvalidos(), MsgBoxStyle.Exclamation)
                txtOBSERVACOES.Focus()

            Case Comum.RegistroSistema.ResultadoRegistroOnline.EmailBranco
                MsgBox(DLLSessao.TraduzPalavra("Preencha o campo corretamente"), MsgBoxStyle.Exclamation)
                txtEMAIL.Focus()

            Case Comum.RegistroSistema.ResultadoRegistroOnline.SenhaeBranco
                MsgBox(DLLSessao.TraduzPalavra("Preencha o campo corretamente"), MsgBoxStyle.Exclamation)
                txtSENHA.Focus()

            Case Comum.RegistroSistema.ResultadoRegistroOnline.ErroInesperado
                MsgBox(DLLSessao.TraduzPalavra("Houve um erro inesperado ao registrar o sistema"), MsgBoxStyle.Critical)

            Case Comum.RegistroSistema.ResultadoRegistroOnline.LoginNaoEncontrado
                MsgBox(DLLSessao.TraduzPalavra("Email ou senha não encontrados"), MsgBoxStyle.Exclamation)
                txtEMAIL.Focus()

            Case Comum.RegistroSistema.ResultadoRegistroOnline.ConfigInvalida
                MsgBox(DLLSessao.TraduzPalavra("Existe um erro na configuração do registro"), MsgBoxStyle.Exclamation)

            Case Comum.RegistroSistema.ResultadoRegistroOnline.ProcessoCancelado
                MsgBox(DLLSessao.TraduzPalavra("Processo cancelado"), MsgBoxStyle.Exclamation)

        End Select

    End Sub

    Private Sub cmdFECHAR_Click(sender As System.Object, e As System.EventArgs) Handles cmdFECHAR.Click
        pnlREGISTRO.Visible = False
    End Sub

    ''' <summary>
    ''' Asks the running online registration to stop. The button is enabled again by the next cmdOK
    ''' click.
    ''' </summary>
    Private Sub btnCANCELAR_Click(sender As System.Object, e As System.EventArgs) Handles btnCANCELAR.Click
        objREG.CancelarRegistroOnline()
        btnCANCELAR.Enabled = False
    End Sub

    ''' <summary>
    ''' Shows the calendar at a fixed position, starting on the date already typed if it parses.
    ''' </summary>
    Private Sub btnVALIDADE_INICIO_Click(sender As System.Object, e As System.EventArgs) Handles btnVALIDADE_INICIO.Click
        mc.Location = New Drawing.Point(562, 109)
        If IsDate(mskDATA.Text) Then
            mc.SetDate(CDate(mskDATA.Text))
        End If

        mc.Visible = True
    End Sub

    ''' <summary>
    ''' Writes the picked date as dd/MM/yyyy, the same format used when loading the stored expiry.
    ''' </summary>
    Private Sub mc_DateSelected(sender As System.Object, e As System.Windows.Forms.DateRangeEventArgs) Handles mc.DateSelected
        mskDATA.Text = mc.SelectionStart.ToString("dd/MM/yyyy")
        mc.Visible = False
    End Sub

    ''' <summary>
    ''' Brings the calendar to the front whenever its visibility changes, so it is drawn above the
    ''' panels.
    ''' </summary>
    Private Sub mc_VisibleChanged(sender As System.Object, e As System.EventArgs) Handles mc.VisibleChanged
        mc.BringToFront()
    End Sub

    ''' <summary>
    ''' Normal registrations hide the expiry date and show the resource-control base, the 40-access
    ''' link and the purchase link. Any other option does the opposite.
    ''' </summary>
    Private Sub optT_REGISTRO_NORMAL_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles optT_REGISTRO_NORMAL.CheckedChanged
        mskDATA.Visible = Not optT_REGISTRO_NORMAL.Checked
        lblVENCIMENTO.Visible = Not optT_REGISTRO_NORMAL.Checked
        btnVALIDADE_INICIO.Visible = Not optT_REGISTRO_NORMAL.Checked
        lnkLIBERAR.Visible = optT_REGISTRO_NORMAL.Checked
        lblDATA_BASE_CONTROLE_RECURSOS.Visible = optT_REGISTRO_NORMAL.Checked
        mskDATA_BASE_CONTROLE_RECURSOS.Visible = optT_REGISTRO_NORMAL.Checked
        lnkADQUIRIR_RECURSOS.Visible = optT_REGISTRO_NORMAL.Checked
    End Sub

    ''' <summary>
    ''' Depends on index 0 being the mini product in each item set filled by AjustaTela. An index of
    ''' -1, with nothing selected, counts as the full product.
    ''' </summary>
    Private Function UsandoMiniEstacionamento() As Boolean
        Return cboTIPO_SISTEMA.SelectedIndex = 0
    End Function

    ''' <summary>
    ''' Mini allows only Normal or Validade, and the full product only Mensalidade or Anuidade. The
    ''' matching default is checked each time the product changes.
    ''' </summary>
    Private Sub cboTIPO_SISTEMA_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cboTIPO_SISTEMA.SelectedIndexChanged
        optT_REGISTRO_NORMAL.Enabled = UsandoMiniEstacionamento()
        optT_REGISTRO_VALIDADE.Enabled = UsandoMiniEstacionamento()
        optMENSALIDADE.Enabled = Not UsandoMiniEstacionamento()
        optANUIDADE.Enabled = Not UsandoMiniEstacionamento()
        If UsandoMiniEstacionamento() Then
            optT_REGISTRO_NORMAL.Checked = True
        Else
            optMENSALIDADE.Checked = True
        End If
    End Sub

    Private Sub lnkLIBERAR_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkLIBERAR.LinkClicked
        LiberarAcessos()
    End Sub

    ''' <summary>
    ''' After a Yes, a separate RegistroSistema built from the session alone releases 40 more
    ''' accesses. The link is then disabled so it cannot be used twice from this screen.
    ''' </summary>
    Private Sub LiberarAcessos()
        Dim sb As New StringBuilder
        With sb
            .Append(DLLSessao.TraduzPalavra("Ao liberar mais 40 acessos, você terá um tempo extra para providenciar o registro definitivo do sistema."))
            .Append(" ")
            .AppendLine(DLLSessao.TraduzPalavra("Depois disso, não será possível liberar mais acessos."))
            .AppendLine()
            .AppendLine(DLLSessao.TraduzPalavra("Tem certeza que deseja continuar?"))
        End With

        If MessageBox.Show(sb.ToString, DLLSessao.TituloAplicacao, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
            Dim objREG As New Comum.RegistroSistema(DLLSessao)
            objREG.LiberarMais40Acessos()

            lnkLIBERAR.Enabled = False

            sb.Clear()
            With sb
                .Append(DLLSessao.TraduzPalavra("Foram liberados mais 40 acessos para este sistema."))
                .Append(" ")
                .AppendLine(DLLSessao.TraduzPalavra("Reinicie o sistema para continuar a utilização"))
            End With

            MsgBox(sb.ToString, MsgBoxStyle.Information)
        End If
    End Sub

    ''' <summary>
    ''' Stamps the current year and month in the yyyy/MM form the mask expects and runs the
    ''' configuration OK handler, which validates and saves it. The current month passes the
    ''' base-date check because its 15th is not after the current month's 15th.
    ''' </summary>
    Private Sub lnkADQUIRIR_RECURSOS_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkADQUIRIR_RECURSOS.LinkClicked
        Dim Msg As String = DLLSessao.TraduzPalavra("Isto irá gerar novo registro.") & vbNewLine &
                            DLLSessao.TraduzPalavra("Confirma aquisição do controle de recursos?")
        If MsgBox(Msg, MsgBoxStyle.Question Or MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            mskDATA_BASE_CONTROLE_RECURSOS.Text = Now.ToString("yyyy/MM")
            btnCONFIG_OK_Click(Nothing, Nothing)
        End If

    End Sub

    ''' <summary>
    ''' Ctrl+Tab or Ctrl+Alt+M unlocks the resource-control base field for editing, and focuses it
    ''' if the configuration panel is open.
    ''' </summary>
    Private Sub frmREGISTRO_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If (e.Control And e.KeyCode = Keys.Tab) Or (e.Control And e.Alt And e.KeyCode = Keys.M) Then
            mskDATA_BASE_CONTROLE_RECURSOS.ReadOnly = False
            If pnlCONFIG.Visible Then mskDATA_BASE_CONTROLE_RECURSOS.Focus()
        End If

    End Sub

    ''' <summary>
    ''' After confirmation, RemoverRegistro clears the registrations of all companies.
    ''' </summary>
    Private Sub lblREMOVER_REGISTROS_LinkClicked(sender As Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lblREMOVER_REGISTROS.LinkClicked
        If MsgBox(DLLSessao.TraduzPalavra("Esta operação irá remover os registros de todas as empresas, sendo necessárias novas chaves para a liberação destas. Deseja continuar?"), MsgBoxStyle.Question Or MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            objREG.RemoverRegistro()
        End If
    End Sub

    Private Sub btnFECHAR_ARQUIVO_Click(sender As Object, e As EventArgs) Handles btnFECHAR_ARQUIVO.Click
        pnlARQUIVO.Visible = False
    End Sub

    ''' <summary>
    ''' Saves the file produced by SalvarArquivoRSE at the chosen path. Cancelling the dialog does
    ''' nothing.
    ''' </summary>
    Private Sub lnkSALVAR_ARQUIVO_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkSALVAR_ARQUIVO.LinkClicked
        Dim save As New SaveFileDialog
        save.Filter = DLLSessao.TraduzPalavra("Arquivo") & " RSE (*.rse)|*.rse"

        If Not save.ShowDialog() = Windows.Forms.DialogResult.OK Then Exit Sub

        If objREG.SalvarArquivoRSE(save.FileName) Then
            MsgBox(DLLSessao.TraduzPalavra("Arquivo salvo com êxito"), MsgBoxStyle.Information)
        Else
            MsgBox(DLLSessao.TraduzPalavra("Houve um erro ao salvar o arquivo"), MsgBoxStyle.Critical)
        End If
    End Sub

    ''' <summary>
    ''' Imports a CSE file and, on success, reloads the data so the grid and info text reflect the
    ''' imported content.
    ''' </summary>
    Private Sub lnkIMPORTAR_ARQUIVO_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkIMPORTAR_ARQUIVO.LinkClicked
        Dim open As New OpenFileDialog
        open.Filter = DLLSessao.TraduzPalavra("Arquivo") & " CSE (*.cse)|*.cse"

        If Not open.ShowDialog() = Windows.Forms.DialogResult.OK Then Exit Sub

        If objREG.ImportarArquivoCSE(open.FileName) Then
            MsgBox(DLLSessao.TraduzPalavra("Arquivo importado com êxito"), MsgBoxStyle.Information)
            CarregaDados()
        Else
            MsgBox(DLLSessao.TraduzPalavra("Houve um erro ao importar o arquivo"), MsgBoxStyle.Critical)
        End If
    End Sub
End Class
