' Stand-in for the outside filter-file library GFBLib: SaveFileXGFB and LoadFileXGFB with the
' filter-bank structures their callers fill and read. The file is plain XML, numbers in the
' invariant culture.
Imports System.Globalization
Imports System.Xml

Public Enum FilterType
    High_Pass
    Low_Pass_Butterworth_Type_1
    High_Shelve
    Low_Shelf
    RBJ_peaking
    MiniDsp_Peq
End Enum

Public Enum SaveReturnValue
    NoError = 0
    WriteError
End Enum

Public Enum LoadReturnValue
    NoError = 0
    FileNotFound
    FormatError
End Enum

''' <summary>
''' One IIR filter: its kind, corner or centre frequency, gain, Q and order (the slope in steps of
''' 6 dB per octave).
''' </summary>
Public Structure IIRFilterStruct
    Public Type As FilterType
    Public FrequencyInHz As Double
    Public GainInDB As Double
    Public Q As Double
    Public Order As Integer
    Public ByPass As Boolean
End Structure

''' <summary>
''' A channel's filter bank: gain, polarity, delay, bypass and its IIR filters in order.
''' </summary>
Public Structure FilterBankStruct
    Public GainInDB As Double
    Public InvertPolarity As Boolean
    Public DelayInS As Double
    Public ByPass As Boolean
    Public IIRFilters() As IIRFilterStruct
End Structure

Public Class GFBLib
    Private Shared ReadOnly Inv As CultureInfo = CultureInfo.InvariantCulture

    Public Function SaveFileXGFB(ByVal FileName As String, ByVal Bank As FilterBankStruct) As SaveReturnValue
        Try
            Dim doc As New XmlDocument
            Dim bankNode As XmlElement = doc.CreateElement("FilterBank")
            doc.AppendChild(bankNode)
            bankNode.SetAttribute("gain", Bank.GainInDB.ToString("R", Inv))
            bankNode.SetAttribute("invert", Bank.InvertPolarity.ToString)
            bankNode.SetAttribute("delay", Bank.DelayInS.ToString("R", Inv))
            bankNode.SetAttribute("bypass", Bank.ByPass.ToString)
            If Bank.IIRFilters IsNot Nothing Then
                For Each f As IIRFilterStruct In Bank.IIRFilters
                    Dim node As XmlElement = doc.CreateElement("IIRFilter")
                    node.SetAttribute("type", f.Type.ToString)
                    node.SetAttribute("frequency", f.FrequencyInHz.ToString("R", Inv))
                    node.SetAttribute("gain", f.GainInDB.ToString("R", Inv))
                    node.SetAttribute("q", f.Q.ToString("R", Inv))
                    node.SetAttribute("order", f.Order.ToString(Inv))
                    node.SetAttribute("bypass", f.ByPass.ToString)
                    bankNode.AppendChild(node)
                Next
            End If
            doc.Save(FileName)
            Return SaveReturnValue.NoError
        Catch
            Return SaveReturnValue.WriteError
        End Try
    End Function

    Public Function LoadFileXGFB(ByVal FileName As String, ByRef Bank As FilterBankStruct) As LoadReturnValue
        If Not IO.File.Exists(FileName) Then Return LoadReturnValue.FileNotFound
        Try
            Dim doc As New XmlDocument
            doc.Load(FileName)
            Dim bankNode As XmlElement = doc.DocumentElement
            Dim result As New FilterBankStruct
            result.GainInDB = Double.Parse(bankNode.GetAttribute("gain"), Inv)
            result.InvertPolarity = Boolean.Parse(bankNode.GetAttribute("invert"))
            result.DelayInS = Double.Parse(bankNode.GetAttribute("delay"), Inv)
            result.ByPass = Boolean.Parse(bankNode.GetAttribute("bypass"))
            Dim filters As New List(Of IIRFilterStruct)
            For Each node As XmlElement In bankNode.GetElementsByTagName("IIRFilter")
                Dim f As New IIRFilterStruct
                f.Type = CType([Enum].Parse(GetType(FilterType), node.GetAttribute("type")), FilterType)
                f.FrequencyInHz = Double.Parse(node.GetAttribute("frequency"), Inv)
                f.GainInDB = Double.Parse(node.GetAttribute("gain"), Inv)
                f.Q = Double.Parse(node.GetAttribute("q"), Inv)
                f.Order = Integer.Parse(node.GetAttribute("order"), Inv)
                f.ByPass = Boolean.Parse(node.GetAttribute("bypass"))
                filters.Add(f)
            Next
            result.IIRFilters = filters.ToArray
            Bank = result
            Return LoadReturnValue.NoError
        Catch
            Return LoadReturnValue.FormatError
        End Try
    End Function
End Class
