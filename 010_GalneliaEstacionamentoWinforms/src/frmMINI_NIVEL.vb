''' <summary>
''' Small form that shows, for one access level, whether each equipment is blocked, free or tied to
''' a named schedule. Carrega_nivel first creates the three time columns. For a non-zero id it
''' replaces them with Equipamento and Acesso columns, then runs one niveis_itens/horarios query per
''' equipment row. The label shows the level description returned by Niveis.
''' </summary>
Public Class frmMINI_NIVEL

    Private Sub Ajusta_tela()

        dgvGRADE.Columns.Add("inicio", "Início")
        dgvGRADE.Columns.Add("fim", "Fim")
        dgvGRADE.Columns.Add("dias", "Dias")

        dgvGRADE.Columns(0).Width = 40
        dgvGRADE.Columns(1).Width = 40
        dgvGRADE.Columns(2).Width = dgvGRADE.Width - 100

    End Sub

    Public Sub Carrega_nivel(ByVal id As Integer)

        ' aJUSTA TELA EXIBINDO OS HORÁRIOS
        Ajusta_tela()

        ' With id 0 the grid keeps the Início/Fim/Dias columns from Ajusta_tela and gets no rows.
        If id = 0 Then Return

        ' CARREGANDO OS NIVEIS DE ACESSO
        Dim niveis As New Galnelia.Estacionamento.Niveis(
            DLLSessao
        )

        Dim tb1 As New DataTable
        Dim tb2 As New DataTable
        Dim consultas As New Galnelia.Comum.Consultas(DLLSessao)

        tb1 = consultas.RetornaTabela("Select id, descricao from equipamentos order by id", 0, False)
        Dim hora As New System.Text.StringBuilder

        lblMIN_NOME.Text = niveis.RetornaDescricao(id)

        dgvGRADE.Rows.Clear()

        ' FAZENDO AS COLUNAS
        dgvGRADE.Columns.Clear()

        dgvGRADE.Columns.Add("equipamento", "Equipamento")
        dgvGRADE.Columns.Add("acesso", "Acesso")

        dgvGRADE.Columns(0).Width = 270
        dgvGRADE.Columns(1).Width = 150

        ' Rows follow equipment id order. Column 0 is the id used in the filter, and column 1 is
        ' the text shown.
        For Each row As DataRow In tb1.Rows

            tb2 = consultas.RetornaTabela("Select niveis_itens.horario_id, horarios.nome from " &
                                          " niveis_itens,horarios where niveis_itens.horario_id = horarios.id" &
                                          " and niveis_itens.nivel_id = " & id.ToString &
                                          " and niveis_itens.equipamento_id = " & row(0).ToString _
                                          , 0, False)

            ' No niveis_itens link for this level and equipment means the equipment is shown as
            ' Bloqueado.
            If tb2.Rows.Count = 0 Then

                dgvGRADE.Rows.Add(
                  row(1),
                  "Bloqueado"
                )

            Else
                ' Only the first matching row is read. A horario_id of 1 shows as Livre, and any
                ' other shows the schedule's nome.
                If CInt(tb2.Rows(0)(0)) = 1 Then
                    dgvGRADE.Rows.Add(
                           row(1),
                           "Livre"
                        )
                Else
                    dgvGRADE.Rows.Add(
                       row(1),
                        tb2.Rows(0)(1)
                    )
                End If

            End If


        Next

    End Sub
End Class
