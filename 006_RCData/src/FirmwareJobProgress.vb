''' <summary>
''' State of a firmware transfer or of a save to the DSP's flash. StatusCode is 0 while the job
''' runs, 1 when it succeeded and 2 when it failed; StatusMessage tells what it is doing or why it
''' failed.
''' </summary>
Public Class FirmwareJobProgress
    Public StatusCode As Integer
    Public PercentDone As Integer
    Public StatusMessage As String = ""

    Public Sub New(ByVal Code As Integer, ByVal Percent As Integer, ByVal Message As String)
        StatusCode = Code
        PercentDone = Percent
        StatusMessage = Message
    End Sub
End Class
