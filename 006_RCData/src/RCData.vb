Partial Public Class SpeakerSystem

    ''' <summary>
    ''' Unnamed, so it serializes callers only within this process.
    ''' </summary>
    Private Shared _mu As New System.Threading.Mutex
    Private Shared __System As CGroup
    ''' <summary>
    ''' Private so no instances are made; the group is reached only through GetInstance.
    ''' </summary>
    Private Sub New()
    End Sub
    Public Shared Function GetInstance() As CGroup
        _mu.WaitOne()
        Try
            ' The check and the creation both run under the mutex, so concurrent first calls
            ' create exactly one CGroup and all callers receive that same instance.
            If __System Is Nothing Then
                __System = New CGroup("Speaker System")
            End If
        Finally
            ' Released in Finally so that a failing CGroup constructor does not leave the mutex
            ' held. The field then stays Nothing and the next call tries again. ReleaseMutex must
            ' run on the acquiring thread, which holds here.
            _mu.ReleaseMutex()
        End Try
        Return __System
    End Function
End Class

''' <summary>
''' IDs are parsed from hexadecimal when the module first initializes. For example, "600" gives 1536
''' and "044000" gives 278528. Any non-hex text makes the module's type initializer throw.
''' ChannelCount is 3 by 6, so indexes run 0 to 2 and 0 to 5, and anything outside those ranges
''' throws IndexOutOfRangeException.
''' </summary>
Public Module CNOIDs


    ''' <summary>
    ''' Standard Latency Network Optimization ID's
    ''' </summary>
    Public StandardLatency48k As Integer = Convert.ToInt32("600", 16)

    ''' <summary>
    ''' Standard Latency Network Optimization ID's
    ''' </summary>
    Public StandardLatency96k As Integer = Convert.ToInt32("701", 16)

    ''' <summary>
    ''' Low Latency Network Optimization ID's
    ''' </summary>
    Public LowLatency48k As Integer = Convert.ToInt32("500", 16)

    ''' <summary>
    ''' Low Latency Network Optimization ID's
    ''' </summary>
    Public LowLatency96k As Integer = Convert.ToInt32("601", 16)

    ''' <summary>
    ''' Lowest Latency Network Optimization ID's
    ''' </summary>
    Public LowestLatency48k As Integer = Convert.ToInt32("400", 16)

    ''' <summary>
    ''' Lowest Latency Network Optimization ID's
    ''' </summary>
    Public LowestLatency96k As Integer = Convert.ToInt32("501", 16)

    ''' <summary>
    ''' Standard Latency Network Optimization ID's
    ''' </summary>
    Public StandardLatency48k16bit As Integer = Convert.ToInt32("044000", 16)

    ''' <summary>
    ''' Standard Latency Network Optimization ID's
    ''' </summary>
    Public StandardLatency48k20bit As Integer = Convert.ToInt32("054000", 16)

    ''' <summary>
    ''' Standard Latency Network Optimization ID's
    ''' </summary>
    Public StandardLatency48k24bit As Integer = Convert.ToInt32("064000", 16)


    ''' <summary>
    ''' Standard Latency Network Optimization ID's
    ''' </summary>
    Public StandardLatency96k16bit As Integer = Convert.ToInt32("148000", 16)


    ''' <summary>
    ''' Standard Latency Network Optimization ID's
    ''' </summary>
    Public StandardLatency96k20bit As Integer = Convert.ToInt32("158000", 16)


    ''' <summary>
    ''' Standard Latency Network Optimization ID's
    ''' </summary>
    Public StandardLatency96k24bit As Integer = Convert.ToInt32("168000", 16)


    ''' <summary>
    ''' Low Latency Network Optimization ID's
    ''' </summary>
    Public LowLatency48k16bit As Integer = Convert.ToInt32("042000", 16)

    ''' <summary>
    ''' Low Latency Network Optimization ID's
    ''' </summary>
    Public LowLatency48k20bit As Integer = Convert.ToInt32("052000", 16)

    ''' <summary>
    ''' Low Latency Network Optimization ID's
    ''' </summary>
    Public LowLatency48k24bit As Integer = Convert.ToInt32("062000", 16)

    ''' <summary>
    ''' Low Latency Network Optimization ID's
    ''' </summary>
    Public LowLatency96k16bit As Integer = Convert.ToInt32("144000", 16)

    ''' <summary>
    ''' Low Latency Network Optimization ID's
    ''' </summary>
    Public LowLatency96k20bit As Integer = Convert.ToInt32("154000", 16)

    ''' <summary>
    ''' Low Latency Network Optimization ID's
    ''' </summary>
    Public LowLatency96k24bit As Integer = Convert.ToInt32("164000", 16)


    ''' <summary>
    ''' Lowest Latency Network Optimization ID's
    ''' </summary>
    Public LowestLatency48k16bit As Integer = Convert.ToInt32("041000", 16)

    ''' <summary>
    ''' Lowest Latency Network Optimization ID's
    ''' </summary>
    Public LowestLatency48k20bit As Integer = Convert.ToInt32("051000", 16)

    ''' <summary>
    ''' Lowest Latency Network Optimization ID's
    ''' </summary>
    Public LowestLatency48k24bit As Integer = Convert.ToInt32("061000", 16)

    ''' <summary>
    ''' Lowest Latency Network Optimization ID's
    ''' </summary>
    Public LowestLatency96k16bit As Integer = Convert.ToInt32("142000", 16)

    ''' <summary>
    ''' Lowest Latency Network Optimization ID's
    ''' </summary>
    Public LowestLatency96k20bit As Integer = Convert.ToInt32("152000", 16)

    ''' <summary>
    ''' Lowest Latency Network Optimization ID's
    ''' </summary>
    Public LowestLatency96k24bit As Integer = Convert.ToInt32("162000", 16)

    'new channellimit name 
    ''' <summary>
    ''' array of channel limit with length of the number of protocols FYI 
    ''' </summary>
    Public ChannelCount(,) As Integer = {{8, 8, 8, 8, 8, 8}, {8, 8, 8, 8, 8, 7}, {8, 8, 7, 5, 4, 3}}

End Module
