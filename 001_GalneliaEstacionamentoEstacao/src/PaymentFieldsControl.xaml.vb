' WPF user control that shows payment fields bound to a ValoresPagamento object placed in its
' DataContext. PreencherComboConvenios loads convenios from the database into a combo that starts
' with a "none" entry. When no convenios exist, it hides and collapses the convenio, discount and
' justification rows instead. Changing the combo adjusts the discount label and whether a
' justification can be typed, then re-raises the change to the host. When the operator edits the
' tariff and leaves the box, and configuration allows it, tax and total are recomputed and the
' whole DataContext is replaced.
Imports Galnelia.DBA
Imports System.ComponentModel
Imports System.Windows
Imports System.Windows.Controls

Public Class PaymentFieldsControl
    Inherits System.Windows.Controls.UserControl

    ''' <summary>
    ''' Raised at the end of cboConvenio_SelectionChanged with the combo's original sender and
    ''' arguments, after this control has updated its own label and justification box.
    ''' </summary>
    Public Event CboConvenioSelectionChanged As SelectionChangedEventHandler

    ''' <summary>
    ''' Bound view model in which every value, money included, is held as a string. Each setter
    ''' raises PropertyChanged under its own property name even when the value did not change.
    ''' </summary>
    Public Class ValoresPagamento
        Implements INotifyPropertyChanged

        Private _tabelaUtilizada As String
        Private _tarifa As String
        Private _imposto As String
        Private _total As String
        Private _convenio As String
        Private _desconto As String
        ''' <summary>
        ''' Only Justificativa starts as an empty string; the other fields stay Nothing until they
        ''' are set.
        ''' </summary>
        Private _justificativa As String = String.Empty

        Public Property TabelaUtilizada As String
            Get
                Return _tabelaUtilizada
            End Get
            Set(value As String)
                _tabelaUtilizada = value
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("TabelaUtilizada"))
            End Set
        End Property

        Public Property Tarifa As String
            Get
                Return _tarifa
            End Get
            Set(value As String)
                _tarifa = value
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("Tarifa"))
            End Set
        End Property

        Public Property Imposto As String
            Get
                Return _imposto
            End Get
            Set(value As String)
                _imposto = value
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("Imposto"))
            End Set
        End Property

        Public Property Total As String
            Get
                Return _total
            End Get
            Set(value As String)
                _total = value
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("Total"))
            End Set
        End Property

        Public Property Convenio As String
            Get
                Return _convenio
            End Get
            Set(value As String)
                _convenio = value
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("Convenio"))
            End Set
        End Property

        Public Property Justificativa As String
            Get
                Return _justificativa
            End Get
            Set(value As String)
                _justificativa = value
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("Justificativa"))
            End Set
        End Property

        Public Property Desconto As String
            Get
                Return _desconto
            End Get
            Set(value As String)
                _desconto = value
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("Desconto"))
            End Set
        End Property


        Public Event PropertyChanged(sender As Object, e As PropertyChangedEventArgs) Implements INotifyPropertyChanged.PropertyChanged
    End Class

    ''' <summary>
    ''' Replacing DataContext makes every binding re-read from the new object, so later changes to
    ''' the old object no longer reach the fields.
    ''' </summary>
    Public Sub InformarValores(ByVal valores As ValoresPagamento)
        Me.DataContext = valores
    End Sub

    Public Sub PreencherComboConvenios()
        Dim db As IDBConnection = Galnelia.Comum.modPUBLICO.Cria_Database(_sessao)
        ' The loop reads columns as "Descricao" and "id"; DataRow lookup by column name ignores
        ' case, so the lowercase "descricao" in the query still matches.
        Dim dt As DataTable = db.RetornaTabela("select id, descricao from convenios order by descricao", 0)

        Try
            If dt.Rows.Count = 0 Then
                'Nao existem convenios cadastrados
                lblConvenio.Visibility = Windows.Visibility.Hidden
                cboConvenio.Visibility = Windows.Visibility.Hidden
                lblDesconto.Visibility = Windows.Visibility.Hidden
                txtDesconto.Visibility = Windows.Visibility.Hidden
                lblJustificativa.Visibility = Windows.Visibility.Hidden
                txtJustificativa.Visibility = Windows.Visibility.Hidden

                ' Hidden controls still reserve layout space, so their grid rows are also set to
                ' zero height to close the gap.
                PosicaoComboConvenio.Height = New GridLength(0)
                PosicaoCampoDesconto.Height = New GridLength(0)
                PosicaoCampoJustificativa.Height = New GridLength(0)
            Else
                Dim itensConvenio As New List(Of DadosComboBox)

                ' The placeholder has Valor 0 and must stay at index 0, because the selection
                ' handler treats index 0 as "no convenio".
                itensConvenio.Add(New DadosComboBox With {.Descricao = _sessao.TraduzPalavra("Nenhum", False, False), .Valor = 0})

                For Each linha As DataRow In dt.Rows
                    ' SelectedValuePath below makes SelectedValue return this id, which the
                    ' handler converts with CInt.
                    itensConvenio.Add(New DadosComboBox With {.Descricao = linha("Descricao").ToString, .Valor = linha("id")})
                Next

                cboConvenio.ItemsSource = itensConvenio
                cboConvenio.SelectedValuePath = "Valor"

                ' When this changes the selection, SelectionChanged runs, clearing and locking the
                ' justification and notifying the host.
                cboConvenio.SelectedIndex = 0
            End If
        Finally
            ' The table is disposed even if building the combo list throws.
            If dt IsNot Nothing Then dt.Dispose()
        End Try
    End Sub

    Private Sub cboConvenio_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles cboConvenio.SelectionChanged
        ' The label is reset on every change so that moving away from a fixed-value convenio
        ' restores the discount wording.
        lblDesconto.Content = _sessao.TraduzPalavra("Desconto", True, False)

        If cboConvenio.SelectedIndex <> 0 Then
            Dim cadastroConvenios As New Convenios(_sessao)
            ' For example, picking the row whose id is 7 passes 7 here, and only a ValorFixo
            ' result changes the label.
            Dim tipoConvenioSelecionado As Convenios.TipoConvenio = cadastroConvenios.RetornarTipoConvenio(CInt(cboConvenio.SelectedValue))

            If tipoConvenioSelecionado = Convenios.TipoConvenio.ValorFixo Then
                lblDesconto.Content = _sessao.TraduzPalavra("Valor Fixo", True, False)
            End If

            txtJustificativa.IsReadOnly = False
        Else
            ' Choosing the placeholder discards any justification already typed.
            txtJustificativa.Text = String.Empty
            txtJustificativa.IsReadOnly = True
        End If

        RaiseEvent CboConvenioSelectionChanged(sender, e)
    End Sub

    ''' <summary>
    ''' Because txtTarifa_LostFocus exits when the box is read-only, this also switches off
    ''' recalculation.
    ''' </summary>
    Public Sub HabilitarDesabilitarCampos(ByVal somenteLeitura As Boolean)
        'Habilita ou desabilita a digitação do operador
        txtTarifa.IsReadOnly = somenteLeitura
    End Sub

    Private Sub txtTarifa_LostFocus(sender As Object, e As RoutedEventArgs) Handles txtTarifa.LostFocus
        If txtTarifa.IsReadOnly Then Exit Sub

        Dim PermitirAlterarValorMultaStr As String = _sessao.LerConfig(Comum.modPUBLICO.CONFIG_Permitir_Alterar_Valor_Multa)
        Dim RevalidarTicketVencidoStr As String = _sessao.LerConfig(Comum.modPUBLICO.CONFIG_Revalidar_Ticket_Vencido)

        ' Continues only if at least one setting reads exactly "True"; the comparison is
        ' case-sensitive, so "true" counts as off.
        If (PermitirAlterarValorMultaStr.Equals("True") OrElse RevalidarTicketVencidoStr.Equals("True")) = False Then Exit Sub

        Dim valor As Double

        'Não permite valor negativo
        If Double.TryParse(txtTarifa.Text, valor) = False OrElse valor < 0 Then
            ' For example, "-5" or "abc" becomes a tariff of 0, giving a total equal to the tax on
            ' 0.
            valor = 0
        End If

        ' A fresh object is built, so every displayed field must be set here. TabelaUtilizada is
        ' replaced by the text from TraduzPalavra.
        Dim valores As New ValoresPagamento() With {.TabelaUtilizada = _sessao.TraduzPalavra("Multa Revalidação de Ticket", False, False),
                                                    .Tarifa = Galnelia.Comum.modPUBLICO.AcertaSeparador(valor)}

        Dim valoresAtuais As ValoresPagamento = TryCast(Me.DataContext, ValoresPagamento)
        ' Convenio is copied only when the current DataContext is a ValoresPagamento. Desconto and
        ' Justificativa are read from the text boxes instead.
        If valoresAtuais IsNot Nothing Then valores.Convenio = valoresAtuais.Convenio
        valores.Desconto = txtDesconto.Text
        valores.Justificativa = txtJustificativa.Text

        Dim calculoImpostos As New Impostos(_sessao)

        ' Tax is computed on the clamped tariff; Desconto is carried along but not subtracted
        ' here.
        valores.Imposto = Galnelia.Comum.modPUBLICO.AcertaSeparador(calculoImpostos.CalcularImpostos(valor))
        ' The total re-reads the formatted tax string with CDbl and adds it to the tariff. For
        ' example, a tariff of 10 with tax 1.5 gives 11.5 before formatting.
        valores.Total = Galnelia.Comum.modPUBLICO.AcertaSeparador(valor + CDbl(valores.Imposto))

        ' CamposPagamento is this control, so this replaces its whole DataContext. Convenio,
        ' Desconto and Justificativa are carried over to the new object.
        CamposPagamento.InformarValores(valores)
    End Sub

End Class
