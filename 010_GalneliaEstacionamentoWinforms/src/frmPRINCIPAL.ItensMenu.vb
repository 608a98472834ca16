Partial Public Class frmPRINCIPAL
    Inherits System.Windows.Forms.Form

#Region "Itens do menu"

#End Region

End Class
