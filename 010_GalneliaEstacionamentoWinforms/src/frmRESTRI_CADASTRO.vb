''' <summary>
''' Edits which registration-screen actions each user is restricted from, using a tree whose leaf
''' screens each carry three action children. Rows returned by RestricoesCadastros are turned into
''' folder nodes from pipe-separated paths; a screen node holds its Integer id in Tag, and its
''' action children hold TiposAcao values. Selecting a user clears every check, then checks each
''' action for which VerificaRestricaoCadastro reports a restriction, then derives the folder and
''' screen checks from their children. Saving deletes the user's restrictions and re-inserts one for
''' each checked action node. While parent checks are derived, a non-Nothing trvMENUS.Tag tells
''' AfterCheck not to cascade.
''' </summary>
Public Class frmRESTRI_CADASTRO
    ''' <summary>
    ''' Set from the combo in TestarNodo; SalvarNode writes every restriction under this id.
    ''' </summary>
    Private _usuarioId As Integer

    Private Sub AjustarTela()
        Location = New Point(10, 10)

        DLLSessao.TraduzTela(Me, toolTipRestricoes, False, False)

        ' Non-administrators can browse the tree but cannot save.
        btnCONCLUIR.Enabled = DLLSessao.DadosUsuario.Administrador
    End Sub

    Private Sub EncherCombos()
        Dim consultas As New Comum.Consultas(DLLSessao)

        ' Each "caminho" is split on "|", so "A|B" gives a root "A" with a child screen node "B"
        ' whose Tag is the row id.
        For Each linha As DataRow In (New Galnelia.Comum.RestricoesCadastros(DLLSessao)).RetornaDtTelasCadastro().Rows
            CriarNode(linha("caminho").ToString.Split("|"c), linha("id"))
        Next

        trvMENUS.ExpandAll()
        trvMENUS.TopNode = trvMENUS.Nodes(0)

        If DLLSessao.DadosUsuario.Administrador Then
            cboUSUARIO.DisplayMember = "nome"
            cboUSUARIO.ValueMember = "id"
            ' Excludes id 1 and the signed-in user, so an administrator cannot restrict their own
            ' account; for non-administrators the combo stays empty.
            cboUSUARIO.DataSource = consultas.RetornaTabela("select id, nome from usuarios where id <> 1 and id <> " & DLLSessao.DadosUsuario.ID.ToString & " order by id", 0, False)

            If cboUSUARIO.Items.Count > 0 Then
                cboUSUARIO.SelectedIndex = 0
            End If
        End If
    End Sub

    ''' <summary>
    ''' Intermediate segments reuse or create folder nodes. The last segment gets the id and three
    ''' action children in the fixed order Incluir, Alterar, Excluir, which TestarNodo reaches by
    ''' index 0, 1 and 2. A repeated path would add three more children.
    ''' </summary>
    Private Sub CriarNode(Caminho As String(), NodeTag As Integer)
        Dim AuxNodes As TreeNodeCollection = trvMENUS.Nodes

        Dim UltimoNode As TreeNode

        For PosicaoCaminho As Integer = 0 To Caminho.Length - 1
            UltimoNode = ProcurarNode(AuxNodes, Caminho(PosicaoCaminho))

            If PosicaoCaminho < Caminho.Length - 1 Then
                AuxNodes = UltimoNode.Nodes
            Else
                UltimoNode.Tag = NodeTag
                UltimoNode.Nodes.Add(DLLSessao.TraduzPalavra("Incluir", False, False)).Tag = Comum.RestricoesCadastros.TiposAcao.Incluir
                UltimoNode.Nodes.Add(DLLSessao.TraduzPalavra("Alterar", False, False)).Tag = Comum.RestricoesCadastros.TiposAcao.Alterar
                UltimoNode.Nodes.Add(DLLSessao.TraduzPalavra("Excluir", False, False)).Tag = Comum.RestricoesCadastros.TiposAcao.Excluir
            End If
        Next
    End Sub

    ''' <summary>
    ''' Matches exact text among direct children only and appends a new child when none matches, so
    ''' equal paths share nodes.
    ''' </summary>
    Private Function ProcurarNode(ByRef Nodes As TreeNodeCollection, Texto As String) As TreeNode
        Dim RetNode As TreeNode = Nothing

        For Each Nodo As TreeNode In Nodes
            If Nodo.Text = Texto Then
                RetNode = Nodo
                Exit For
            End If
        Next

        If RetNode Is Nothing Then
            RetNode = Nodes.Add(Texto)
        End If

        Return RetNode
    End Function

#Region "Tratamento dos nodes"

    ''' <summary>
    ''' Sets the node and every descendant, depth first.
    ''' </summary>
    Private Sub MarcarDesmarcarNodo(marcar As Boolean, node As TreeNode)
        node.Checked = marcar

        For Each subNode As TreeNode In node.Nodes
            MarcarDesmarcarNodo(marcar, subNode)
        Next
    End Sub

    Private Sub TestarNodo(node As TreeNode)
        ' Only screen nodes have an Integer Tag; a boxed TiposAcao has the enum's own type, so
        ' action and folder nodes fall to the recursive branch.
        If node.Tag IsNot Nothing AndAlso node.Tag.GetType Is GetType(Integer) Then

            Dim restricoesCadastros = New Comum.RestricoesCadastros(DLLSessao)
            Dim idTela = CInt(node.Tag)

            _usuarioId = cboUSUARIO.SelectedValue

            ' Ids above 10000 are offset custom-field screens: 10005 is checked as screen 5
            ' through the Integer overload, while other ids are cast to TiposTelasCadastro.
            If idTela > 10000 Then
                Dim idTelaCampoPersonalizado = idTela - 10000

                If restricoesCadastros.VerificaRestricaoCadastro(_usuarioId, idTelaCampoPersonalizado, Comum.RestricoesCadastros.TiposAcao.Incluir) Then
                    ' Checks are only ever set here, never cleared; the user-change handler clears
                    ' them beforehand.
                    node.Nodes(0).Checked = True
                End If
                If restricoesCadastros.VerificaRestricaoCadastro(_usuarioId, idTelaCampoPersonalizado, Comum.RestricoesCadastros.TiposAcao.Alterar) Then
                    node.Nodes(1).Checked = True
                End If
                If restricoesCadastros.VerificaRestricaoCadastro(_usuarioId, idTelaCampoPersonalizado, Comum.RestricoesCadastros.TiposAcao.Excluir) Then
                    node.Nodes(2).Checked = True
                End If

            Else
                Dim idTelaCadastro = CType(idTela, Comum.RestricoesCadastros.TiposTelasCadastro)

                If restricoesCadastros.VerificaRestricaoCadastro(_usuarioId, idTelaCadastro, Comum.RestricoesCadastros.TiposAcao.Incluir) Then
                    node.Nodes(0).Checked = True
                End If
                If restricoesCadastros.VerificaRestricaoCadastro(_usuarioId, idTelaCadastro, Comum.RestricoesCadastros.TiposAcao.Alterar) Then
                    node.Nodes(1).Checked = True
                End If
                If restricoesCadastros.VerificaRestricaoCadastro(_usuarioId, idTelaCadastro, Comum.RestricoesCadastros.TiposAcao.Excluir) Then
                    node.Nodes(2).Checked = True
                End If
            End If

        Else
            For Each subNode As TreeNode In node.Nodes
                TestarNodo(subNode)
            Next

        End If
    End Sub

    ''' <summary>
    ''' Post-order: children are settled first, so a node ends up checked only if every child is
    ''' checked. A screen with Incluir and Alterar checked but Excluir unchecked stays unchecked,
    ''' and so does its folder. Leaves keep their state.
    ''' </summary>
    Private Sub VerificarMarcarNodo(node As TreeNode)
        If node.Nodes.Count = 0 Then
            Exit Sub

        Else
            Dim marcado As Boolean = True

            For Each subNode As TreeNode In node.Nodes
                VerificarMarcarNodo(subNode)

                If Not subNode.Checked Then
                    marcado = False
                End If
            Next

            node.Checked = marcado

        End If
    End Sub

    ''' <summary>
    ''' Only checked action nodes are written; the parent's Tag gives the screen id, with the same
    ''' 10000 offset rule as TestarNodo.
    ''' </summary>
    Private Sub SalvarNode(Node As TreeNode, ByRef restricoesCadastros As Comum.RestricoesCadastros)
        If Node.Tag IsNot Nothing AndAlso Node.Tag.GetType Is GetType(Comum.RestricoesCadastros.TiposAcao) Then
            If Node.Checked Then
                Dim idTela As Integer = Node.Parent.Tag
                If idTela > 10000 Then
                    restricoesCadastros.IncluirRestricao(_usuarioId, idTela - 10000, Node.Tag)
                Else
                    restricoesCadastros.IncluirRestricao(_usuarioId, CType(idTela, Comum.RestricoesCadastros.TiposTelasCadastro), Node.Tag)
                End If
            End If

        Else
            For Each subNode As TreeNode In Node.Nodes
                SalvarNode(subNode, restricoesCadastros)
            Next

        End If
    End Sub

#End Region

#Region "Eventos da Tela"

    Private Sub frmRESTRI_CADASTRO_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        GC.Collect()
    End Sub

    Private Sub frmRESTRI_CADASTRO_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AjustarTela()
        EncherCombos()

        ' Non-administrators also get this message, because their combo is never filled.
        If cboUSUARIO.Items.Count = 0 Then
            MsgBox(DLLSessao.TraduzPalavra("Não há outros usuários cadastrados no sistema para restringir acessos às telas", False, False), MsgBoxStyle.Information)
        End If
    End Sub

    Private Sub trvMENUS_AfterCheck(sender As Object, e As System.Windows.Forms.TreeViewEventArgs) Handles trvMENUS.AfterCheck
        ' Set only while VerificarMarcarNodo runs; without it, unchecking a parent would also
        ' clear its partly checked children and lose the loaded restrictions.
        If trvMENUS.Tag IsNot Nothing Then
            Exit Sub
        End If

        ' A manual check or uncheck spreads to every descendant.
        For Each node As TreeNode In e.Node.Nodes
            MarcarDesmarcarNodo(e.Node.Checked, node)
        Next
    End Sub

    Private Sub btnCANCELAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCANCELAR.Click
        Me.Close()
    End Sub

#End Region

    Private Sub cboUSUARIO_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboUSUARIO.SelectedIndexChanged
        ' Clears all checks, because TestarNodo can only add them.
        For Each node As TreeNode In trvMENUS.Nodes
            MarcarDesmarcarNodo(False, node)
        Next

        If cboUSUARIO.SelectedIndex = -1 Then
            Exit Sub
        End If

        ' Hidden so the user does not see the tree flicker through intermediate states while it is
        ' rebuilt.
        trvMENUS.Visible = False
        Application.DoEvents()

        For Each node As TreeNode In trvMENUS.Nodes
            TestarNodo(node)
        Next

        ' Suppresses the AfterCheck cascade during the roll-up below.
        trvMENUS.Tag = 1

        For Each node As TreeNode In trvMENUS.Nodes
            VerificarMarcarNodo(node)
        Next

        trvMENUS.Tag = Nothing
        trvMENUS.Visible = True
    End Sub

    Private Sub btnCONCLUIR_Click(sender As Object, e As EventArgs) Handles btnCONCLUIR.Click
        If cboUSUARIO.SelectedIndex = -1 Then
            MsgBox(DLLSessao.TraduzPalavra("Selecione um usuário corretamente", False, False), MsgBoxStyle.Exclamation)
        Else
            btnCONCLUIR.Enabled = False

            Dim restricoesCadastros As New Comum.RestricoesCadastros(DLLSessao)

            ' Deletes all of the user's restrictions first, so an action that is now unchecked is
            ' removed rather than left stored.
            restricoesCadastros.ExcluirRestricoes(cboUSUARIO.SelectedValue)

            For Each node As TreeNode In trvMENUS.Nodes
                SalvarNode(node, restricoesCadastros)
            Next

            ' Re-enabled after the loop, so a second save cannot start while one is being written.
            btnCONCLUIR.Enabled = True

            MsgBox(DLLSessao.TraduzPalavra("Alterações salvas com êxito", False, False), MsgBoxStyle.Information)
        End If
    End Sub
End Class
