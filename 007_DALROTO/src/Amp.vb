Imports System.Threading
Imports bugzproxy
Imports System.ServiceModel
Imports RCData
Imports Beamware2Library.Modbus
Imports Beamware2Library

Partial Public Class Amp
    Inherits SystemGroupItem

#Region "Designer Stuff"


    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Runs on every call, even when disposing is False, and before components and the base
        ' control are disposed, so child controls and timers still exist while it runs.
        Amp_Dispose()
        ' components stays Nothing when the designer created no components, so it is checked
        ' first.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents ToolTipPM3 As System.Windows.Forms.ToolTip
    Friend WithEvents RoutingPanel As RoutingSpeaker
    Friend WithEvents EQColorDialog As System.Windows.Forms.ColorDialog
    Friend WithEvents BigPanel As BigAmpPanel
    Friend WithEvents TinyPanelContextMenuStrip As AmpOnNetworkContextMenuStrip
    Friend WithEvents IOPageTimer As System.Windows.Forms.Timer
    Friend WithEvents CNErrorTimer As System.Windows.Forms.Timer
    Friend WithEvents TinyPanel As TinyHorizPanel

#End Region

    ''' <summary>
    ''' Assigning this WithEvents field unhooks the Handles-clause handlers from the previous IAmp
    ''' and hooks them to the new one; setting it to Nothing stops its events reaching this item.
    ''' </summary>
    Friend WithEvents myAmp As RCData.IAmp

    Public Event ItemAssigned As ItemAssignedEventHandler
    Public Event ItemClosed As ItemClosedEventHandler
    Public Event ItemDoubleClicked As ItemDoubleClickedEventHandler
    Public Event ItemMoved As ItemMovedEventHandler
    Public Event ItemMoving As ItemMovingEventHandler
    Public Event ItemMouseDown As ItemMouseDownEventHandler
    Public Event WidgetNameChanged As WidgetNameChangedEventHandler
    Public Event CopyItem As CopyItemEventHandler
    Public Event PasteItem As PasteItemEventHandler
    Public Event DeleteItem As DeleteItemEventHandler
    Public Event DeleteItems As DeleteItemsEventHandler
    Public Event GroupItems As GroupItemsEventHandler
    Public Event ItemSaveClicked As ItemSaveClickedEventHandler
    Public Event ItemPowerClicked As ItemPowerClickedEventHandler
    Public Event ItemMuteClicked As ItemMuteClickedEventHandler
    Public Event ControlInSysTune As ControlInSysTuneEventHandler
    Public Event UpdateSysTuneWindow As UpdateSysTuneWindowEventHandler
    Public Event ReplaceAmp As ReplaceAmpEventHandler
    Public Event UpdateAmpDSP As UpdateAmpDSPEventHandler
    Public Event UpdateAmpMicro As UpdateAmpMicroEventHandler

    Private _rms As Double
    Private _peak As Double
    Private _meterToSet As LevelMeter

    Public Event ShowIconyxOptions As ShowIconyxOptionsEventHandler

    Private _panelStatLabelColor As Color
    Private _panelStatLabelText As String

End Class
