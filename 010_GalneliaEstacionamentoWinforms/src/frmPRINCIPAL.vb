Imports Galnelia.Comum
Imports Galnelia.Estacionamento.Comunicacao
Imports Galnelia.Estacionamento.Tabelas
Imports System.IO.Compression
Imports System.Net.Mail
Imports System.ServiceModel

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmPRINCIPAL
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Non-visual components can be added to this container so they are disposed together with the
    ''' form.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declaring these menu items WithEvents makes Visual Basic wrap each field in a property, so
    ''' any method bound with a Handles clause is detached from the old item and attached to the new
    ''' one whenever the field is assigned; assigning Nothing leaves such handlers unbound.
    ''' </summary>
    Friend WithEvents mnu3FILTRO1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu3FILTRO2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu3FILTRO3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu3FILTRO4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu3FILTRO5 As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Friend access lets any code in the same assembly read or replace these items, and a
    ''' replacement goes through the same WithEvents rewiring, so a Handles-bound method follows the
    ''' field to the new object.
    ''' </summary>
    Friend WithEvents mnu2CONTROLE_ACESSO As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu2HORARIO As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu2NIVEL As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu2LIBERACAO As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu2BLOQUEIOEXTRA As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu2AMBIENTE As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu2FINANCEIRO As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' A PictureBox shows whatever Image is assigned to it; while the Image is Nothing it draws
    ''' only its background, so the form can be shown before any picture is loaded.
    ''' </summary>
    Friend WithEvents imgPROPAGANDA As System.Windows.Forms.PictureBox
    ''' <summary>
    ''' One ToolTip component can serve many controls: text is attached per control through
    ''' SetToolTip, and a control with no text set for it shows no tip.
    ''' </summary>
    Friend WithEvents ToolTipPrincipal As System.Windows.Forms.ToolTip
    Friend WithEvents mnu3TABELA_PRECOS As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu2TIPOS_VEICULOS As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu2ESTACOES As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu2TESTAR_TARIFAS As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu3CONVENIOS As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' A ToolStripSeparator only draws a dividing line between the items around it in its parent
    ''' menu and carries no command of its own.
    ''' </summary>
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnu3SERVICOS As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu3CONTAS_CORRENTES As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu3BANCOS As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu3TIPOS_SERVICOS As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu2TICKETS As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator11 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnu2CONTAS_RECEBER As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu2CONTAS_PAGAR As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu2GERAR_CONTAS As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' A ToolStripMenuItem can itself hold DropDownItems, in which case hovering over it or
    ''' clicking it opens a submenu, while its Click event is still raised when it is clicked.
    ''' </summary>
    Friend WithEvents mnu3ENVIAR_RECEBER As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu3RECEBER_ARQUIVO As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu3RESTRICOES_CADASTRO As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu4AGENDA As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu4MSGESPEC As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu4LIBCATRACA As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu3EQUIP_ESP As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu3CAMERAS As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu3VISU_ACESSOS As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu2SERVICOS_ONLINE As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu3AT_AUTO As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu3_BAC_REMOTO As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu2PROCESSOS As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu2IMPORTAR_BANCOS As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu2BOLETOS As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu3DETALHAMENTO_OCORRENCIAS As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnu3OCORRENCIAS_RETORNO As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu2EXPORTACAO_DE_DADOS As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu2EXPORTACAO_PESSOAS As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu3EXPORTACAO_TICKETS_PAGOS As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu2PRODUTOS As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu2TIPOS_PRODUTOS As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu2REL_PRODUTOS As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu2HISTORICOS As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu3HISTORICO As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu3HISTORICO_ESTADO As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents sepOCORRENCIAS_CADASTROS As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnu2GRUP_OCORRENCIAS As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu3TIPOS_OCORRENCIA As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu3LOCAIS As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu2OCORRENCIAS As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents sepOCORRENCIAS_MOVIMENTACOES As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnu2REL_OCORRENCIAS As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu2_BOLETOS As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Visual Basic identifiers may contain accented letters such as those in these two names, so
    ''' they compile as written; any Handles clause or other code that refers to them must use
    ''' exactly the same spelling.
    ''' </summary>
    Friend WithEvents ContasExcluídasToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NúmerosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu2REL_NUMEROS_PROVISORIOS As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu2REL_VARIOS_NUMEROS As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu2SOFTWARE_LICENCIADO As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu2POLITICA_PRIVACIDADE As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu2CONTRATO_LICENCIAMENTO As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu3_BIO_WEB As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Each WithEvents field is an instance member, so every open frmPRINCIPAL holds its own set of
    ''' menu items, and methods bound through Handles react only to the items of their own form.
    ''' </summary>
    Friend WithEvents mnuALTERACOES_MASSA As System.Windows.Forms.ToolStripMenuItem

    ''' <summary>
    ''' A Boolean field starts as False until code sets it.
    ''' </summary>
    Private personalizado As Boolean

    ''' <summary>
    ''' Until it is first assigned, this holds DateTime.MinValue. Any elapsed-time check against it
    ''' then sees an interval far larger than any timer period.
    ''' </summary>
    Private m_UltimaValidacaoRegistro As DateTime
    ''' <summary>
    ''' Like the other form-level fields, this value lives as long as the form instance and is
    ''' shared by all of its methods. Its default is False, and after that it holds whatever the
    ''' last assignment stored.
    ''' </summary>
    Private existeUsuarioSystem As Boolean

End Class
