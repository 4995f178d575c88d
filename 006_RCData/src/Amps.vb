' Turns a device's system description into an IAmp control object, choosing the concrete class
' from the model name and the DSP firmware version. The string overload splits a raw descr into
' tokens and hands the model and version to the two-string overload, which returns an object not
' tied to any device. The MAC overload resolves the device's IP through CommController, reads its
' descr through CAmp.FetchSysDescr, and builds an object bound to that MAC and controller. Both
' model-and-version overloads try exact model names first, then two-character prefixes, and fall
' back to CSource when nothing matches. The Ic/IC prefix reads the shared Inventory.InventoryUnits
' list, so what that list holds at call time can change which class is built.
Imports ExternalComms

''' <summary>
''' The class has only shared members and keeps no state of its own, so each call builds a new
''' object and calls do not affect one another.
''' </summary>
Public Class AmpFactory

    ''' <summary>
    ''' Builds a unit from a raw descr string. When Utils.IsDALROTO accepts it, the string must hold
    ''' at least five space-separated tokens, with the model at index 3 and the version at index 4,
    ''' or indexing throws.
    ''' </summary>
    Public Shared Function CreateUnit(ByVal SysDescr As String) As IAmp
        ' The descr is split on single spaces with RemoveEmptyEntries, so runs of spaces collapse
        ' and token indexes count words rather than separator positions.
        Dim arrSeparator() As Char = {CChar(" ")}
        ' The split runs before the DALROTO check, so it happens for every descr, and a null
        ' SysDescr throws here before Utils.IsDALROTO ever sees it.
        Dim arrSplit() As String = SysDescr.Split(arrSeparator, StringSplitOptions.RemoveEmptyEntries)

        If Utils.IsDALROTO(SysDescr) Then
            ' Tokens 3 and 4 are passed through unchanged; any letters at the front of the
            ' version, such as a leading "v", are stripped by the overload this calls.
            Return CreateUnit(arrSplit(3), arrSplit(4))
        Else
            ' A descr that is not DALROTO is passed on with an empty model and an empty version,
            ' which the overload below lets through on its empty-version path.
            Return CreateUnit("", "")
        End If

    End Function

    ''' <summary>
    ''' Maps a model name and a version string to an IAmp with no device attached. The version is
    ''' cleaned of leading letters and parsed into tmp, then tested against per-model bands. A
    ''' non-empty version that does not parse, and any model or band with no rule, ends at CSource.
    ''' Worked case: ("", "") matches no exact name, Left gives "", the Case Else test for 215-SUBR
    ''' fails, and CSource is returned.
    ''' </summary>
    Public Shared Function CreateUnit(ByVal UnitModel As String, ByVal Version As String) As IAmp

        ' tmp starts at 0 and is written only by Utils.TryParseDouble; every band test below reads
        ' it.
        Dim tmp As Double
        Dim ret As IAmp = Nothing


        'Fix up the version string by removing any alpha characters prepended to the start of the string
        If Version.Length > 1 Then
            ' Letters are dropped one at a time from the front until the first character is not a
            ' letter, so "v1.40" becomes "1.40". Because of the length test above, a one-character
            ' version is left exactly as it is.
            Do Until Char.IsLetter(Version.Chars(0)) = False
                Version = Version.Remove(0, 1)
                ' An all-letter version such as "abc" is emptied by the loop. This Exit Do stops
                ' Chars(0) from being read on an empty string, which would throw, and the emptied
                ' version then takes the empty-version path below.
                If Version.Length = 0 Then Exit Do
            Loop
        End If

        ' Or evaluates both sides, so TryParseDouble always runs and may write tmp even when the
        ' version is empty. A non-empty version that does not parse skips every rule and reaches
        ' CSource at the end.
        If Utils.TryParseDouble(Version, tmp) = True Or Version = "" Then

            ' Every model with a version below 1.04 gets the warning and CAllv104 before its name is
            ' looked at; an empty version goes on to the model rules.
            ' This overload does not return Nothing for old firmware, unlike the one that queries
            ' the device.
            If tmp < 1.04 And Version <> "" Then

                ' MsgBox is modal, so the factory blocks here until the user closes the message,
                ' and only then returns CAllv104.
                MsgBox("Your DALROTO Amplifier requires DSP firmware updating. Please do so by right-clicking and selecting ""Update DSP firmware""...")
                Return New CAllv104

            End If


            ' Within each model, the Select Case True cases are tried from the top, and the first
            ' one that is true wins, so the ranges act as half-open bands. With tmp = 1.5 for
            ' PN1R, the 1.4 to 1.6 band gives CPN1v140.
            Select Case UnitModel
                Case "PN1R"
                    Select Case True
                        ' A parsed version below 1.04 has already returned above, so with a
                        ' non-empty version this case only catches exactly 1.04.
                        Case tmp <= 1.04
                            Return New CAllv104
                        Case tmp > 1.04 AndAlso tmp < 1.4
                            Return New CPN1v105
                        Case tmp >= 1.4 AndAlso tmp < 1.6
                            Return New CPN1v140
                        Case tmp >= 1.6 AndAlso tmp < 2
                            Return New CPx1v200
                        Case tmp >= 2
                            Return New CPFPNv300
                    End Select
                Case "PF1-200R"
                    Select Case True
                        Case tmp <= 1.04
                            Return New CAllv104
                        ' The exact 1.14 test must stay above the 1.04 to 1.4 band, which also
                        ' contains 1.14. Placed below that band, a 1.14 unit would get CPF1200v105
                        ' instead.
                        Case tmp = 1.14
                            Return New CPF1200v114
                        Case tmp > 1.04 AndAlso tmp < 1.4
                            Return New CPF1200v105
                        Case tmp >= 1.4 AndAlso tmp < 1.6
                            Return New CPF1200v140
                        Case tmp >= 1.6 AndAlso tmp < 2
                            Return New CPx1v200
                        Case tmp >= 2
                            Return New CPFPNv300
                    End Select
                Case "PF1-500R"
                    Select Case True
                        Case tmp <= 1.04
                            Return New CAllv104
                        ' As for PF1-200R, this equality has to come before the wider band that
                        ' also covers 1.14.
                        Case tmp = 1.14
                            Return New CPF1500v114
                        Case tmp > 1.04 AndAlso tmp < 1.4
                            Return New CPF1500v105
                        Case tmp >= 1.4 AndAlso tmp < 1.6
                            Return New CPF1500v140
                        Case tmp >= 1.6 AndAlso tmp < 2
                            Return New CPx1v200
                        Case tmp >= 2
                            Return New CPFPNv300
                    End Select
                Case "PF2-500R"
                    Select Case True
                        Case tmp <= 1.04
                            Return New CAllv104
                        Case tmp > 1.04 AndAlso tmp < 1.4
                            Return New CPF2500v105
                        Case tmp >= 1.4 AndAlso tmp < 1.6
                            Return New CPF2500v140
                        Case tmp >= 1.6 AndAlso tmp < 2
                            ' PF2-500R has its own class for the band from 1.6 up to 2, where the
                            ' PF1 and PN models share CPx1v200.
                            Return New CPF2500v160
                        Case tmp >= 2
                            Return New CPFPNv300
                    End Select
                ' These four names share the CPMx classes, and their bands split at 2 and 3
                ' instead of at 1.6. For example, tmp = 2.5 gives CPMxv200.
                Case "PM3R", "PM2R", "PM2LR", "PM1LR"
                    Select Case True
                        Case tmp <= 1.04
                            Return New CAllv104
                        Case tmp > 1.04 AndAlso tmp < 1.4
                            Return New CPMxv105
                        Case tmp >= 1.4 AndAlso tmp < 2 'op
                            Return New CPMxv140
                        Case tmp >= 2 AndAlso tmp < 3
                            Return New CPMxv200
                        Case tmp >= 3
                            Return New CPMxv300
                    End Select
            End Select

            ' Exact model names are tried first, and only names they miss reach these prefix
            ' rules.
            Select Case Left(UnitModel, 2)
                ' Left returns the whole string when it has fewer than two characters, so an empty
                ' or one-character model reaches Case Else here instead of throwing.
                Case "PN"

                    'Check for a 1.04 DSP firmware - this version did not have an updated sysDescr string
                    Select Case Version
                        ' This test compares text, not the number, so it only matches the exact
                        ' string "1.04" left after the letters are stripped, for example from
                        ' "v1.04". It runs before the PN212-1LR check, whose bands all start above
                        ' 1.04.
                        Case "1.04"
                            Return New CAllv104
                    End Select

                    'PN212-1LR is a PM2LR
                    If UnitModel.Equals("PN212-1LR") Then
                        ' PN212-1LR is matched by its full name before the suffix test, so it
                        ' takes the CPMx classes even though its prefix is PN.
                        Select Case True
                            Case tmp > 1.04 AndAlso tmp < 1.4
                                ' Version 1.04 is out of sync with all other versions.
                                Return New CPMxv105
                            Case tmp >= 1.4 AndAlso tmp < 2 'op
                                Return New CPMxv140
                            Case tmp >= 2 AndAlso tmp < 3
                                Return New CPMxv200
                            Case tmp >= 3
                                Return New CPMxv300
                        End Select
                    End If

                    ' Names ending in -52R take the PF2-500R classes with no CPFPNv300 step, so a
                    ' tmp of 2 or above stays on CPF2500v160.
                    If UnitModel.EndsWith("-52R") Then
                        Select Case True
                            Case tmp <= 1.04
                                Return New CAllv104
                            Case tmp > 1.04 AndAlso tmp < 1.4
                                Return New CPF2500v105
                            Case tmp >= 1.4 AndAlso tmp < 1.6
                                Return New CPF2500v140
                            Case tmp >= 1.6
                                Return New CPF2500v160
                        End Select
                    End If

                    ' Any other PN name follows the PN1R bands here, starting above 1.04.
                    Select Case True
                        Case tmp > 1.04 AndAlso tmp < 1.4
                            Return New CPN1v105
                        Case tmp >= 1.4 AndAlso tmp < 1.6
                            Return New CPN1v140
                        Case tmp >= 1.6 AndAlso tmp < 2
                            Return New CPx1v200
                        Case tmp >= 2
                            Return New CPFPNv300
                    End Select
                ' ST names use the same bands and classes as the PM models.
                Case "ST"
                    Select Case True
                        Case tmp <= 1.04
                            Return New CAllv104
                        Case tmp > 1.04 AndAlso tmp < 1.4
                            Return New CPMxv105
                        Case tmp >= 1.4 AndAlso tmp < 2 'op
                            Return New CPMxv140
                        Case tmp >= 2 AndAlso tmp < 3
                            Return New CPMxv200
                        Case tmp >= 3
                            Return New CPMxv300
                    End Select
                Case "CF", "SG", "VA", "CS"
                    ' The class is chosen by the last three characters, so the model must have at
                    ' least three characters or Substring throws. A name ending in -52R yields
                    ' "52R", which does not clash with "-2R". An ending that matches none of the
                    ' three cases leaves this Select and gets CSource.
                    Select Case UnitModel.Substring(UnitModel.Length - 3)
                        ' A -2R ending follows the PF1-200R rules exactly, including the 1.14
                        ' special case that sits ahead of its wider band.
                        Case "-2R"
                            Select Case True
                                Case tmp <= 1.04
                                    Return New CAllv104
                                Case tmp = 1.14
                                    Return New CPF1200v114
                                Case tmp > 1.04 AndAlso tmp < 1.4
                                    Return New CPF1200v105
                                Case tmp >= 1.4 AndAlso tmp < 1.6
                                    Return New CPF1200v140
                                Case tmp >= 1.6 AndAlso tmp < 2
                                    Return New CPx1v200
                                Case tmp >= 2
                                    Return New CPFPNv300
                            End Select
                        ' A -5R ending follows the PF1-500R rules, again with 1.14 tested before
                        ' the 1.04 to 1.4 band.
                        Case "-5R"
                            Select Case True
                                Case tmp <= 1.04
                                    Return New CAllv104
                                Case tmp = 1.14
                                    Return New CPF1500v114
                                Case tmp > 1.04 AndAlso tmp < 1.4
                                    Return New CPF1500v105
                                Case tmp >= 1.4 AndAlso tmp < 1.6
                                    Return New CPF1500v140
                                Case tmp >= 1.6 AndAlso tmp < 2
                                    Return New CPx1v200
                                Case tmp >= 2
                                    Return New CPFPNv300
                            End Select
                        ' A 52R ending follows PF2-500R, including CPFPNv300 from 2 up, unlike the
                        ' PN -52R branch above, which stops at CPF2500v160.
                        Case "52R"
                            Select Case True
                                Case tmp <= 1.04
                                    Return New CAllv104
                                Case tmp > 1.04 AndAlso tmp < 1.4
                                    Return New CPF2500v105
                                Case tmp >= 1.4 AndAlso tmp < 1.6
                                    Return New CPF2500v140
                                Case tmp >= 1.6 AndAlso tmp < 2
                                    Return New CPF2500v160
                                Case tmp >= 2
                                    Return New CPFPNv300
                            End Select
                    End Select

                ' DR and BP use the PM bands; tmp = 3.1, for example, gives CPMxv300.
                Case "DR", "BP"
                    Select Case True
                        Case tmp <= 1.04
                            Return New CAllv104
                        Case tmp > 1.04 AndAlso tmp < 1.4
                            Return New CPMxv105
                        Case tmp >= 1.4 AndAlso tmp < 2 'op
                            Return New CPMxv140
                        Case tmp >= 2 AndAlso tmp < 3
                            Return New CPMxv200
                        Case tmp >= 3
                            Return New CPMxv300
                    End Select

                ' VL names use the same PM bands as DR and BP.
                Case "VL"
                    Select Case True
                        Case tmp <= 1.04
                            Return New CAllv104
                        Case tmp > 1.04 AndAlso tmp < 1.4
                            Return New CPMxv105
                        Case tmp >= 1.4 AndAlso tmp < 2 'op
                            Return New CPMxv140
                        Case tmp >= 2 AndAlso tmp < 3
                            Return New CPMxv200
                        Case tmp >= 3
                            Return New CPMxv300
                    End Select

                Case "Ic", "IC"
                    'Iconyx can have a strange model name starting with IC, we need to determine from ID whether it is a PNx or IC


                    Dim Test As Boolean = False
                    ' The loop walks every inventory unit and every name it lists, without
                    ' stopping early. Test becomes True if any unit lists this model name and has
                    ' an AmpModel that does not start with the case-sensitive text "IC", even when
                    ' another unit with the same name does. An empty inventory leaves Test False.
                    For Each iu In Inventory.InventoryUnits 'Enumerate InventoryUnits (one at a time)
                        For Each str As String In iu.UnitName
                            If (str = UnitModel) Then
                                If iu.AmpModel.StartsWith("IC") = False Then
                                    Test = True
                                End If
                            End If
                        Next
                    Next

                    ' These five bands together cover every ordinary number, so once Test is True
                    ' a parsed version returns a CPMx class or CAllv104 here and never reaches the
                    ' Iconyx ladder below.
                    If Test = True Then
                        Select Case True
                            Case tmp <= 1.04
                                Return New CAllv104
                            Case tmp > 1.04 AndAlso tmp < 1.4
                                Return New CPMxv105
                            Case tmp >= 1.4 AndAlso tmp < 2 'op
                                Return New CPMxv140
                            Case tmp >= 2 AndAlso tmp < 3
                                Return New CPMxv200
                            Case tmp >= 3
                                Return New CPMxv300
                        End Select
                    End If

                    ' The Iconyx classes are chosen by band, tested in order. For example, 2.45
                    ' gives CIconyxv240, 5.0 gives CIconyxv400, and 8.31 or above gives
                    ' CIconyxv401.
                    If tmp >= 2.13 AndAlso tmp < 2.4 Then

                        Return New CIconyxv220

                    ElseIf tmp >= 2.4 AndAlso tmp < 2.5 Then

                        Return New CIconyxv240

                    ElseIf tmp >= 2.5 AndAlso tmp < 2.6 Then

                        Return New CIconyxv250

                    ElseIf tmp >= 2.6 AndAlso tmp < 2.7 Then

                        Return New CIconyxv260

                    ElseIf tmp >= 2.7 AndAlso tmp < 3.0 Then

                        Return New CIconyxv270

                    ElseIf tmp >= 3.0 AndAlso tmp < 8.31 Then

                        Return New CIconyxv400

                    ElseIf tmp >= 8.31 Then

                        Return New CIconyxv401

                    Else

                        ' Any tmp below 2.13, such as 2.0 or 1.04, gets the base CIconyx class.
                        Return New CIconyx

                    End If

                Case Else

                    ' Among names whose prefix is not listed above, only the exact name 215-SUBR
                    ' is handled, and it takes the PM bands.
                    If UnitModel = "215-SUBR" Then
                        Select Case True
                            Case tmp <= 1.04
                                Return New CAllv104
                            Case tmp > 1.04 AndAlso tmp < 1.4
                                Return New CPMxv105
                            Case tmp >= 1.4 AndAlso tmp < 2 'op
                                Return New CPMxv140
                            Case tmp >= 2 AndAlso tmp < 3
                                Return New CPMxv200
                            Case tmp >= 3
                                Return New CPMxv300
                        End Select
                    End If

            End Select


        End If

        ' This line is reached when a non-empty version does not parse, or when no model rule or
        ' band returns. For example, ("XY9", "2.0") matches no exact name, XY is not a known
        ' prefix, and it is not 215-SUBR, so it ends here.
        Return New CSource

    End Function

    ''' <summary>
    ''' Finds the device by MAC, reads its descr and builds a connected control object. Returns
    ''' Nothing when the version cannot be parsed or is below 1.04. Returns CSource when the unit
    ''' does not answer as DALROTO or matches no rule.
    ''' </summary>
    Public Shared Function CreateUnit(ByVal AmpMAC As String, ByRef CommController As CommController) As IAmp

        Dim AmpIP As String = CommController.GetDeviceIP(AmpMAC)

        'Wait up to 3 seconds for the IP address to be assigned
        For i As Integer = 1 To 3
            ' The loop waits at most three times, one second each, and re-reads the IP after every
            ' wait. The value from the last read is kept even if it is still unassigned, and it is
            ' then passed as is to FetchSysDescr.
            If (AmpIP = "0.0.0.0") = False And (AmpIP = "") = False Then Exit For
            ' Wait blocks the calling thread, so this factory can hold its caller for about three
            ' seconds before it even reads the descr.
            Wait(1000)
            AmpIP = CommController.GetDeviceIP(AmpMAC)
        Next

        ' The descr comes back as an array of tokens. A Nothing result skips all the model rules
        ' and yields CSource in the outer Else.
        Dim DescrRead() As String = CAmp.FetchSysDescr(CommController, AmpIP)
        If Object.Equals(DescrRead, Nothing) = False Then
            ' And evaluates both sides, so DescrRead needs at least two elements even when the
            ' first is not "RH". A DALROTO reply must also hold indexes 3 and 4.
            If DescrRead(0).Equals("RH") = True And DescrRead(1).Equals("DALROTO") = True Then

                ' Model and version sit at indexes 3 and 4, the same positions the string overload
                ' reads.
                Dim UnitModel As String = DescrRead(3)
                ' Remove(0, 1) throws on an empty token, so element 4 must have at least one
                ' character; "v2.45" gives "2.45". Unlike the two-string overload, exactly one
                ' leading character is dropped, whether or not it is a letter.
                Dim Version As String = (DescrRead(4)).Remove(0, 1) 'The first character is always a "v", remove it.
                Dim tmp As Double

                'Check whether we could successfully convert our string to a number
                Dim RetVal As Boolean = Utils.TryParseDouble(Version, tmp)
                If RetVal = False Then
                    ' The message puts the MAC, the IP and the whole reply joined by spaces on
                    ' separate lines (Chr(13) Chr(10) is CR LF), to show what the device sent. The
                    ' caller then gets Nothing, not CSource.
                    MsgBox("Could not read DALROTO DSP firmware version number." + Chr(13) + Chr(10) + "MAC: " + AmpMAC + Chr(13) + Chr(10) + "IP: " + AmpIP + Chr(13) + Chr(10) + "Read: " + String.Join(" ", DescrRead))
                    Return Nothing
                End If

                'Test the firmware version against one that we know works.
                If tmp < 1.04 Then
                    ' The Version text shown here is the token with its first character removed,
                    ' so a reply token "v1.02" is reported as 1.02.
                    MsgBox("Your DALROTO Amplifier requires DSP firmware updating. Version " + Version + " is not supported.")
                    Return Nothing
                End If

                ' Unparsable and below-1.04 versions have both returned by this point, so every
                ' tmp here is at least 1.04, and each tmp <= 1.04 case below only matches exactly
                ' 1.04.
                Select Case UnitModel
                    Case "PN1R"
                        Select Case True
                            Case tmp <= 1.04
                                Return New CAllv104(AmpMAC, CommController)
                            Case tmp > 1.04 AndAlso tmp < 1.4
                                Return New CPN1v105(AmpMAC, CommController)
                            Case tmp >= 1.4 AndAlso tmp < 1.6
                                Return New CPN1v140(AmpMAC, CommController)
                            Case tmp >= 1.6 AndAlso tmp < 2 'Used for op.
                                Return New CPx1v200(AmpMAC, CommController)
                            Case tmp >= 2
                                ' From 2 up, both overloads map to CPFPNv300.
                                Return New CPFPNv300(AmpMAC, CommController)
                        End Select
                    Case "PF1-200R"
                        Select Case True
                            Case tmp <= 1.04
                                Return New CAllv104(AmpMAC, CommController)
                            ' 1.14 is tested before the wider band that contains it, the same
                            ' ordering the two-string overload relies on.
                            Case tmp = 1.14
                                Return New CPF1200v114(AmpMAC, CommController)
                            Case tmp > 1.04 AndAlso tmp < 1.4
                                Return New CPF1200v105(AmpMAC, CommController)
                            Case tmp >= 1.4 AndAlso tmp < 1.6
                                Return New CPF1200v140(AmpMAC, CommController)
                            Case tmp >= 1.6 AndAlso tmp < 2 'Used for op.
                                Return New CPx1v200(AmpMAC, CommController)
                            Case tmp >= 2
                                Return New CPFPNv300(AmpMAC, CommController)
                        End Select
                    Case "PF1-500R"
                        Select Case True
                            Case tmp <= 1.04
                                Return New CAllv104(AmpMAC, CommController)
                            Case tmp = 1.14
                                Return New CPF1500v114(AmpMAC, CommController)
                            Case tmp > 1.04 AndAlso tmp < 1.4
                                Return New CPF1500v105(AmpMAC, CommController)
                            Case tmp >= 1.4 AndAlso tmp < 1.6
                                Return New CPF1500v140(AmpMAC, CommController)
                            Case tmp >= 1.6 AndAlso tmp < 2 'Used for op.
                                Return New CPx1v200(AmpMAC, CommController)
                            Case tmp >= 2
                                Return New CPFPNv300(AmpMAC, CommController)
                        End Select
                    Case "PF2-500R"
                        Select Case True
                            Case tmp <= 1.04
                                Return New CAllv104(AmpMAC, CommController)
                            Case tmp > 1.04 AndAlso tmp < 1.4
                                Return New CPF2500v105(AmpMAC, CommController)
                            Case tmp >= 1.4 AndAlso tmp < 1.6
                                Return New CPF2500v140(AmpMAC, CommController)
                            Case tmp >= 1.6 AndAlso tmp < 2 'Used for op.
                                ' For this model only, the 1.6 to 2 band uses CPF2500v160 rather
                                ' than the shared CPx1v200.
                                Return New CPF2500v160(AmpMAC, CommController)
                            Case tmp >= 2
                                Return New CPFPNv300(AmpMAC, CommController)
                        End Select
                    Case "PM3R", "PM2R", "PM2LR", "PM1LR"
                        Select Case True
                            Case tmp <= 1.04
                                Return New CAllv104(AmpMAC, CommController)
                            Case tmp > 1.04 AndAlso tmp < 1.4
                                Return New CPMxv105(AmpMAC, CommController)
                            Case tmp >= 1.4 AndAlso tmp < 2 'Used for op.
                                Return New CPMxv140(AmpMAC, CommController)
                            ' 3 and up gets CPMxv300, in both overloads.
                            Case tmp >= 2 AndAlso tmp < 3
                                Return New CPMxv200(AmpMAC, CommController)
                            Case tmp >= 3
                                Return New CPMxv300(AmpMAC, CommController)
                        End Select
                End Select

                ' Substring(0, 2) throws if the model has fewer than two characters, whereas the
                ' two-string overload uses Left there and falls through to Case Else.
                Select Case UnitModel.Substring(0, 2)

                    Case "PN"
                        ' A PN reply whose version text is exactly "1.04" returns here. Any other
                        ' text goes on to the full-name and suffix tests.
                        Select Case Version
                            Case "1.04"
                                Return New CAllv104(AmpMAC, CommController)
                        End Select

                        'PN212-1LR is a PM2LR
                        If UnitModel.Equals("PN212-1LR") Then
                            ' PN212-1LR takes the CPMx classes; its bands start above 1.04, so the
                            ' "1.04" text check above has to come first.
                            Select Case True
                                Case tmp > 1.04 AndAlso tmp < 1.4
                                    Return New CPMxv105(AmpMAC, CommController)
                                Case tmp >= 1.4 AndAlso tmp < 2 'Used for op.
                                    Return New CPMxv140(AmpMAC, CommController)
                                Case tmp >= 2 AndAlso tmp < 3
                                    Return New CPMxv200(AmpMAC, CommController)
                                Case tmp >= 3
                                    Return New CPMxv300(AmpMAC, CommController)
                            End Select
                        End If

                        ' Names ending in -52R stay on CPF2500v160 from 1.6 up, with no CPFPNv300
                        ' step.
                        If UnitModel.EndsWith("-52R") Then
                            Select Case True
                                Case tmp <= 1.04
                                    Return New CAllv104(AmpMAC, CommController)
                                Case tmp > 1.04 AndAlso tmp < 1.4
                                    Return New CPF2500v105(AmpMAC, CommController)
                                Case tmp >= 1.4 AndAlso tmp < 1.6
                                    Return New CPF2500v140(AmpMAC, CommController)
                                Case tmp >= 1.6
                                    Return New CPF2500v160(AmpMAC, CommController)
                            End Select
                        End If

                        ' The remaining PN names follow the PN1R bands above 1.04; tmp = 2.2, for
                        ' example, gives CPFPNv300.
                        Select Case True
                            Case tmp > 1.04 AndAlso tmp < 1.4
                                Return New CPN1v105(AmpMAC, CommController)
                            Case tmp >= 1.4 AndAlso tmp < 1.6
                                Return New CPN1v140(AmpMAC, CommController)
                            Case tmp >= 1.6 AndAlso tmp < 2 'op
                                Return New CPx1v200(AmpMAC, CommController)
                            Case tmp >= 2
                                Return New CPFPNv300(AmpMAC, CommController)
                        End Select

                    Case "ST"
                        Select Case True
                            Case tmp <= 1.04
                                Return New CAllv104(AmpMAC, CommController)
                            Case tmp > 1.04 AndAlso tmp < 1.4
                                Return New CPMxv105(AmpMAC, CommController)
                            Case tmp >= 1.4 AndAlso tmp < 2 'Used for op.
                                Return New CPMxv140(AmpMAC, CommController)
                            Case tmp >= 2 AndAlso tmp < 3
                                Return New CPMxv200(AmpMAC, CommController)
                            Case tmp >= 3
                                Return New CPMxv300(AmpMAC, CommController)
                        End Select
                    Case "CF", "SG", "VA", "CS"
                        'SG, CF, VA and CS are PFs
                        Select Case UnitModel.Substring(UnitModel.Length - 3)
                            ' A -2R ending follows the PF1-200R rules. A name that ends in none of
                            ' the three listed endings leaves this Select and gets CSource at the
                            ' end.
                            Case "-2R"
                                Select Case True
                                    Case tmp <= 1.04
                                        Return New CAllv104(AmpMAC, CommController)
                                    Case tmp = 1.14
                                        Return New CPF1200v114(AmpMAC, CommController)
                                    Case tmp > 1.04 AndAlso tmp < 1.4
                                        Return New CPF1200v105(AmpMAC, CommController)
                                    Case tmp >= 1.4 AndAlso tmp < 1.6
                                        Return New CPF1200v140(AmpMAC, CommController)
                                    Case tmp >= 1.6 AndAlso tmp < 2 'Used for op.
                                        Return New CPx1v200(AmpMAC, CommController)
                                    Case tmp >= 2
                                        Return New CPFPNv300(AmpMAC, CommController)
                                End Select
                            Case "-5R"
                                Select Case True
                                    Case tmp <= 1.04
                                        Return New CAllv104(AmpMAC, CommController)
                                    Case tmp = 1.14
                                        Return New CPF1500v114(AmpMAC, CommController)
                                    Case tmp > 1.04 AndAlso tmp < 1.4
                                        Return New CPF1500v105(AmpMAC, CommController)
                                    Case tmp >= 1.4 AndAlso tmp < 1.6
                                        Return New CPF1500v140(AmpMAC, CommController)
                                    Case tmp >= 1.6 AndAlso tmp < 2 'Used for op.
                                        Return New CPx1v200(AmpMAC, CommController)
                                    Case tmp >= 2
                                        Return New CPFPNv300(AmpMAC, CommController)
                                End Select
                            ' This catches names ending in -52R under these prefixes and follows
                            ' PF2-500R, including CPFPNv300 from 2 up.
                            Case "52R"
                                Select Case True
                                    Case tmp <= 1.04
                                        Return New CAllv104(AmpMAC, CommController)
                                    Case tmp > 1.04 AndAlso tmp < 1.4
                                        Return New CPF2500v105(AmpMAC, CommController)
                                    Case tmp >= 1.4 AndAlso tmp < 1.6
                                        Return New CPF2500v140(AmpMAC, CommController)
                                    Case tmp >= 1.6 AndAlso tmp < 2 'Used for op.
                                        Return New CPF2500v160(AmpMAC, CommController)
                                    Case tmp >= 2
                                        Return New CPFPNv300(AmpMAC, CommController)
                                End Select
                        End Select
                    Case "DR", "BP"
                        'BP10, DR10, DR120, DR240
                        Select Case True
                            Case tmp <= 1.04
                                Return New CAllv104(AmpMAC, CommController)
                            Case tmp > 1.04 AndAlso tmp < 1.4
                                Return New CPMxv105(AmpMAC, CommController)
                            Case tmp >= 1.4 AndAlso tmp < 2 'Used for op.
                                Return New CPMxv140(AmpMAC, CommController)
                            Case tmp >= 2 AndAlso tmp < 3
                                Return New CPMxv200(AmpMAC, CommController)
                            Case tmp >= 3
                                Return New CPMxv300(AmpMAC, CommController)
                        End Select
                    Case "VL"
                        'VLA-10, VLA-1000, VLA-50L, VLA-25
                        Select Case True
                            Case tmp <= 1.04
                                Return New CAllv104(AmpMAC, CommController)
                            Case tmp > 1.04 AndAlso tmp < 1.4
                                Return New CPMxv105(AmpMAC, CommController)
                            Case tmp >= 1.4 AndAlso tmp < 2 'Used for op.
                                Return New CPMxv140(AmpMAC, CommController)
                            Case tmp >= 2 AndAlso tmp < 3
                                Return New CPMxv200(AmpMAC, CommController)
                            Case tmp >= 3
                                Return New CPMxv300(AmpMAC, CommController)
                        End Select
                    Case "Ic", "IC"
                        'Iconyx can have a strange model name starting with IC, we need to determine from ID whether it is a PNx or IC

                        Dim Test As Boolean = False
                        ' This is the same inventory scan as in the two-string overload: a match
                        ' on any unit whose AmpModel does not start with IC sends the model to the
                        ' CPMx bands.
                        For Each iu In Inventory.InventoryUnits 'Enumerate InventoryUnits (one at a time)
                            For Each str As String In iu.UnitName
                                If str = UnitModel Then
                                    If iu.AmpModel.StartsWith("IC") = False Then
                                        Test = True
                                    End If
                                End If
                            Next
                        Next

                        If Test = True Then
                            'PN200-2
                            Select Case True
                                Case tmp <= 1.04
                                    Return New CAllv104(AmpMAC, CommController)
                                Case tmp > 1.04 AndAlso tmp < 1.4
                                    Return New CPMxv105(AmpMAC, CommController)
                                Case tmp >= 1.4 AndAlso tmp < 2 'Used for op.
                                    Return New CPMxv140(AmpMAC, CommController)
                                Case tmp >= 2 AndAlso tmp < 3
                                    Return New CPMxv200(AmpMAC, CommController)
                                Case tmp >= 3
                                    Return New CPMxv300(AmpMAC, CommController)
                            End Select
                        End If

                        'Iconyx
                        If tmp >= 2.13 AndAlso tmp < 2.4 Then

                            ' The Iconyx bands start at 2.13. With tmp = 2.6, the fourth test is
                            ' the first to match and CIconyxv260 is built.
                            Return New CIconyxv220(AmpMAC, CommController)

                        ElseIf tmp >= 2.4 AndAlso tmp < 2.5 Then

                            Return New CIconyxv240(AmpMAC, CommController)

                        ElseIf tmp >= 2.5 AndAlso tmp < 2.6 Then

                            Return New CIconyxv250(AmpMAC, CommController)

                        ElseIf tmp >= 2.6 AndAlso tmp < 2.7 Then

                            Return New CIconyxv260(AmpMAC, CommController)

                        ElseIf tmp >= 2.7 AndAlso tmp < 3.0 Then

                            Return New CIconyxv270(AmpMAC, CommController)

                        ElseIf tmp >= 3.0 AndAlso tmp < 8.31 Then

                            Return New CIconyxv400(AmpMAC, CommController)

                        ElseIf tmp >= 8.31 Then

                            Return New CIconyxv401(AmpMAC, CommController)

                        Else

                            ' Versions from 1.04 up to 2.13 get the base CIconyx class bound to
                            ' this MAC and controller.
                            Return New CIconyx(AmpMAC, CommController)

                        End If

                    Case Else

                        ' 215-SUBR is the only name with an unlisted prefix that is handled here,
                        ' and it takes the PM bands. Any other such name reaches the CSource
                        ' return after the If block.
                        If UnitModel = "215-SUBR" Then
                            Select Case True
                                Case tmp <= 1.04
                                    Return New CAllv104(AmpMAC, CommController)
                                Case tmp > 1.04 AndAlso tmp < 1.4
                                    Return New CPMxv105(AmpMAC, CommController)
                                Case tmp >= 1.4 AndAlso tmp < 2 'op
                                    Return New CPMxv140(AmpMAC, CommController)
                                Case tmp >= 2 AndAlso tmp < 3
                                    Return New CPMxv200(AmpMAC, CommController)
                                Case tmp >= 3
                                    Return New CPMxv300(AmpMAC, CommController)
                            End Select
                        End If

                End Select
            ElseIf DescrRead(0).Equals("") = False Then 'This is Not an RH-AON unit. sysDescr return is not null
                ' Any reply whose first token is non-empty but is not "RH" followed by "DALROTO"
                ' lands here.
                Return New CSource(AmpMAC, CommController)
            Else
                'The unit has no firmware. Just treat it as a "CSource" until the erased firmware has been replaced.
                Return New CSource(AmpMAC, CommController)
            End If

        Else
            'The unit has no firmware. Just treat it as a "CSource" until the erased firmware has been replaced.
            Return New CSource(AmpMAC, CommController)
        End If
        ' Reached when a DALROTO reply names a model, or a version for that model, that no rule
        ' above matches.
        Return New CSource(AmpMAC, CommController)

    End Function

    Private Shared Sub Wait(ByVal theTimeOut As Integer) 'Basically a way of doing a Thread.Sleep
        ' Zero or negative values return at once. That guard also keeps WaitOne away from negative
        ' timeouts, where -1 waits forever and other negatives throw.
        If theTimeOut > 0 Then
            ' The event is created unsignalled and nothing ever sets it, so WaitOne returns only
            ' once theTimeOut milliseconds have passed. Using releases the event's handle
            ' afterwards.
            Using are As New Threading.AutoResetEvent(False)
                are.WaitOne(theTimeOut, False)
            End Using
        End If
    End Sub

End Class
