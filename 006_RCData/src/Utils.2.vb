Option Explicit On 'This is something of a policy, and I probably should have done it from the start.

Imports System.Reflection
Imports System.Globalization
Public Module Utils
	'Copied wholesale from Core
	Public Function IsDALROTO(ByVal SysDescr As String) As Boolean
		Dim split() As Char = New Char() {" "c}
		Dim result() As String = SysDescr.Split(split, StringSplitOptions.RemoveEmptyEntries)

		' Needs at least six space-separated words, though only the first two are compared,
		' case-sensitively.
		If result.Length > 5 Then
			'was using system.string.compare() but this was too much work for the compiler
			If result(0).Equals("RH") And _
			  result(1).Equals("DALROTO") Then
				Return True
			End If
		End If
		Return False
	End Function


	Public Function ParseDouble(ByVal s As String) As Double
		Dim ns As String = NumberFormatInfo.CurrentInfo.NumberDecimalSeparator

		If ns <> "." Then
			s = s.Replace(".", ns)
		End If

		' Any parse failure returns 0.0, indistinguishable from a real zero; "1.5" reads as 1.5
		' even where the separator is a comma.
		Try
			Return Double.Parse(s)
		Catch ex As Exception
			Return 0.0
		End Try
	End Function

	Public Function TryParseDouble(ByVal s As String, ByRef result As Double) As Boolean
		Dim ns As String = NumberFormatInfo.CurrentInfo.NumberDecimalSeparator

		If ns <> "." Then
			s = s.Replace(".", ns)
		End If

		Try
			Return Double.TryParse(s, result)
		Catch ex As Exception
			Return False
		End Try
	End Function
End Module
