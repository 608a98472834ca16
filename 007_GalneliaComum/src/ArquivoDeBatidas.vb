Imports System.IO

''' <summary>
''' Arquivo de batidas: cópia em texto, por dia, dos registros coletados dos equipamentos
''' (pasta "batidas" do programa), uma linha por registro com os campos separados por ";".
''' </summary>
Public Class ArquivoDeBatidas

    Private minhaSESSAO As Sessao
    Private m_linhas As New List(Of String)

    Public Sub New(ByVal Sessao As Sessao)
        minhaSESSAO = Sessao
    End Sub

    Public Sub InsereRegistro(ByVal registro As stuDADOSOFFLINE)
        InsereRegistro(registro.Matricula, registro.Data, registro.Hora, registro.TipoRegistro = TiposRegistroAcesso.Saida,
                       registro.EquipamentoID, CByte(Val(registro.Funcao)), registro.Master, registro.Negado, registro.Confirmado,
                       CInt(registro.TipoPeriferico), TiposEventoRegsOffline.Nenhum)
    End Sub

    Public Sub InsereRegistro(ByVal matricula As String, ByVal data As Date, ByVal hora As String, ByVal saida As Boolean,
                              ByVal equipamentoId As Integer, ByVal funcao As Byte, ByVal master As Boolean, ByVal negado As Boolean,
                              ByVal confirmado As Boolean, ByVal periferico As Integer, ByVal tipoEvento As Integer)
        m_linhas.Add(String.Join(";", {matricula, data.ToString("yyyy-MM-dd"), hora, If(saida, "S", "E"), equipamentoId.ToString,
                                       funcao.ToString, If(master, "1", "0"), If(negado, "1", "0"), If(confirmado, "1", "0"),
                                       periferico.ToString, tipoEvento.ToString}))
    End Sub

    ''' <summary>Acrescenta os registros inseridos ao arquivo do dia e esvazia a lista.</summary>
    Public Sub SalvarArquivo()
        If m_linhas.Count = 0 Then Return
        Dim pasta = ConexaoBancoDeDados.CaminhoLocal(minhaSESSAO.CaminhoApp & "batidas\")
        Directory.CreateDirectory(pasta)
        File.AppendAllLines(Path.Combine(pasta, $"batidas_{Date.Today:yyyyMMdd}.txt"), m_linhas)
        m_linhas.Clear()
    End Sub

End Class
