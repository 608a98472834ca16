' Builds the form through designer initialization and gives each instance its own empty DataTable.
Imports System.Data.SqlTypes
Imports Galnelia.ControlsNet
Imports Galnelia.Comum.EstacionamentoNet
Imports Stimulsoft.Report
Imports Galnelia.Estacionamento.EF

Partial Public Class frmACESSOPESSOAL
    Inherits System.Windows.Forms.Form

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Field initializers run before InitializeComponent, so the table already exists during
    ''' control setup.
    ''' </summary>
    Private dataTablePessoas As DataTable = New System.Data.DataTable

End Class
