' Declares the designer-managed half of a WinForms user control: its disposal logic, the fields
' for its option buttons, labels, check boxes, preset selector and action buttons, and the public
' events it exposes to its host. The fields are declared WithEvents, so handler methods in another
' partial part of the class can attach to their events through Handles clauses. The events are the
' control's outward interface: a host subscribes to them, while the control fields stay Friend to
' the assembly.
Option Explicit On
Option Strict On

Imports System.Drawing.Drawing2D
Imports System.Runtime.InteropServices

<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class ConnectPanel
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes the base disposal run even if disposing the component container
        ' throws.
        Try
            ' When disposing is False the call comes from finalization, so managed components are
            ' not touched. The container can also be Nothing if no non-visual components were ever
            ' added.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' The base class releases the window handle and the child controls.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Because these fields are WithEvents, assigning a new control to one moves any Handles-bound
    ''' handlers onto the new instance.
    ''' </summary>
    Friend WithEvents RadioCNOut2FB1 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioCNOut2None As System.Windows.Forms.RadioButton
    Friend WithEvents RadioCNOut2FB2 As System.Windows.Forms.RadioButton
    Friend WithEvents PanelCNOut1 As System.Windows.Forms.Panel
    Friend WithEvents RadioCNOut1None As System.Windows.Forms.RadioButton
    Friend WithEvents RadioCNOut1Analog1 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioCNOut1Analog2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioCNOut1Main As System.Windows.Forms.RadioButton
    Friend WithEvents RadioCNOut1Priority As System.Windows.Forms.RadioButton
    Friend WithEvents RadioCNOut1FBMix As System.Windows.Forms.RadioButton
    Friend WithEvents RadioCNOut1FB1 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioCNOut1FB2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioCNOut1FB3 As System.Windows.Forms.RadioButton
    ''' <summary>
    ''' These labels use AntiAliasLabel rather than the standard Label type.
    ''' </summary>
    Friend WithEvents LabelCNOutFB3 As AntiAliasLabel
    Friend WithEvents LabelCNOutFB2 As AntiAliasLabel
    Friend WithEvents LabelCNOutFB1 As AntiAliasLabel
    Friend WithEvents LabelCNOutFBMix As AntiAliasLabel
    Friend WithEvents LabelCNOutPriority As AntiAliasLabel
    Friend WithEvents LabelCNOutMain As AntiAliasLabel
    Friend WithEvents LabelCNOutAnalog2 As AntiAliasLabel
    Friend WithEvents LabelCNOutAnalog1 As AntiAliasLabel
    Friend WithEvents LabelCNOutNone As AntiAliasLabel
    Friend WithEvents LabelInputAES2 As AntiAliasLabel
    Friend WithEvents LabelInputAES1 As AntiAliasLabel
    Friend WithEvents LabelInputCalrilix2 As AntiAliasLabel
    Friend WithEvents LabelInputCalrilix1 As AntiAliasLabel
    Friend WithEvents LabelInputAnalog2 As AntiAliasLabel
    Friend WithEvents LabelInputNone As AntiAliasLabel
    Friend WithEvents LabelInputAnalog1 As AntiAliasLabel
    Friend WithEvents DuckerCheck As System.Windows.Forms.CheckBox
    Friend WithEvents InputCheck As System.Windows.Forms.CheckBox
    Friend WithEvents Cob2Label As AntiAliasLabel
    Friend WithEvents Cob1Label As AntiAliasLabel
    Friend WithEvents DuckingLabel As AntiAliasLabel
    Friend WithEvents InputLabel As AntiAliasLabel
    ''' <summary>
    ''' The button and numeric selector are paired by name; the selector's range is not fixed by
    ''' these declarations.
    ''' </summary>
    Friend WithEvents LoadPresetButton As System.Windows.Forms.Button
    Friend WithEvents LoadPresetUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents ControlSeperator4 As System.Windows.Forms.Panel
    Friend WithEvents BeamButton As System.Windows.Forms.Button
    Friend WithEvents ICArrayLabel As AntiAliasLabel

    ''' <summary>
    ''' Each event has its own handler delegate type, so that delegate fixes the arguments
    ''' subscribers receive.
    ''' </summary>
    Public Event PadButtonClick As PadButtonClickEventHandler
    Public Event AESEBUModeChanged As AESEBUModeChangedEventHandler
    Public Event MainInputChanged As MainInputChangedEventHandler
    Public Event PriorityInputChanged As PriorityInputChangedEventHandler
    Public Event CNOut1Changed As CNOut1ChangedEventHandler
    Public Event CNOut2Changed As CNOut2ChangedEventHandler
    Public Event NewCNIOConnectionRx As NewCNIOConnectionRxEventHandler
    Public Event NewCNIOConnectionTx As NewCNIOConnectionTxEventHandler
    Public Event CNRxBundleChanged As CNRxBundleChangedEventHandler
    Public Event CNTxBundleChanged As CNTxBundleChangedEventHandler
    Public Event CNTxBRChanged As CNTxBRChangedEventHandler
    ''' <summary>
    ''' These events are separate from the check boxes' and buttons' own Checked and Click events; a
    ''' host sees only what the control chooses to raise.
    ''' </summary>
    Public Event InputCheck_Changed As InputCheck_ChangedEventHandler
    Public Event DuckerCheck_Changed As DuckerCheck_ChangedEventHandler
    Public Event BeamButton_Clicked As BeamButton_ClickedEventHandler
    Public Event LoadPresetButton_Clicked As LoadPresetButton_ClickedEventHandler

End Class
