' Constructor and disposal part of the form, plus the form-level state that every other part of
' the class shares: data tables, change flags and the cheque record.
Imports Galnelia.Estacionamento
Imports Galnelia.Comum
Imports Galnelia.ControlsNet
Imports System.Data.SqlClient
Imports Galnelia.Estacionamento.Persistencia

Partial Public Class frmCONTAS_RECEBER
    Inherits System.Windows.Forms.Form

#Region "Variáveis Globais"


    ''' <summary>
    ''' The tables exist as soon as the form does, so other parts of the class can fill them without
    ''' checking for Nothing.
    ''' </summary>
    Dim dtPESSOAS As New DataTable
    Dim dtPARCELAS As New DataTable
    Dim dtPAGAMENTOS As New DataTable
    ''' <summary>
    ''' The change flags start False, so a freshly opened form counts as unmodified.
    ''' </summary>
    Dim alterou_conta As Boolean = False
    Dim alterou_pagtos As Boolean = False
    Dim alterou_produto As Boolean = False
    Dim incluir_pagto_enabled As Boolean = True
    Dim excluir_pagto_enabled As Boolean = True
    Dim stuChequePnlPagamento As New Cheques.stuCHEQUE
#End Region

    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The components container can be Nothing, so it is disposed only on explicit disposal.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Exigido pelo Windows Form Designer
End Class
