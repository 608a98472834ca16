Imports System.Windows.Forms
Imports Stimulsoft.Report

''' <summary>
''' A tela que pediu um relatório e o subtítulo dele, para montar o relatório fora da thread da tela.
''' </summary>
Public Class ParametrosThread
    Public form As Form
    Public subtitulo As String
End Class

''' <summary>
''' O relatório (layout já carregado), os dados do relatório e a tela que o pediu. ProcessRel roda
''' na thread da tela (Invoke) e mostra o relatório.
''' </summary>
Public Class ParametrosThreadDataTable
    Public stiReport As StiReport
    Public dt As Relatorios.stuRELATORIO
    Public parent As ParametrosThread

    Public Sub ProcessRel()
        stiReport.RegData("datatable", dt.DataTable)
        stiReport.Dictionary.Variables("Subtitulo").Value = parent.subtitulo
        stiReport.Dictionary.Variables("Logo").ValueObject = dt.Logo
        stiReport.Show(True)
        stiReport.Dispose()
    End Sub
End Class
