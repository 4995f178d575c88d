Imports System.IO
Imports ExternalComms
Imports GFBLib
Imports BwBase
Imports System.Runtime.InteropServices

Partial Public Class CIconyx
    Inherits CAmp

    Public Function HardwareData(ByVal columnNum As Byte) As Byte() Implements IIconyx.HardwareData
        Dim hw() As Byte
        Dim version As Boolean = False

        Try
            ' Characters 1 to 4 of the version string are parsed, so a string like "D4.00.1" gives
            ' 4.0 and selects the new page format.
            Dim v As Double = ParseDouble(_MicroCversion(columnNum).Substring(1, 4))
            version = v >= 4.0
        Catch ex As Exception
            'if the version string is not of that D12(X)(X).Y.Z.ZZ format set the version flag to false ie. use the old type hardware pages
        End Try

        hw = Nothing
        If _CommController IsNot Nothing Then
            ' A page of all 255 counts as no answer, so up to three attempts are made and the loop
            ' stops at the first real page.
            For i As Integer = 1 To 3
                ' The wait and release surround only the single read, so the check after it runs
                ' outside that section.
                WaitOne()
                _CommController.IconyxComm.ReadHardwareData(MACAddress, columnNum, version, hw)
                Release()
                If hw.All(Function(b) b = 255) Then
                    'If hw() is all 255's, then try again (up to 3 times)
                Else
                    'Not all 255's, so break out of the loop
                    Exit For
                End If
            Next
        End If

        ' OrElse is needed here: with no controller hw is still Nothing, and the All check must
        ' not run on it.
        If _CommController Is Nothing OrElse hw.All(Function(b) b = 255) Then
            'Cannot read hardware page from hardware
            If Not _hwDataFromFile.All(Function(b) b = 255) Then
                'hw from file contains actual data, so just use that
                Return CType(_hwDataFromFile.Clone, Byte())
            End If

            ' The blank page is 8 rows of 16, which is 128 bytes of 255.
            hw = {255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, _
                  255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, _
                  255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, _
                  255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, _
                  255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, _
                  255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, _
                  255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, _
                  255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255}
        End If

        ' Column 0's result becomes the file copy, even when it is the blank page. This is the
        ' same array that is returned, while the file branch above returns a clone.
        If columnNum = 0 Then _hwDataFromFile = hw

        Return hw
    End Function

    Public Function HardwareExtraData(ByVal columnNum As Byte) As Byte() Implements IIconyx.HardwareExtraData
        Dim hw() As Byte
        Dim version As Boolean = False

        Try
            ' A short string, a bad number or a missing column entry all land in the catch and
            ' leave version False.
            Dim v As Double = ParseDouble(_MicroCversion(columnNum).Substring(1, 4))
            version = v >= 4.0
        Catch ex As Exception
            'if the version string is not of that D12(X)(X).Y.Z.ZZ format set the version flag to false ie. use the old type hardware pages
        End Try

        hw = Nothing
        If _CommController IsNot Nothing Then
            For i As Integer = 1 To 3
                WaitOne()
                _CommController.IconyxComm.ReadHardwareExtraData(MACAddress, columnNum, version, hw)
                Release()
                If hw.All(Function(b) b = 255) Then
                    'If hw() is all 255's, then try again (up to 3 times)
                Else
                    'Not all 255's, so break out of the loop
                    Exit For
                End If
            Next
        End If

        If _CommController Is Nothing OrElse hw.All(Function(b) b = 255) Then
            'Cannot read hardware page from hardware
            If Not _hwExtraFromFile.All(Function(b) b = 255) Then
                'hw from file contains actual data, so just use that
                Return CType(_hwExtraFromFile.Clone, Byte())
            End If

            ' Same 128-byte blank page as the main hardware page.
            hw = {255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, _
                  255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, _
                  255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, _
                  255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, _
                  255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, _
                  255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, _
                  255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, _
                  255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255}
        End If

        ' The column 0 result, blank or not, replaces the stored extra page and is returned
        ' without a copy.
        If columnNum = 0 Then _hwExtraFromFile = hw

        Return hw
    End Function

    Public Function HardwareFPData(ByVal columnNum As Byte) As Byte() Implements IIconyx.HardwareFPData
        Dim hw() As Byte = Nothing
        Dim version As Double = 0.0

        'First read the version...
        Try
            ' Any parse failure leaves version at 0.0, which is below the 2.49 threshold.
            version = ParseDouble(_MicroCversion(columnNum).Substring(1, 4))
        Catch ex As Exception
            'if the version string is not of that D12(X)(X).Y.Z.ZZ format set the version to 0.0 ie. use the original hardware fp page
        End Try

        ' With And, both sides are always evaluated. Only versions from 2.5 upward (for example
        ' 2.50) are read live. An older version, or no controller, sets hw to the one-byte page
        ' {0}.
        If _CommController IsNot Nothing And version > 2.49 Then
            'read hardware fp page using updated page format for versions >= 2.5.00.0
            For i As Integer = 1 To 3
                WaitOne()
                _CommController.IconyxComm.ReadHardwareFPData(MACAddress, columnNum, hw)
                Release()
                If hw.All(Function(b) b = 255) Then
                    'If hw() is all 255's, then try again (up to 3 times)
                Else
                    'Not all 255's, so break out of the loop
                    Exit For
                End If
            Next
        Else
            'not amp specific so return an empty page
            hw = {0}
        End If

        ' When a controller exists but the version is old, the {0} page is not all 255, so it is
        ' returned as is and, for column 0, stored as the file copy. With no controller, {0} is
        ' skipped and the file copy or a 256-byte blank page is used instead.
        If _CommController Is Nothing Or hw.All(Function(b) b = 255) Then
            'Cannot read hardware page from hardware, so lets check if the amp was created from file...
            If Not _hwFPFromFile.All(Function(b) b = 255) Then
                'hw from file contains actual data, so just use that
                Return CType(_hwFPFromFile.Clone, Byte())
            End If

            'if we get to here then return an array of 255's
            hw = {255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, _
                  255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, _
                  255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, _
                  255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, _
                  255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, _
                  255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, _
                  255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, _
                  255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, _
                  255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, _
                  255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, _
                  255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, _
                  255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, _
                  255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, _
                  255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, _
                  255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, _
                  255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255}
        End If

        ' A {0} page from an old version is stored here too, so later failed reads will return it
        ' from file.
        If columnNum = 0 Then _hwFPFromFile = hw

        Return hw
    End Function

    Public Function HardwareData(ByVal columnNum As Byte, ByVal presetNum As Byte) As Byte() Implements IIconyx.HardwareData
        Dim hw() As Byte
        Dim version As Boolean = False

        Try
            Dim v As Double = ParseDouble(_MicroCversion(columnNum).Substring(1, 4))
            version = v >= 4.0
        Catch ex As Exception
            'if the version string is not of that D12(X)(X).Y.Z.ZZ format set the version flag to false ie. use the old type hardware pages
        End Try

        hw = Nothing
        ' A device with no address, or one that is not alive, is read only from the stored preset
        ' metadata, never from the controller.
        If MACAddress = "" Or Alive = False Then
            'read from disk (not signed on)
            For i As Integer = 0 To _presetsRawMetadata.Count - 1
                ' FIRMetaData(0) holds the main page for this preset. The Count check keeps an
                ' empty list from being indexed.
                If _presetsRawMetadata(i).MemoryLocation = presetNum And _presetsRawMetadata(i).FIRMetaData.Count > 0 Then
                    If Not _presetsRawMetadata(i).FIRMetaData(0).All(Function(b) b = 255) Then
                        'contains actual data
                        Return CType(_presetsRawMetadata(i).FIRMetaData(0).Clone, Byte())
                    End If
                End If
            Next
        ElseIf _CommController IsNot Nothing Then
            ' Column 1 presets 10-19 map to 20-29, so preset 15 is read as 25.
            If columnNum = 1 And presetNum >= 10 And presetNum < 20 Then
                'convert D1 preset 10-19 to presets 20-29
                presetNum = CByte(presetNum + 10)
            End If
            For i As Integer = 1 To 3
                WaitOne()
                ' Live preset data goes straight back to the caller and is never written into the
                ' stored metadata.
                _CommController.IconyxComm.ReadHardwareData(MACAddress, columnNum, presetNum, version, hw, True)
                Release()
                If hw.All(Function(b) b = 255) Then
                    'If hw() is all 255's, then try again (up to 3 times)
                Else
                    'Not all 255's, so break out of the loop
                    Return hw
                End If
            Next
        End If

        ' Reached when no stored preset has real data, when all three reads came back all 255, or
        ' when there is no controller. The result is 128 bytes of 255.
        hw = {255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, _
              255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, _
              255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, _
              255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, _
              255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, _
              255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, _
              255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, _
              255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255}

        Return hw
    End Function

    Public Function HardwareExtraData(ByVal columnNum As Byte, ByVal presetNum As Byte) As Byte() Implements IIconyx.HardwareExtraData
        Dim hw() As Byte
        Dim version As Boolean = False

        Try
            Dim v As Double = ParseDouble(_MicroCversion(columnNum).Substring(1, 4))
            version = v >= 4.0
        Catch ex As Exception
            'if the version string is not of that D12(X)(X).Y.Z.ZZ format set the version flag to false ie. use the old type hardware pages
        End Try

        hw = Nothing
        If MACAddress = "" Or Alive = False Then
            'read from disk (not signed on)
            For i As Integer = 0 To _presetsRawMetadata.Count - 1
                ' FIRMetaData(1) holds the extra page, so at least two entries are needed.
                If _presetsRawMetadata(i).MemoryLocation = presetNum And _presetsRawMetadata(i).FIRMetaData.Count > 1 Then
                    If Not _presetsRawMetadata(i).FIRMetaData(1).All(Function(b) b = 255) Then
                        'contains actual data
                        Return CType(_presetsRawMetadata(i).FIRMetaData(1).Clone, Byte())
                    End If
                End If
            Next
        ElseIf _CommController IsNot Nothing Then
            For i As Integer = 1 To 3
                ' This runs on every retry but changes the preset only once, because after the
                ' first pass it is 20 or more. For example, 13 becomes 23.
                If columnNum = 1 And presetNum >= 10 And presetNum < 20 Then
                    'convert D1 preset 10-19 to presets 20-29
                    presetNum = CByte(presetNum + 10)
                End If
                WaitOne()
                _CommController.IconyxComm.ReadHardwareExtraData(MACAddress, columnNum, presetNum, version, hw, True)
                Release()
                If hw.All(Function(b) b = 255) Then
                    'If hw() is all 255's, then try again (up to 3 times)
                Else
                    'Not all 255's, so break out of the loop
                    Return hw
                End If
            Next
        End If

        hw = {255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, _
              255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, _
              255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, _
              255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, _
              255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, _
              255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, _
              255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, _
              255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255}

        Return hw
    End Function

End Class
