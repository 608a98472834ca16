Partial Class frmPRINCIPAL
  Inherits System.Windows.Forms.Form

  Friend WithEvents mnu3LAYOUTS_BOLETOS As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents mnu3IMPORTACAO_BOLETOS As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents mnu2IMPFUNC As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents mnu1RELATORIO As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents mnu2ACESSOS As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents mnu3ACESSOPESSOAL As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents mnu3ACESSODIARIO As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents mnu3ACESSOEQUIP As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents mnu3RESUMOACESSO As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents mnu3ESTATISTICAS As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents mnu3ULTIMO_ACESSO As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents mnu2REL_FINANCEIRO As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents mnu2REL_CONTAS_RECEBER As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents mnu2REL_CONTAS_RECEBER_ATRASO As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents mnu3REL_CONTAS_PAGAR As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents mnu3REL_FLUXO_CAIXA As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents mnu2REL_CHEQUES As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
  Friend WithEvents mnu2ACOMPANHAMENTOS As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents mnu2PLANTA_BAIXA As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents mnu2REL_IMAGENS As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents mnu2LIBEXTRAS As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents mnu2REL_BLOQEXTRA As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents mnu2REL_DIST_HORARIOS As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents mnu2REL_VEICULOS As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents mnu2RELPESSOAS As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents mnu2ETIQUETAS As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents cmdACOMPANHAMENTOS As Galnelia.ControlsNet.secFLATBOTAO
  Friend WithEvents cmdLIGAR_ONLINE As Galnelia.ControlsNet.secFLATBOTAO
  Friend WithEvents mnu2REL_MOV_CAIXAS_ESTACOES As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents BoletosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents mnu3BOLETOS_EXPORTACAO As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents mnu3BOLETOS_RETORNOS As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents mnu3IMPOSTOS As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents ToolStripSeparator9 As System.Windows.Forms.ToolStripSeparator
  Friend WithEvents mnu2REL_PERSONALIZADOS As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents mnu3REL_PERSONALIZADOS_CADASTRO As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents PermanênciasToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents mnu2OBTER_SUPORTE As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents mnu3LIBERACOES As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents mnu2REL_TICKETS_VENDIDOS As System.Windows.Forms.ToolStripMenuItem
End Class
