''' <summary>
''' Lets an administrator choose which menu items of the main window are restricted for another
''' user. On load, each item of the main form's menu strip is copied, depth first, into a tree of
''' checkable nodes, and every node is also kept in the flat list `nodes`. Picking a user clears all
''' checks and then checks the nodes whose names are stored for that user in `usuarios_menus`.
''' Saving deletes that user's stored entries and inserts one per checked node.
''' </summary>
Public Class frmMENUS

    ''' <summary>
    ''' Holds nodes in insertion order, with a parent always before its children. Loading, parent
    ''' lookup and saving all scan this list; the TreeView holds the hierarchy.
    ''' </summary>
    Private nodes As New List(Of TreeNode)
    Private Sub frmMENUS_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        GC.Collect()
    End Sub

    Private Sub frmMENUS_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Cursor.Current = Cursors.WaitCursor

        Ajusta_Tela()
        Atualiza_Grade()

        ' Set only after `Ajusta_Tela` has bound the combo, so the SelectedIndexChanged events
        ' raised by data binding do nothing. The explicit call below then loads the checks once,
        ' and with no users it still clears every check.
        Me.cboUSUARIO.Tag = 1

        If Me.cboUSUARIO.Items.Count <> 0 Then Me.cboUSUARIO.SelectedIndex = 0
        Me.cboUSUARIO_SelectedIndexChanged(Nothing, Nothing)

        If Me.cboUSUARIO.Items.Count = 0 Then
            modPRINCIPAL.MsgBox(modPRINCIPAL.DLLSessao.TraduzPalavra("Não há outros usuários cadastrados no sistema para restringir acessos às telas", False, False), MsgBoxStyle.Information)
        End If

        Cursor.Current = Cursors.Default
    End Sub

#Region "Funções e Procedimentos"
    Private Sub Ajusta_Tela()
        Me.Top = 10
        Me.Left = 10

        modPRINCIPAL.DLLSessao.TraduzTela(Me, ToolTipMenus, False, False)

        Enche_combo()

        ' Only administrators can save. For other users `Enche_combo` binds nothing, so the combo
        ' stays empty and the message above is shown.
        Me.btnCONCLUIR.Enabled = modPRINCIPAL.DLLSessao.DadosUsuario.Administrador
    End Sub

    Private Sub Enche_combo()
        Dim Cons As New Galnelia.Comum.Consultas(modPRINCIPAL.DLLSessao)

        If modPRINCIPAL.DLLSessao.DadosUsuario.Administrador = True Then
            With Me.cboUSUARIO
                ' Leaves out id 1 and the logged-in user, so users cannot restrict themselves.
                .DataSource = Cons.RetornaTabela("select id, nome from usuarios where id <> 1 and id <> " & modPRINCIPAL.DLLSessao.DadosUsuario.ID.ToString + " order by id", 0, False)
                .DisplayMember = "nome"
                .ValueMember = "id"
            End With
        End If

    End Sub

    Private Sub Atualiza_Grade()
        Dim Cons As New Galnelia.Comum.Consultas(modPRINCIPAL.DLLSessao)
        Dim dados As DataTable = New DataTable

        Dim SQL As New System.Text.StringBuilder

        Me.TreeView1.BeginUpdate()

        ' Each top-level menu item is passed with an empty parent name, which makes it a root node
        ' in the tree.
        For Each item As ToolStripMenuItem In frmPRINCIPAL.MenuStrip.Items
            IncluirMenus("", item)
        Next

        Me.TreeView1.ExpandAll()
        Me.TreeView1.EndUpdate()
        ' Selects the first node added, which comes from the first top-level menu item that was
        ' kept.
        Me.TreeView1.SelectedNode = nodes(0)

    End Sub

    ''' <summary>
    ''' Adds the item before recursing into its children, so a child can find its parent already in
    ''' `nodes`. Separators and other items that are not `ToolStripMenuItem` are skipped.
    ''' </summary>
    Private Sub IncluirMenus(ByVal PaiNome As String, ByVal menu As ToolStripMenuItem)
        IncluirNode(PaiNome, menu.Text, menu.Name)

        For Each subItem As Object In menu.DropDownItems
            If TypeOf (subItem) Is ToolStripMenuItem Then
                Dim subMenu As ToolStripMenuItem = DirectCast(subItem, ToolStripMenuItem)
                IncluirMenus(menu.Name, subMenu)
            End If
        Next
    End Sub

    Private Sub IncluirNode(ByVal PaiNome As String, ByVal FilhoTexto As String, ByVal FilhoNome As String)
        Dim lação As Integer

        ' Items whose caption begins with "&" go neither into the tree nor into `nodes`.
        If FilhoTexto.StartsWith("&") Then
            Exit Sub
        End If

        Dim nNode As New TreeNode()

        With nNode
            .Name = FilhoNome
            .Text = FilhoTexto
        End With

        nodes.Add(nNode)

        If PaiNome.Length = 0 Then 'Inclui o PAI e os FILHOS
            Me.TreeView1.Nodes.Add(nNode)
        Else 'Inclui os FILHOS
            ' Uses the first node whose Name matches the parent name. If no node matches, the new
            ' node is kept only in `nodes`.
            For lação = 0 To nodes.Count - 1
                If nodes(lação).Name = PaiNome Then
                    nodes(lação).Nodes.Add(nNode)
                    Exit For
                End If
            Next
        End If
    End Sub

#End Region

#Region "TOOLBARS"
    Private Sub btnCANCELAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCANCELAR.Click
        Me.Close()
    End Sub

    Private Sub btnCONCLUIR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCONCLUIR.Click

        If Me.cboUSUARIO.SelectedValue Is Nothing Then
            modPRINCIPAL.MsgBox(modPRINCIPAL.DLLSessao.TraduzPalavra("Selecione um usuário corretamente", False, False), MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        Dim Usr As New Galnelia.Comum.Usuarios(modPRINCIPAL.DLLSessao)

        Me.btnCONCLUIR.Enabled = False
        Cursor.Current = Cursors.WaitCursor

        ' Removing everything before inserting makes the stored set match exactly the checked
        ' nodes, using each node's Name, which is the menu item's Name.
        Usr.ApagaRestricaoMenuTodos(CInt(Me.cboUSUARIO.SelectedValue))

        For lação = 0 To nodes.Count - 1
            If nodes(lação).Checked = True Then
                Usr.IncluiRestricaoMenu(CInt(Me.cboUSUARIO.SelectedValue), nodes(lação).Name)
            End If
        Next

        Me.btnCONCLUIR.Enabled = True
        Cursor.Current = Cursors.Default

        modPRINCIPAL.MsgBox(modPRINCIPAL.DLLSessao.TraduzPalavra("As alterações foram salvas com êxito", False, False), MsgBoxStyle.Information)
    End Sub

    Private Sub cboUSUARIO_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboUSUARIO.SelectedIndexChanged
        Dim Cons As New Galnelia.Comum.Consultas(modPRINCIPAL.DLLSessao)
        Dim dados As New DataTable

        ' Ignored while Tag is not 1, during the form's initial binding.
        If CInt(Me.cboUSUARIO.Tag) = 1 Then
            Cursor.Current = Cursors.WaitCursor
            For lação = 0 To nodes.Count - 1
                nodes(lação).Checked = False
            Next
            If Me.cboUSUARIO.SelectedIndex <> -1 Then
                ' Each returned menu name checks every node with that Name, not just the first
                ' one.
                dados = Cons.RetornaTabela("Select nome_menu from usuarios_menus where usuario_id = " & Me.cboUSUARIO.SelectedValue.ToString(), 0, False)
                For Each reg As DataRow In dados.Rows
                    For lação = 0 To nodes.Count - 1
                        If nodes(lação).Name = reg(0).ToString Then
                            nodes(lação).Checked = True
                        End If
                    Next
                Next
            End If
            Cursor.Current = Cursors.Default
        End If
    End Sub

    Private Sub btnHELP_Click(sender As Object, e As EventArgs) Handles btnHELP.Click
        ' Opens the help page for this screen.
        modPRINCIPAL.DLLSessao.AbrirAjudaEspecifica("restriesaosmenus.html")
    End Sub
#End Region
End Class
