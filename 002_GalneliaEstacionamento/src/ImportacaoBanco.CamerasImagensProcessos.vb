' Copies configuration tables from an external database (_conexaoExterna) into the current one:
' the paid-ticket export layout, occurrence detailing, return occurrences, floor plans, labels,
' cameras, image events and processes. Most methods follow the same path. They set
' _mensagemProgresso and _passoImportacao, start at the row given by
' RetornarIndicePrimeiraLinhaImportacao, raise Progresso, and stop quietly when _cancelar is set.
' Each source record is matched to a target record by name or description, which decides between
' insert and update, and its child rows are then rewritten under the target ID. Failures are
' logged with GravaErro and rethrown as ImportacaoBancoTabelaException, which carries the step,
' the row index and the table name.
Imports System.Drawing
Imports System.Data
Imports System.Text
Imports System.IO
Imports Galnelia.DBA
Imports Galnelia.Comum
Imports Galnelia.Comum.OcorrenciasRetorno
Imports Galnelia.Comum.PlantasBaixas

Partial Public Class ImportacaoBanco

#Region "Atributos"

#End Region

#Region "Eventos"

#End Region

#Region "Importar entidades"

  ''' <summary>
  ''' Reads every row of exp_tickets_pagos_layout and turns each one into a layout item. It then
  ''' clears the target table and saves the collected items as the complete layout.
  ''' </summary>
  Private Sub ImportarLayoutExportacaoTicketsPagos()

    Dim layoutExport As New ExportacaoTicketsPagosLayout(_sessao)

    _mensagemProgresso = _sessao.TraduzPalavra("Importando") & " " & _sessao.TraduzPalavra("Layouts de exportação de tickets pagos").ToLower

    _passoImportacao = PassosImportacao.LayoutExportacaoTicketsPagos

    Dim indiceTabela = 0

    Try

      Using tabela = _conexaoExterna.RetornaTabela("select * from exp_tickets_pagos_layout")
        ' An empty source table leaves before any progress event is raised, so the target layout
        ' stays as it is.
        If tabela.Rows.Count = 0 Then Exit Sub

        ' The layout is replaced, not merged. AdicionarAlterarItem saves the whole layout on each
        ' call, so the items are added only after every source row is read. Cancelling leaves
        ' through Exit Sub before that, which keeps the current layout.
        Dim itens As New List(Of ExportacaoTicketsPagosLayout.TicketPagoLayoutItem)

        ' The loop always starts at zero, because the whole layout is saved at once. The call
        ' still clears the resume row, so that it does not reach the next step.
        RetornarIndicePrimeiraLinhaImportacao()
        For indiceTabela = 0 To tabela.Rows.Count - 1
          RaiseEvent Progresso(_mensagemProgresso, indiceTabela, tabela.Rows.Count)
          If _cancelar Then Exit Sub

          Dim rowItem = tabela.Rows(indiceTabela)

          Dim item As New ExportacaoTicketsPagosLayout.TicketPagoLayoutItem
          ' Secao and TipoCampo are cast from the stored numbers. A null column cannot be cast, so
          ' it ends in the Catch below.
          item.Secao = CType(rowItem.Item("secao"), ExportacaoTicketsPagosLayout.Secao)
          item.TipoCampo = CType(rowItem.Item("tipo_campo"), ExportacaoTicketsPagosLayout.TipoCampo)
          ' Ordem is converted implicitly from whatever type the column holds.
          item.Ordem = rowItem.Item("ordem")
          item.Configuracao = rowItem.Item("configuracao").ToString

          itens.Add(item)
        Next

        For Each item In itens
          layoutExport.AdicionarAlterarItem(item)
        Next

        ' The target rows are deleted just before SalvarItensLayout, so the saved items become the
        ' whole table and are not added beside the old ones.
        _conexao.Inicia_Delete("exp_tickets_pagos_layout")
        _conexao.Atualiza()

        layoutExport.SalvarItensLayout()
      End Using

    Catch ex As Exception
      Comum.modPUBLICO.GravaErro(_sessao, ex)

      ' When the failure happens in the delete or the save, the loop has already finished, so
      ' indiceTabela holds Rows.Count. For example, it reports 5 for a five-row table.
      Throw New ImportacaoBancoTabelaException(_passoImportacao, indiceTabela, "exp_tickets_pagos_layout")
    End Try

  End Sub

  ''' <summary>
  ''' Imports occurrence detailing groups with their coded items. Each group is matched by nome in
  ''' the target and is then included or altered together with its full item list.
  ''' </summary>
  Private Sub ImportarDetalhamentoOcorrencias()

    Dim detalhamento As New Galnelia.Comum.OcorrenciasDetalhamento(_sessao)

    _mensagemProgresso = _sessao.TraduzPalavra("Importando") & " " & _sessao.TraduzPalavra("Detalhamento de Ocorrências").ToLower

    _passoImportacao = PassosImportacao.DetalhamentoOcorrencias

    Dim indiceTabela = 0

    Try
      Dim sqlDetalhamento As New StringBuilder
      Using tabelaDetalhamento = _conexaoExterna.RetornaTabela("select id, nome from ocorrencias_detalhamento order by nome")
        ' Ordering by nome gives the same row sequence on each run, which the resumed start index
        ' depends on.
        For indiceTabela = RetornarIndicePrimeiraLinhaImportacao() To tabelaDetalhamento.Rows.Count - 1
          Dim rowDetalhamento = tabelaDetalhamento.Rows(indiceTabela)

          RaiseEvent Progresso(_mensagemProgresso, indiceTabela, tabelaDetalhamento.Rows.Count)

          Dim dadosDetalhamento As New Galnelia.Comum.OcorrenciasDetalhamento.DadosDetalhamento
          ' Leaving here writes nothing for this row. Rows saved earlier stay saved, and no
          ' exception is raised.
          If _cancelar Then Exit Sub

          dadosDetalhamento.Nome = rowDetalhamento("nome").ToString

          sqlDetalhamento.Append("SELECT codigo, descricao ")
          sqlDetalhamento.Append("FROM ocorrencias_detal_itens ")
          sqlDetalhamento.Append("WHERE detalhamento_id = ")
          ' The source id is only used to fetch this group's items. The builder is cleared at the
          ' end of each row, because otherwise the next query would be appended to this one.
          sqlDetalhamento.Append(rowDetalhamento("id").ToString)

          Using tabelaDetalhamentoItem = _conexaoExterna.RetornaTabela(sqlDetalhamento.ToString)
            For Each rowDetalhamentoItem As DataRow In tabelaDetalhamentoItem.Rows
              Dim dadosDetalhamentoItem As New Galnelia.Comum.OcorrenciasDetalhamento.DadosDetalhamentoItem

              dadosDetalhamentoItem.Codigo = rowDetalhamentoItem("codigo").ToString
              dadosDetalhamentoItem.Descricao = rowDetalhamentoItem("descricao").ToString

              dadosDetalhamento.ListaDetalhamentoItens.Add(dadosDetalhamentoItem)
            Next
          End Using

          ' Matching uses the name, because source ids need not equal target ids. A result of 0
          ' means no group with that name exists yet.
          dadosDetalhamento.Id = detalhamento.RetornarId(rowDetalhamento("nome").ToString)

          Dim resultadoGravacao As Galnelia.Comum.OcorrenciasDetalhamento.ResultadoGravacaoDetalhamento

          If dadosDetalhamento.Id = 0 Then
            resultadoGravacao = detalhamento.Incluir(dadosDetalhamento)
          Else
            resultadoGravacao = detalhamento.Alterar(dadosDetalhamento)
          End If

          ' Any non-zero save result counts as a failure. This exception passes through the first
          ' Catch unchanged, so it is not logged or wrapped a second time.
          If resultadoGravacao <> 0 Then Throw New ImportacaoBancoTabelaException(_passoImportacao, indiceTabela, "detalhamento_ocorrencias")

          sqlDetalhamento.Clear()
        Next
      End Using

    Catch exTabela As ImportacaoBancoTabelaException
      ' Rethrows the step-specific exception as it is, keeping the row index it was built with.
      Throw
    Catch ex As Exception
      Comum.modPUBLICO.GravaErro(_sessao, ex)
      Throw New ImportacaoBancoTabelaException(_passoImportacao, indiceTabela, "detalhamento_ocorrencias")
    End Try

  End Sub

  ''' <summary>
  ''' Imports return occurrences and their items. Each item's detailing reference is translated from
  ''' the source id to the target id through the detailing name, so the matching detailing groups
  ''' are looked up in the target by that name.
  ''' </summary>
  Private Sub ImportarOcorrenciasRetorno()

    Dim detalhamento As New Galnelia.Comum.OcorrenciasDetalhamento(_sessao)
    Dim retorno As New Galnelia.Comum.OcorrenciasRetorno(_sessao)

    _mensagemProgresso = _sessao.TraduzPalavra("Importando") & " " & _sessao.TraduzPalavra("Ocorrências de Retorno").ToLower

    _passoImportacao = PassosImportacao.OcorrenciasRetorno

    Dim indiceTabela = 0

    Try
      Dim sqlRetorno As New StringBuilder
      Using tabelaRetornos = _conexaoExterna.RetornaTabela("select id, nome from ocorrencias_retorno order by nome")
        For indiceTabela = RetornarIndicePrimeiraLinhaImportacao() To tabelaRetornos.Rows.Count - 1
          Dim rowRetorno = tabelaRetornos.Rows(indiceTabela)

          RaiseEvent Progresso(_mensagemProgresso, indiceTabela, tabelaRetornos.Rows.Count)

          Dim dadosRetorno As New DadosRetorno
          If _cancelar Then Exit Sub

          ' The target Id is looked up by name before the items are read. A value of 0 later
          ' selects Incluir.
          dadosRetorno.Id = retorno.RetornarId(rowRetorno("nome").ToString)
          dadosRetorno.Nome = rowRetorno("nome").ToString

          sqlRetorno.Append("SELECT codigo, descricao, tipo_situacao, detalhamento_id ")
          sqlRetorno.Append("FROM ocorrencias_retorno_itens ")
          sqlRetorno.Append("WHERE retorno_id = ")
          sqlRetorno.Append(rowRetorno("id").ToString)

          Using tabelaRetornoItem = _conexaoExterna.RetornaTabela(sqlRetorno.ToString)
            For Each rowRetornoItem As DataRow In tabelaRetornoItem.Rows
              Dim detalhamentoId As Integer = 0

              ' When detalhamento_id is null, detalhamentoId keeps its value of 0.
              If rowRetornoItem("detalhamento_id") IsNot DBNull.Value Then
                ' The builder is reused for the lookup query. This is possible because the items
                ' table was already loaded from the earlier query text, and the builder is cleared
                ' again after the row.
                sqlRetorno.Clear()
                sqlRetorno.Append("SELECT nome ")
                sqlRetorno.Append("FROM ocorrencias_detalhamento ")
                sqlRetorno.Append("WHERE id = ")
                sqlRetorno.Append(rowRetornoItem("detalhamento_id").ToString)

                Dim tabelaDetalhamento = _conexaoExterna.RetornaTabela(sqlRetorno.ToString)
                ' Reads the source group's name, then finds the target id by that name. If the
                ' source id has no row, Rows(0) throws, and the failure is wrapped with the
                ' current row index.
                detalhamentoId = detalhamento.RetornarId(tabelaDetalhamento.Rows(0)("nome").ToString)
              End If

              Dim dadosRetornoItem As New DadosRetornoItem
              dadosRetornoItem.Codigo = rowRetornoItem("codigo").ToString
              dadosRetornoItem.Descricao = rowRetornoItem("descricao").ToString
              dadosRetornoItem.DetalhamentoId = detalhamentoId
              ' CByte comes first, so a stored value outside 0 to 255 throws OverflowException
              ' before the cast to Boletos.TipoStatus.
              dadosRetornoItem.TipoSituacao = CType(CByte(rowRetornoItem("tipo_situacao")), Boletos.TipoStatus)

              dadosRetorno.ListaRetornoItens.Add(dadosRetornoItem)
            Next
          End Using

          Dim resultadoGravacao As ResultadoGravacaoOcorrencia

          If dadosRetorno.Id = 0 Then
            resultadoGravacao = retorno.Incluir(dadosRetorno)
          Else
            resultadoGravacao = retorno.Alterar(dadosRetorno)
          End If

          ' A non-zero result stops the whole step, and the thrown exception reaches the caller
          ' through the rethrow below.
          If resultadoGravacao <> 0 Then Throw New ImportacaoBancoTabelaException(_passoImportacao, indiceTabela, "ocorrencias_retorno")

          sqlRetorno.Clear()
        Next
      End Using

    Catch exTabela As ImportacaoBancoTabelaException
      Throw
    Catch ex As Exception
      Comum.modPUBLICO.GravaErro(_sessao, ex)
      Throw New ImportacaoBancoTabelaException(_passoImportacao, indiceTabela, "ocorrencias_retorno")
    End Try

  End Sub

  ''' <summary>
  ''' Imports floor plans by name, including the optional background color, size and image. Each
  ''' plan's item list is then replaced with the source items, which are positioned by their left
  ''' and top coordinates.
  ''' </summary>
  Private Sub ImportarPlantasBaixas()
    Dim planta As New Galnelia.Comum.PlantasBaixas(_sessao)

    _mensagemProgresso = _sessao.TraduzPalavra("Importando") & " " & _sessao.TraduzPalavra("plantas baixas").ToLower

    _passoImportacao = PassosImportacao.PlantasBaixas

    Dim indiceTabela = 0

    Try

      Using tabela = _conexaoExterna.RetornaTabela("select * from plantas_baixas")
        For indiceTabela = RetornarIndicePrimeiraLinhaImportacao() To tabela.Rows.Count - 1
          Dim rowItem = tabela.Rows(indiceTabela)

          RaiseEvent Progresso(_mensagemProgresso, indiceTabela, tabela.Rows.Count)

          Dim itemPlanta As New stuPLANTABAIXA
          If _cancelar Then Exit Sub

          itemPlanta.Nome = rowItem("nome").ToString

          If rowItem("cor_fundo") IsNot DBNull.Value Then
            ' The column holds a packed 32-bit ARGB integer. For example, -65536 (&HFFFF0000)
            ' gives opaque red.
            itemPlanta.CorFundo = Color.FromArgb(rowItem("cor_fundo"))
          End If

          If rowItem("tamanho_imagem") IsNot DBNull.Value Then 'Aceita nulo
            itemPlanta.TamanhoImagem = rowItem("tamanho_imagem")
          End If

          If rowItem("imagem_planta") IsNot DBNull.Value Then 'Aceita nulo
            ' The MemoryStream is left open, because a GDI+ Bitmap needs its source stream for as
            ' long as the bitmap is alive.
            itemPlanta.ImagemPlanta = New Bitmap(New MemoryStream(CType(rowItem("imagem_planta"), Byte())))
          End If

          ' IncluirPlantaBaixa is called as a statement. The new ID is therefore read back by the
          ' same name, so the child items can point at it.
          itemPlanta.ID = planta.RetornaID(itemPlanta.Nome)
          If (itemPlanta.Id = 0) Then
            planta.IncluirPlantaBaixa(itemPlanta)
            itemPlanta.Id = planta.RetornaID(itemPlanta.Nome)
          Else
            planta.AlterarPlantaBaixa(itemPlanta.Id, itemPlanta)
          End If

          ' Existing items are always deleted before the source items are added, so a re-import
          ' does not duplicate them.
          planta.ApagarItensPlantaBaixa(itemPlanta.Id)

          ' Child rows are selected by the source plan id, while each inserted item gets the
          ' target ID through PlantaBaixaID.
          Using tabelaItens = _conexaoExterna.RetornaTabela("select * from plantas_baixas_itens where planta_baixa_id = " + rowItem("id").ToString)
            For Each rowItemItem As DataRow In tabelaItens.Rows
              Dim itemItemPlanta As New stuITEM_PLANTA
              With itemItemPlanta
                .PlantaBaixaID = itemPlanta.ID
                ' pos_esquerda becomes X and pos_topo becomes Y.
                .Localizacao = New Point(rowItemItem("pos_esquerda"), rowItemItem("pos_topo"))
                .Tipo = CType(rowItemItem("tipo"), TipoItemPlantaBaixa)
                If rowItemItem("config") IsNot DBNull.Value Then
                  .Config = rowItemItem("config").ToString
                End If
              End With
              planta.IncluiItensPlantaBaixa(itemItemPlanta)
            Next
          End Using


        Next
      End Using
    Catch exTabela As ImportacaoBancoTabelaException
      Throw
    Catch ex As Exception
      Comum.modPUBLICO.GravaErro(_sessao, ex)
      Throw New ImportacaoBancoTabelaException(_passoImportacao, indiceTabela, "plantas_baixas")
    End Try
  End Sub

  ''' <summary>
  ''' Imports label sheet definitions by name, copying each sheet's dimensions, margins and grid
  ''' counts. The field items are then deleted and reinserted under the target label ID.
  ''' </summary>
  Private Sub ImportarEtiquetas()
    Dim etiquetas As New ConfigEtiquetas(_sessao)

    _mensagemProgresso = _sessao.TraduzPalavra("Importando") & " " & _sessao.TraduzPalavra("etiquetas").ToLower

    _passoImportacao = PassosImportacao.Etiquetas

    Dim indiceTabela = 0

    Try

      Using tabela = _conexaoExterna.RetornaTabela("select * from etiquetas")
        For indiceTabela = RetornarIndicePrimeiraLinhaImportacao() To tabela.Rows.Count - 1
          Dim rowItem = tabela.Rows(indiceTabela)

          RaiseEvent Progresso(_mensagemProgresso, indiceTabela, tabela.Rows.Count)

          Dim itemEtiqueta As New ConfigEtiquetas.stuETIQUETA
          If _cancelar Then Exit Sub

          itemEtiqueta.Nome = rowItem("nome").ToString

          ' Each nullable column is copied only when it is present. Otherwise the field keeps the
          ' structure's default value.
          If rowItem("tipo_folha") IsNot DBNull.Value Then
            itemEtiqueta.TipoFolha = rowItem("tipo_folha")
          End If

          If rowItem("folha_altura") IsNot DBNull.Value Then
            itemEtiqueta.FolhaAltura = rowItem("folha_altura")
          End If

          If rowItem("folha_largura") IsNot DBNull.Value Then
            itemEtiqueta.FolhaLargura = rowItem("folha_largura")
          End If

          If rowItem("margem_superior") IsNot DBNull.Value Then
            itemEtiqueta.MargemSuperior = rowItem("margem_superior")
          End If

          If rowItem("margem_esquerda") IsNot DBNull.Value Then
            itemEtiqueta.MargemEsquerda = rowItem("margem_esquerda")
          End If

          If rowItem("etiqueta_altura") IsNot DBNull.Value Then
            itemEtiqueta.EtiquetaAltura = rowItem("etiqueta_altura")
          End If

          If rowItem("etiqueta_largura") IsNot DBNull.Value Then
            itemEtiqueta.EtiquetaLargura = rowItem("etiqueta_largura")
          End If

          If rowItem("etiquetas_horizontais") IsNot DBNull.Value Then
            itemEtiqueta.EtiquetasHorizontais = rowItem("etiquetas_horizontais")
          End If

          If rowItem("etiquetas_verticais") IsNot DBNull.Value Then
            itemEtiqueta.EtiquetasVerticais = rowItem("etiquetas_verticais")
          End If

          ' paisagem has no null check, so a null value fails the conversion and is reported
          ' through the Catch.
          itemEtiqueta.Paisagem = rowItem("paisagem")

          itemEtiqueta.ID = etiquetas.RetornaID(itemEtiqueta.Nome)
          ' An Id above 0 means a label with this name already exists, and it is altered.
          ' Otherwise the label is included and its new Id is read back by name.
          If itemEtiqueta.Id > 0 Then
            etiquetas.AlterarEtiqueta(itemEtiqueta.Id, itemEtiqueta)
          Else
            etiquetas.IncluirEtiqueta(itemEtiqueta)
            itemEtiqueta.Id = etiquetas.RetornaID(itemEtiqueta.Nome)
          End If

          ' Items are always rebuilt from scratch, so the target ends up holding exactly the
          ' source's items for this label.
          etiquetas.ApagarItensEtiqueta(itemEtiqueta.ID)

          Using tabelaItens = _conexaoExterna.RetornaTabela("select * from etiquetas_itens where etiqueta_id = " + rowItem("id").ToString)
            For Each rowItemItem As DataRow In tabelaItens.Rows
              Dim itemItemPlanta As New ConfigEtiquetas.stuETIQUETA_ITEM
              With itemItemPlanta
                If (rowItemItem("tipo_campo") IsNot DBNull.Value) Then
                  .TipoCampo = rowItemItem("tipo_campo")
                End If
                If (rowItemItem("topo") IsNot DBNull.Value) Then
                  .Topo = rowItemItem("topo")
                End If
                If (rowItemItem("esquerda") IsNot DBNull.Value) Then
                  .Esquerda = rowItemItem("esquerda")
                End If
                If (rowItemItem("largura") IsNot DBNull.Value) Then
                  .Largura = rowItemItem("largura")
                End If
                If (rowItemItem("altura") IsNot DBNull.Value) Then
                  .Altura = rowItemItem("altura")
                End If
              End With
              ' The item structure does not carry the label ID, so the target Id is passed
              ' separately.
              etiquetas.IncluirItemEtiqueta(itemEtiqueta.Id, itemItemPlanta)
            Next
          End Using

        Next
      End Using
    Catch ex As Exception
      Comum.modPUBLICO.GravaErro(_sessao, ex)
      ' This single Catch logs and wraps every exception, whatever raised it, with the etiquetas
      ' table name.
      Throw New ImportacaoBancoTabelaException(_passoImportacao, indiceTabela, "etiquetas")
    End Try
  End Sub

  ''' <summary>
  ''' Imports cameras matched by description, with their brand and model, IP, number, port and an
  ''' optional configs text.
  ''' </summary>
  Private Sub ImportarCameras()

    Dim cameras As New Galnelia.Comum.Cameras(_sessao)

    _mensagemProgresso = _sessao.TraduzPalavra("Importando") & " " & _sessao.TraduzPalavra("Câmeras").ToLower

    _passoImportacao = PassosImportacao.Cameras

    Dim indiceTabela = 0

    Try
      Using tabela = _conexaoExterna.RetornaTabela("select * from cameras")

        For indiceTabela = RetornarIndicePrimeiraLinhaImportacao() To tabela.Rows.Count - 1
          Dim rowItem = tabela.Rows(indiceTabela)

          RaiseEvent Progresso(_mensagemProgresso, indiceTabela, tabela.Rows.Count)

          If _cancelar Then Exit Sub

          Dim itemCamera As New Cameras.stuCAMERA

          itemCamera.Descricao = rowItem("descricao").ToString

          If rowItem("marca_modelo") IsNot DBNull.Value Then
            ' marca_modelo from the source is stored in Fabricante.
            itemCamera.Fabricante = rowItem("marca_modelo")
          End If

          If rowItem("ip") IsNot DBNull.Value Then
            itemCamera.IP = rowItem("ip").ToString
          End If

          ' Nothing marks a null configs column, and in that case SalvaConfigs is skipped below.
          ' Any configs already stored for a matched camera are therefore left as they are.
          Dim configs As String = Nothing
          If rowItem("configs") IsNot DBNull.Value Then
            configs = rowItem("configs").ToString
          End If

          If rowItem("numero") IsNot DBNull.Value Then
            itemCamera.Numero = rowItem("numero")
          End If

          If rowItem("porta") IsNot DBNull.Value Then
            itemCamera.Porta = rowItem("porta")
          End If

          ' Cameras are matched by descricao. A new camera's ID is read back by the same
          ' descricao, and the configs are written after the camera under that ID.
          itemCamera.ID = cameras.RetornaID(itemCamera.Descricao)
          If itemCamera.Id > 0 Then
            cameras.AlterarCamera(itemCamera.Id, itemCamera)
          Else
            cameras.IncluirCamera(itemCamera)
            itemCamera.ID = cameras.RetornaID(itemCamera.Descricao)
          End If
          ' The configs are written only after the ID is known, including the ID read back for a
          ' new camera.
          If configs IsNot Nothing Then cameras.SalvaConfigs(itemCamera.ID, configs)

        Next
      End Using
    Catch ex As Exception
      Comum.modPUBLICO.GravaErro(_sessao, ex)
      Throw New ImportacaoBancoTabelaException(_passoImportacao, indiceTabela, "cameras")
    End Try

  End Sub

  ''' <summary>
  ''' Imports camera image events and decodes each stored image. Every event is identified in the
  ''' target by its camera, start date and start time, which decides between insert and update.
  ''' </summary>
  Private Sub ImportarImagens()
    Dim imagens As New Galnelia.Comum.EventosImagens(_sessao)

    _mensagemProgresso = _sessao.TraduzPalavra("Importando") & " " & _sessao.TraduzPalavra("eventos de imagens").ToLower

    _passoImportacao = PassosImportacao.Imagens

    Dim indiceTabela = 0

    Try

      Using tabela = _conexaoExterna.RetornaTabela("select * from eventos_imagens")
        For indiceTabela = RetornarIndicePrimeiraLinhaImportacao() To tabela.Rows.Count - 1
          Dim rowItem = tabela.Rows(indiceTabela)

          RaiseEvent Progresso(_mensagemProgresso, indiceTabela, tabela.Rows.Count)

          Dim itemImagem As New EventosImagens.stuIMAGEM
          If _cancelar Then Exit Sub

          ' inicio_data and inicio_hora are read without a null check. A null value fails here and
          ' is reported through the Catch.
          itemImagem.InicioData = rowItem("inicio_data")
          itemImagem.InicioHora = rowItem("inicio_hora")

          If rowItem("fim_data") IsNot DBNull.Value Then
            itemImagem.FimData = rowItem("fim_data")
          End If

          If rowItem("fim_hora") IsNot DBNull.Value Then
            itemImagem.FimHora = rowItem("fim_hora")
          End If

          ' The source camera_id is translated into a target camera id by
          ' LocalizarCameraIdBancoBase before it is used in the matching query.
          itemImagem.CameraID = LocalizarCameraIdBancoBase(rowItem("camera_id"))

          ' The imagem column has no null check. As with floor plans, the stream is kept open for
          ' the Bitmap.
          itemImagem.Imagem = New Bitmap(New MemoryStream(CType(rowItem("imagem"), Byte())))

          ' Image events have no name. The existing target row is therefore found by camera, start
          ' date and start time, and this query runs on _conexao, not on the external connection.
          Dim sql As New StringBuilder

          sql.Append("select id from eventos_imagens where camera_id = ")
          sql.Append(itemImagem.CameraID)
          sql.Append(" and inicio_data = ")
          ' DataSQL formats the date in the form the target connection expects inside SQL text.
          sql.Append(_conexao.DataSQL(itemImagem.InicioData))
          sql.Append(" and inicio_hora = ")
          sql.Append(itemImagem.InicioHora.ToString)

          Using tabelaImagem = _conexao.RetornaTabela(sql.ToString)
            ' Only the first match is used. When there is none, ID keeps its default of 0, and the
            ' event is included.
            If tabelaImagem.Rows.Count > 0 Then itemImagem.ID = tabelaImagem.Rows(0).Item("id")
          End Using

          If itemImagem.ID = 0 Then
            imagens.IncluirImagem(itemImagem)
          Else
            imagens.AlterarImagem(itemImagem.ID, itemImagem)
          End If
        Next
      End Using

    Catch ex As Exception
      Comum.modPUBLICO.GravaErro(_sessao, ex)
      Throw New ImportacaoBancoTabelaException(_passoImportacao, indiceTabela, "eventos_imagens")
    End Try
  End Sub

  ''' <summary>
  ''' Imports processes by description, and for each one rebuilds its numbered items, which carry a
  ''' type, a config and next and alternate-next links.
  ''' </summary>
  Private Sub ImportarProcessos()
    Dim processos As New Processos(_sessao)

    _mensagemProgresso = _sessao.TraduzPalavra("Importando") & " " & _sessao.TraduzPalavra("processos").ToLower

    _passoImportacao = PassosImportacao.Processos

    Dim indiceTabela = 0

    Try

      Using tabela = _conexaoExterna.RetornaTabela("select * from processos")
        For indiceTabela = RetornarIndicePrimeiraLinhaImportacao() To tabela.Rows.Count - 1
          Dim rowItem = tabela.Rows(indiceTabela)

          RaiseEvent Progresso(_mensagemProgresso, indiceTabela, tabela.Rows.Count)

          Dim itemProcesso As New Processos.stuPROCESSO
          If _cancelar Then Exit Sub

          itemProcesso.Descricao = rowItem("descricao").ToString

          itemProcesso.ID = processos.RetornaID(itemProcesso.Descricao)
          If (itemProcesso.ID = 0) Then
            processos.IncluirProcesso(itemProcesso)
            ' The new process's ID is read back by description, so that ApagarItensProcesso and
            ' each item's ProcessoID use the target ID.
            itemProcesso.ID = processos.RetornaID(itemProcesso.Descricao)
          Else
            processos.AlterarProcesso(itemProcesso.ID, itemProcesso)
          End If

          ' Items are deleted even for a new process. The item set therefore always matches the
          ' source exactly.
          processos.ApagarItensProcesso(itemProcesso.ID)

          ' Items are selected by the source process id, which can differ from itemProcesso.ID in
          ' the target.
          Using tabelaItens = _conexaoExterna.RetornaTabela("select * from processos_itens where processo_id = " + rowItem("id").ToString)
            For Each rowItemItem As DataRow In tabelaItens.Rows
              Dim itemItemProcesso As New Processos.stuITEM_PROCESSO

              itemItemProcesso.ProcessoID = itemProcesso.ID

              If (rowItemItem("numero") IsNot DBNull.Value) Then
                itemItemProcesso.Numero = rowItemItem("numero")
              End If

              If (rowItemItem("tipo") IsNot DBNull.Value) Then
                itemItemProcesso.Tipo = rowItemItem("tipo")
              End If

              If (rowItemItem("config") IsNot DBNull.Value) Then
                itemItemProcesso.Config = rowItemItem("config").ToString
              End If

              If (rowItemItem("proximo") IsNot DBNull.Value) Then
                ' Proximo and ProximoAlternativo are copied unchanged, in the same way as numero,
                ' without any translation of ids.
                itemItemProcesso.Proximo = rowItemItem("proximo")
              End If

              If (rowItemItem("proximo_alt") IsNot DBNull.Value) Then
                itemItemProcesso.ProximoAlternativo = rowItemItem("proximo_alt")
              End If

              processos.IncluiItensProcesso(itemItemProcesso)
            Next
          End Using

        Next
      End Using

    Catch ex As Exception
      Comum.modPUBLICO.GravaErro(_sessao, ex)
      ' Every failure in this step is logged and reported with the processos table name and the
      ' row index reached.
      Throw New ImportacaoBancoTabelaException(_passoImportacao, indiceTabela, "processos")
    End Try
  End Sub

#End Region

End Class
