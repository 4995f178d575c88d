Imports System.Globalization

Public Module Utils
    ''' <summary>
    ''' True only when the description has more than five space-separated words and the first two
    ''' are exactly "RH" and "DALROTO" (case-sensitive); a null string throws.
    ''' </summary>
    Public Function IsDALROTO(ByVal SysDescr As String) As Boolean
        Dim parms() As String = SysDescr.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
        If parms.Length > 5 AndAlso (parms(0).Equals("RH") And parms(1).Equals("DALROTO")) Then Return True Else Return False
    End Function
#Region "Double math while keeping a single subsystem number format for Digital RHEs"
    ''' <summary>
    ''' Parse double or return 0
    ''' </summary>
    Public Function ParseDouble(ByVal s As String) As Double
        ' Rewrites "." to the current decimal separator so "1.5" parses as 1.5 under a comma
        ' culture. Failure returns 0, which cannot be told apart from a parsed zero; use
        ' TryParseDouble when that matters.
        Dim cultureSeparator As String = NumberFormatInfo.CurrentInfo.NumberDecimalSeparator
        If cultureSeparator <> "." Then s = s.Replace(".", cultureSeparator)
        Try
            Return Double.Parse(s)
        Catch ex As Exception
            Return 0
        End Try
    End Function
    Public Function TryParseDouble(ByVal s As String, ByRef result As Double) As Boolean
        Dim cultureSeparator As String = NumberFormatInfo.CurrentInfo.NumberDecimalSeparator
        If cultureSeparator <> "." Then s = s.Replace(".", cultureSeparator)
        Try
            Return Double.TryParse(s, result)
        Catch ex As Exception
            Return False
        End Try
    End Function
#End Region
End Module
