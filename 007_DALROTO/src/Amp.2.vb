Imports Dravovex.DALROTO
Imports System.Deployment.Application
Imports System.Diagnostics.FileVersionInfo
Imports DravoVex
Imports System.Xml.XPath.XPathNavigator
Imports Bugzproxy
Imports System.ServiceModel
Imports System.ServiceModel.Description
Imports System.ServiceModel.Security
Imports System.IO.Ports
Imports System.Threading.Thread
Imports BWNetworking.DALROTOProtocol.HostCommands
Imports System.ComponentModel.ComponentResourceManager

Partial Public Class Amp
    Inherits SystemGroupItem

#Region "Properties"

#Region "UI Objects"
#End Region

#End Region

End Class
