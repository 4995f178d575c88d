Imports System.Threading
Imports System.IO.Ports
Imports Microsoft.Win32
Imports System.ComponentModel
Imports System.Management

Imports IconyxComms
Imports System.ServiceModel

Imports System.IO.Pipes


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class SpeakerNetForm
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents PassBridgeTesterMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UpdateFirmwareMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RS485MenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DALROTOManualsHelpMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DALROTOManualItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ICRManualItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ICLiveRManualItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ICLFRManualItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CalriLixErrorCodesMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SendErrorReportsMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RHAONQSGMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ThrowExceptionMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SystemViewToolLabel2 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents SystemViewToolLabel1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ICSquaredRManualItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AddArrayButton As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents AddEmptyArrayStripButton As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ScanAndBuildStripButton As System.Windows.Forms.ToolStripMenuItem

#Region "Private Members"

    Private Logic As RCData.BusinessLogic

    Private backgroundImageFilename As String
    Private backgroundImageRawData As String

    Friend WithEvents OpenProgress As OpenWidgetProgress

    Friend WithEvents ArrayBuilder As GroupScan






    Private push As Boolean
    Private push_Iconyx_presets As Boolean

    Private scanningNetwork As Boolean

    ''' <summary>
    ''' RaiseEvent does nothing when there are no subscribers, so raising this event needs no null
    ''' check.
    ''' </summary>
    Public Event ViewModeChanged As ViewModeChangedEventHandler

    Private SysTuneOutString As String

    Private SpeakerMenu As AddNewSpeakerMenu

    Private openItems As Integer

    Private _waitHandle As AutoResetEvent

#End Region

    ''' <summary>
    ''' A Declare statement is implicitly Shared, so this can be called without a form instance.
    ''' Both arguments are window handles.
    ''' </summary>
    Public Declare Sub SetParent Lib "user32.dll" (ByVal hWndChild As IntPtr, ByVal hWndNewParent As IntPtr)

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' components is created only when the designer adds a non-visual component, so it can be
        ' Nothing here. It is disposed only on the disposing path, because on the finalizer path
        ' those managed objects may already have been finalized.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs on both paths and runs last, so the form's own handle and child
        ' controls are released after the component list.
        MyBase.Dispose(disposing)
    End Sub

End Class
