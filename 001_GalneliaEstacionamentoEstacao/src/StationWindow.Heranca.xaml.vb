Imports System.Drawing.Printing
Imports System.Media
Imports System.ServiceModel
Imports System.Windows.Forms
Imports Galnelia.Comum
Imports Galnelia.Estacionamento.Comum
Imports Galnelia.Estacionamento.Negocio
Imports Stimulsoft.Report

Partial Public Class StationWindow
    Inherits System.Windows.Window

End Class
