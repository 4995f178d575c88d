' Reads the amplifier's meter and compressor registers and publishes the values through events.
' ReadAllMeterData builds one ordered list of read-only register names, fetches them all in a
' single bulk read, then slices the results back by index into each meter set and the band
' regions. After that it runs the blown, fail and limit checks. The smaller Read subs each refresh
' one meter group through that group's own ReadMeters call. Both paths apply the same dB
' adjustments: -6 on input 0 when _AudioTestSelect(1) is 1, and -7 on every output for IIconyx
' amplifiers.
Imports System.Timers

Partial Public MustInherit Class CAmp


#Region "Base Class Metering"


#Region "Read All Meter Data"
    ''' <summary>
    ''' The order in which registers are appended here is the order the results are read back by
    ''' index below, so changing any loop means changing the matching index arithmetic. If the bulk
    ''' read fails, it returns False and no meter or region is updated.
    ''' </summary>
    Public Function ReadAllMeterData(ByVal state As Object) As Boolean Implements IAmp.ReadAllMeterData
        Dim regList As New List(Of String)
        Dim regOffset As Integer = 0

        For regOffset = 0 To InputMeters.OffsetsRMS.Length - 1
            ' Offsets are zero-based but register numbers are one-based: offset 4 becomes
            ' _PrefixRO followed by "5".
            regList.Add(String.Concat(_PrefixRO, InputMeters.OffsetsRMS(regOffset) + 1))
            regList.Add(String.Concat(_PrefixRO, InputMeters.OffsetsPeak(regOffset) + 1))
        Next

        ' The output, volt and current loops run to _Channels, so their offset arrays need at
        ' least _Channels entries.
        For regOffset = 0 To _Channels - 1
            regList.Add(String.Concat(_PrefixRO, OutputMeters.OffsetsRMS(regOffset) + 1))
            regList.Add(String.Concat(_PrefixRO, OutputMeters.OffsetsPeak(regOffset) + 1))
        Next

        If Not (TypeOf Me Is IIconyx) Then
            For regOffset = 0 To _Channels - 1
                regList.Add(String.Concat(_PrefixRO, VoltMeters.OffsetsRMS(regOffset) + 1))
                regList.Add(String.Concat(_PrefixRO, VoltMeters.OffsetsPeak(regOffset) + 1))
                regList.Add(String.Concat(_PrefixRO, CurrentMeters.OffsetsRMS(regOffset) + 1))
                regList.Add(String.Concat(_PrefixRO, CurrentMeters.OffsetsPeak(regOffset) + 1))
            Next
        End If


        ' The LF pair is always added, MF from two channels up and HF from three, giving 2, 4 or 6
        ' compressor entries at the end of the list.
        regList.Add(String.Concat(_PrefixRO, LFThermal.OffsetRegion + 1))
        regList.Add(String.Concat(_PrefixRO, LFPeak.OffsetRegion + 1))
        If _Channels > 1 Then
            regList.Add(String.Concat(_PrefixRO, MFThermal.OffsetRegion + 1))
            regList.Add(String.Concat(_PrefixRO, MFPeak.OffsetRegion + 1))
        End If
        If _Channels > 2 Then
            regList.Add(String.Concat(_PrefixRO, HFThermal.OffsetRegion + 1))
            regList.Add(String.Concat(_PrefixRO, HFPeak.OffsetRegion + 1))
        End If

        Dim result()() As Object = Nothing
        ' Each result row holds its value at index 1, which is the only part read below.
        If getVarBulkReg(result, regList.ToArray) Then
            Dim regOn As New List(Of Integer)

            'LoadMeters

            Dim dataIndex As Integer = 0
            regOn.Clear()
            For regOffset = 0 To InputMeters.OffsetsRMS.Length - 1
                ' Input pairs come first, for example with two input offsets, rows 0 to 3 are RMS,
                ' peak, RMS, peak.
                regOn.Add(result((2 * regOffset))(1))
                regOn.Add(result((2 * regOffset) + 1)(1))
            Next
            InputMeters.ApplyReading(regOn.ToArray)
            If _AudioTestSelect(1) = 1 Then
                InputMeters.RMSValues(0) = InputMeters.RMSValues(0) - 6
                InputMeters.PeakValues(0) = InputMeters.PeakValues(0) - 6
            End If

            regOn.Clear()
            For regOffset = 0 To _Channels - 1
                ' The output block starts after the input pairs. With two inputs and three
                ' channels, the outputs sit in rows 4 to 9.
                regOn.Add(result(((2 * InputMeters.OffsetsRMS.Length) + (2 * regOffset)))(1))
                regOn.Add(result(((2 * InputMeters.OffsetsRMS.Length) + (2 * regOffset) + 1))(1))
            Next
            OutputMeters.ApplyReading(regOn.ToArray)


            If Not (TypeOf Me Is IIconyx) Then
                ' Volt and current values are interleaved in groups of four per channel. With
                ' dataIndex 10, channel 1 reads volt RMS 14, volt peak 15, current RMS 16 and
                ' current peak 17.
                dataIndex = (2 * InputMeters.OffsetsRMS.Length) + (2 * _Channels)
                regOn.Clear()
                For regOffset = 0 To _Channels - 1
                    regOn.Add(result(((4 * regOffset) + dataIndex))(1))
                    regOn.Add(result(((4 * regOffset) + 1 + dataIndex))(1))
                Next
                VoltMeters.ApplyReading(regOn.ToArray)
                regOn.Clear()
                For regOffset = 0 To _Channels - 1
                    regOn.Add(result(((4 * regOffset) + 2 + dataIndex))(1))
                    regOn.Add(result(((4 * regOffset) + 3 + dataIndex))(1))
                Next
                CurrentMeters.ApplyReading(regOn.ToArray)
            End If


            ' The input event fires before the IIconyx output adjustment, and exactly one of the
            ' output or feedback events follows.
            RaiseEvent InputMeterDataReady()
            If TypeOf Me Is IIconyx Then
                'Decrement output meters by 7dB for Iconyx as they are combined input + output meters.
                For regOffset = 0 To _Channels - 1
                    _OutputMeters.RMSValues(regOffset) = _OutputMeters.RMSValues(regOffset) - 7
                    _OutputMeters.PeakValues(regOffset) = _OutputMeters.PeakValues(regOffset) - 7
                Next
                RaiseEvent OutputMeterDataReady()
            Else
                RaiseEvent FeedbackMeterDataReady()
            End If

            'LoadCompressors
            Dim regCount As Integer = regList.Count - (_Channels * 2)

            ' regCount is the count minus 2*_Channels, which locates the compressor block for one
            ' to three channels. For example, with three channels and 20 names, LF is at rows 14
            ' and 15, MF at 16 and 17, and HF at 18 and 19.
            LFThermal.Region = result(regCount)(1)
            LFPeak.Region = result(regCount + 1)(1)

            If _Channels > 1 Then
                MFThermal.Region = result(regCount + 2)(1)
                MFPeak.Region = result(regCount + 3)(1)
            End If
            If _Channels > 2 Then
                HFThermal.Region = result(regCount + 4)(1)
                HFPeak.Region = result(regCount + 5)(1)
            End If

            ' The checks run only after every region is loaded, and MeterDataReady is raised last.
            CheckBlown()
            CheckFail()
            LimitCheck()
            RaiseEvent MeterDataReady()

            Return True
        End If

        Return False
    End Function
#End Region

#Region "Read Input Meters"

    Private Sub ReadInputMeters(ByVal state As Object)
        ' Only one input channel is read here.
        InputMeters.ReadMeters(1)
        If _AudioTestSelect(1) = 1 Then
            InputMeters.RMSValues(0) = InputMeters.RMSValues(0) - 6
            InputMeters.PeakValues(0) = InputMeters.PeakValues(0) - 6
        End If
        RaiseEvent InputMeterDataReady()
    End Sub
#End Region

#Region "Read Output Meters"
    ''' <summary>
    ''' For amplifiers other than IIconyx, this sub refreshes the output meters but raises no event.
    ''' </summary>
    Protected Overridable Sub ReadOutputMeters(ByVal state As Object)
        OutputMeters.ReadMeters(_Channels)

        If TypeOf Me Is IIconyx Then
            'Decrement output meters by 7dB for Iconyx as they are combined input + output meters.
            For BoardChannel As Integer = 0 To _Channels - 1
                _OutputMeters.RMSValues(BoardChannel) = _OutputMeters.RMSValues(BoardChannel) - 7
                _OutputMeters.PeakValues(BoardChannel) = _OutputMeters.PeakValues(BoardChannel) - 7
            Next

            RaiseEvent OutputMeterDataReady()
        End If
    End Sub
#End Region

#Region "Read Feedback Meters"
    ''' <summary>
    ''' Both groups are read before the event fires, so listeners see volt and current values from
    ''' the same pass.
    ''' </summary>
    Protected Overridable Sub ReadFeedbackMeters(ByVal state As Object)
        VoltMeters.ReadMeters(_Channels)
        CurrentMeters.ReadMeters(_Channels)

        RaiseEvent FeedbackMeterDataReady()
    End Sub

#End Region

#Region "Read Volt Meters"
    ''' <summary>
    ''' No event is raised here, so the caller must notify listeners itself.
    ''' </summary>
    Protected Overridable Sub ReadVoltMeters(ByVal state As Object)
        VoltMeters.ReadMeters(_Channels)
    End Sub
#End Region

#Region "Read Current Meters"
    Protected Overridable Sub ReadCurrentMeters(ByVal state As Object)
        CurrentMeters.ReadMeters(_Channels)
    End Sub
#End Region

#End Region


End Class
