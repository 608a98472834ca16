' Prepares the person data form before use: it translates captions, positions panels and shows or
' hides fields according to the equipment types stored in the database and the session's
' configuration flags. One pass over the equipment table combines the capabilities of all types. A
' feature any type supports is switched on, and length limits shrink to the smallest value any
' type reports. It also sets the class-level flags for lettered identifiers and comma provisional
' numbers, and builds the empty tables behind the extra access levels and the multiple-numbers
' grid.
Option Strict Off

Imports Galnelia.ControlsNet
Imports Galnelia.Estacionamento
Imports Galnelia.Comum

Partial Public Class frmPESSOA_DADOS
    Inherits System.Windows.Forms.Form

#Region "Variáveis de Escopo"

#End Region

    Private Sub Ajusta_Tela()

        Dim OBJCON As New Galnelia.Comum.Consultas(DLLSessao)
        Dim oEquip As New Galnelia.Comum.ListaEquipamentosDisponiveis(DLLSessao, True)

        Dim Tamanho1 As Integer
        Dim Tabela As DataTable
        Dim TipoEquip As Integer
        ' Starts at 20, the ceiling for the identifier length; with no equipment rows the field
        ' keeps 20 characters, and types reporting 16 and 10 leave 10.
        Dim TamanhoTotal As Integer = 20

        Dim Marca As String

        Dim oUsuario As New Galnelia.Comum.Usuarios(DLLSessao)

        DLLSessao.TraduzTela(Me, ToolTipPessoas, False, False)

        Me.Top = 15
        Me.Left = 110

        CentralizaObjeto(pnlADICIONAIS, Me)
        pnlHENRY7X.Location = New Point(428, 405)
        CentralizaObjeto(pnlPROCESSO, Me)
        CentralizaObjeto(pnlVARIOS_NUMEROS, Me)

        lblN_IDENTIFICADOR.Text = DLLSessao.RetornaNomeCampo("CONFIG_Nome_Pessoas_NIdentificador", "Nº Provisório")
        lblN_FOLHA.Text = DLLSessao.RetornaNomeCampo("CONFIG_Nome_Pessoas_NFolha", lblN_FOLHA.Text)
        lnkUSAR_SUGESTAO.Text = DLLSessao.TraduzPalavra("Novo", False, False) & " " & DLLSessao.RetornaNomeCampo("CONFIG_Nome_Pessoas_NIdentificador", "Nº Provisório")

        'Provisorio
        lnkPROVISORIO.Text = DLLSessao.RetornaNomeCampo("CONFIG_Nome_Pessoas_NProvisorio", "Nº Provisório")
        ' Copies the link's already-resolved caption so the label and link always read the same.
        lblPROVISORIO.Text = lnkPROVISORIO.Text
        lblPROVISORIO_TITULO.Text = DLLSessao.RetornaNomeCampo("CONFIG_Nome_Pessoas_NProvisorio", "Provisório")

        ' Outside Portuguese the postal code fields lose their mask; the helper's returned control
        ' replaces each field.
        If DLLSessao.Idioma <> Galnelia.Comum.Consultas.Idioma.Portugues Then
            mskCEP = LimparMascaraCep(mskCEP)
            txtCOBRANCA_CEP = LimparMascaraCep(txtCOBRANCA_CEP)
        End If

        ' One row per equipment, so a type can appear several times; repeats only set the same
        ' flags again.
        Tabela = OBJCON.RetornaTabela("select tipo from equipamentos", 0, False)

        Marca = ""

        For K = 0 To Tabela.Rows.Count - 1

            ' With Option Strict Off the cell's Object value converts implicitly to Integer.
            TipoEquip = Tabela.Rows(K)(0)

            ' Controls are only ever made visible inside the loop, never hidden, so a single
            ' capable type is enough to show them.
            If oEquip.UsaDigital(TipoEquip) = True Then
                lnkDIGITAIS.Visible = True
                chkN_DIGITAL.Visible = True
            End If

            ' Lower-cased so the brand comparisons below ignore case.
            Marca = oEquip.RetornaMarca(TipoEquip, False, False).ToLower

            If Marca = "henry" Then
                Me.pnlHENRY7X.Visible = True
            End If

            If Marca = "tecnibra" Then
                Me.chkNAO_UTILIZAR_TECLADO.Visible = True
            End If

            If oEquip.PermitirMaster(TipoEquip) Then
                chkMASTER.Visible = True
            End If

            If oEquip.UsaNIdentificadorComLetras(TipoEquip) Then
                PermiteLetrasNIdentificador = True
            End If

            If oEquip.PermitirNumeroProvisorioComVirgula(TipoEquip) Then
                PermiteNumeroProvisorioComVirgula = True
            End If

            If oEquip.UsaSenha(TipoEquip) Then
                lblSENHA.Visible = True
                txtSENHA.Visible = True

                Dim tamanho As Integer = oEquip.RetornarTamanhoSenha(TipoEquip)

                ' Keeps the smallest password length across types: sizes 6 then 4 give 4, and a
                ' later 8 does not raise it again.
                If tamanho < Me.txtSENHA.MaxLength Then
                    Me.txtSENHA.MaxLength = tamanho
                End If
            End If

            Tamanho1 = oEquip.RetornarQuantidadeMaximasDigitosNIdentificador(TipoEquip)

            If Tamanho1 < TamanhoTotal Then
                TamanhoTotal = Tamanho1
            End If

        Next K

        Me.txtMATRICULA.MaxLength = TamanhoTotal

        Tabela.Dispose()

        Me.cboESTADO.Enabled = Not DLLSessao.DadosUsuario.BloquearEstadoPessoas

        ' With suggestions enabled, the several-numbers link is hidden and the suggestion link
        ' shown instead.
        If DLLSessao.LerConfig("SugestaoNIdentificador") = "True" Then
            lnkUSAR_SUGESTAO.Visible = True
            lnkVARIOS_NUMEROS.Visible = False
        Else
            lnkUSAR_SUGESTAO.Visible = False
        End If

        ' An automatic identifier turns the field into a read-only placeholder showing the
        ' translated word in parentheses, and also hides the several-numbers link.
        If DLLSessao.LerConfig("NIdentificadorAutomatico") = "True" Then
            txtMATRICULA.ReadOnly = True
            txtMATRICULA.Text = "(" & DLLSessao.TraduzPalavra("Automático", False, False) & ")"
            lnkVARIOS_NUMEROS.Visible = False
        End If

        If DLLSessao.LerConfig("SugestaoNIdentificador") = "True" Then
            lnkUSAR_SUGESTAO.Visible = True
        Else
            lnkUSAR_SUGESTAO.Visible = False
        End If

        ' Only the exact value "1" shows the Mifare reader panel.
        If DLLSessao.LerConfig("CampoLeitorMifare") = "1" Then
            Me.pnlMIFARE.Visible = True
        Else
            Me.pnlMIFARE.Visible = False
        End If

        ' Only the exact string "True" masks the identifier like a password.
        If DLLSessao.LerConfig("UsarMascaraNIdentificador").Equals("True") Then
            Me.txtMATRICULA.UseSystemPasswordChar = True
        Else
            Me.txtMATRICULA.UseSystemPasswordChar = False
        End If

        ' In this special mode the environment selector appears. If the password row is visible
        ' the form grows 30 pixels to fit it; otherwise the selector and its label move up into
        ' the password row's space.
        If modPUBLICO.ESPECIAL_APOIO_SPLENDOR Then

            Me.lblAMBIENTE.Visible = True
            Me.cboAMBIENTE.Visible = True

            If Me.lblSENHA.Visible Then
                Me.Height += 30
            Else
                Me.cboAMBIENTE.Location = New Point(Me.cboAMBIENTE.Location.X, Me.cboAMBIENTE.Location.Y - 27)
                Me.lblAMBIENTE.Location = New Point(Me.lblAMBIENTE.Location.X, Me.lblAMBIENTE.Location.Y - 30)
            End If

        End If

        Me.Text &= " " & DLLSessao.TraduzPalavra("Pessoas", False, False)

        ' Places the status label 8 pixels to the right of its caption, whatever the caption's
        ' translated width.
        lblSTATUS.Left = Label1.Left + Label1.Width + 8

        chk7XRELE1.Text = DLLSessao.TraduzPalavra("Rele", False, False) & "1"
        chk7XRELE2.Text = DLLSessao.TraduzPalavra("Rele", False, False) & "2"
        chk7XRELE3.Text = DLLSessao.TraduzPalavra("Rele", False, False) & "3"

        lblFILTRO1.Text &= "1"
        lblFILTRO2.Text &= "2"
        lblFILTRO3.Text &= "3"
        lblFILTRO4.Text &= "4"
        lblFILTRO5.Text &= "5"

        ' The configured filter names become the captions; an empty name hides the matching combo
        ' below.
        lblFILTRO1.Text = DLLSessao.LerConfig("Nome_Filtro1")
        lblFILTRO2.Text = DLLSessao.LerConfig("Nome_Filtro2")
        lblFILTRO3.Text = DLLSessao.LerConfig("Nome_Filtro3")
        lblFILTRO4.Text = DLLSessao.LerConfig("Nome_Filtro4")
        lblFILTRO5.Text = DLLSessao.LerConfig("Nome_Filtro5")

        cboFILTRO1.Visible = lblFILTRO1.Text <> ""
        cboFILTRO2.Visible = lblFILTRO2.Text <> ""
        cboFILTRO3.Visible = lblFILTRO3.Text <> ""
        cboFILTRO4.Visible = lblFILTRO4.Text <> ""
        cboFILTRO5.Visible = lblFILTRO5.Text <> ""

        ' Recreated on each call, so any earlier level rows are discarded.
        dtOUTROS_NIVEIS = New DataTable()
        dtOUTROS_NIVEIS.Columns.Add("id", GetType(System.Int32))
        dtOUTROS_NIVEIS.Columns.Add("descricao", GetType(System.String))

        'Impede que as labels conflitem
        For Each ctrl As Control In Me.Panel1.Controls
            ' Link labels in Panel1 leave the tab order, so Tab moves only between the input
            ' fields.
            If TypeOf ctrl Is LinkLabel Then
                ctrl.TabStop = False
            End If
        Next

        lblIDADE.Text = ""

        ' Centres the billing panel relative to the additional-data panel rather than the form.
        CentralizaObjeto(Me.pnlCOBRANCA, Me.pnlADICIONAIS)

        ' A local table gives the grid its schema. The id columns are hidden and carry keys, and
        ' each visible column is read-only.
        Dim dtVariosNumeros As New DataTable
        dtVariosNumeros.Columns.Add("pessoa_id", GetType(System.Int32))
        dtVariosNumeros.Columns.Add("numero", GetType(System.String))
        dtVariosNumeros.Columns.Add("nivel_id", GetType(System.String))
        dtVariosNumeros.Columns.Add("nivel_texto", GetType(System.String))
        dtVariosNumeros.Columns.Add("processo_id_liberado", GetType(System.String))
        dtVariosNumeros.Columns.Add("processo_liberado_texto", GetType(System.String))
        dtVariosNumeros.Columns.Add("processo_id_negado", GetType(System.String))
        dtVariosNumeros.Columns.Add("processo_negado_texto", GetType(System.String))

        dgvVARIOS_NUMEROS.DataSource = dtVariosNumeros
        dgvVARIOS_NUMEROS.Columns("pessoa_id").Visible = False
        dgvVARIOS_NUMEROS.Columns("nivel_id").Visible = False
        dgvVARIOS_NUMEROS.Columns("processo_id_liberado").Visible = False
        dgvVARIOS_NUMEROS.Columns("processo_id_negado").Visible = False
        dgvVARIOS_NUMEROS.Columns("numero").HeaderText = "Número"
        dgvVARIOS_NUMEROS.Columns("numero").Width = 100
        dgvVARIOS_NUMEROS.Columns("numero").ReadOnly = True
        dgvVARIOS_NUMEROS.Columns("nivel_texto").HeaderText = "Nível de Acesso"
        dgvVARIOS_NUMEROS.Columns("nivel_texto").Width = 140
        dgvVARIOS_NUMEROS.Columns("nivel_texto").ReadOnly = True
        dgvVARIOS_NUMEROS.Columns("processo_liberado_texto").HeaderText = "Processo Liberado"
        dgvVARIOS_NUMEROS.Columns("processo_liberado_texto").Width = 140
        dgvVARIOS_NUMEROS.Columns("processo_liberado_texto").ReadOnly = True
        dgvVARIOS_NUMEROS.Columns("processo_negado_texto").HeaderText = "Processo Negado"
        dgvVARIOS_NUMEROS.Columns("processo_negado_texto").Width = 140
        dgvVARIOS_NUMEROS.Columns("processo_negado_texto").ReadOnly = True

        ' Runs after the Portuguese headers are set so that the translation replaces them.
        DLLSessao.TraduzGrid(Me.dgvVARIOS_NUMEROS, False)

    End Sub

End Class
