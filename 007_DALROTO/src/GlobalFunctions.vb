Imports System.Drawing
Imports System.Reflection
Imports System.Windows.Forms
Imports DALROTO.NH
Imports IconyxCommunication.UnitCommunication
Module GlobalFunctions
    Public Delegate Function FxnStringInReturnsBool(ByVal str As String) As Boolean
    ' used to as return from delegate so we can handle propagating any dirty state to the document object
    Public Delegate Sub SetDirtyDelegate()
    ' called by all the open forms to indicate that the doc is now dirty.
    Public SetDirty As SetDirtyDelegate
    '  get the proper unit picture from the resources
    Public Function GetPic(ByVal SpeakerModel As String, ByVal AmpModel As String) As Image
        ' Model names must match exactly, case included. Built-in pictures win over custom ones.
        Select Case SpeakerModel
            Case "CF61" : Return My.Resources.cf61
            Case "CF81" : Return My.Resources.cf81
            Case "CF121" : Return My.Resources.cf121
            Case "CF121M" : Return My.Resources.cf121M
            Case "CF151" : Return My.Resources.cf151
            Case "CF18S" : Return My.Resources.cf18S
            Case "PN61" : Return My.Resources.PN61
            Case "PN81/9", "PN81/12" : Return My.Resources.PN81
            Case "PN82/9", "PN82/12" : Return My.Resources.PN82
            Case "PN102/LA" : Return My.Resources.PN102LA
            Case "PN121/6", "PN121/9" : Return My.Resources.PN121
            Case "PN121M/12" : Return My.Resources.pn121m
            Case "PN151/4", "PN151/6", "PN151/9" : Return My.Resources.PN151
            Case "PN112-SUB" : Return My.Resources.PN112SUB
            Case "PN212-SUB" : Return My.Resources.PN212_SUB
            Case "SG61" : Return My.Resources.sg61
            Case "SG81" : Return My.Resources.sg81
            Case "SG12S", "SG112S" : Return My.Resources.sg112
            Case "SG121" : Return My.Resources.sg121
            Case "SG151" : Return My.Resources.sg151
            Case "ST4", "ST4/44", "ST4/64", "ST4/94" : Return My.Resources.st4
            Case "ST4L" : Return My.Resources.st4L
            Case "ST5", "ST5/42", "ST5/92" : Return My.Resources.st5
            Case "ST5M2", "ST5M2/42", "ST5M2/92" : Return My.Resources.st5M2
            Case "ST5L" : Return My.Resources.st5L
            Case "ST6", "ST6/44", "ST6/64", "ST6/94" : Return My.Resources.st6
            Case "ST6M", "ST6M/44", "ST6M/64", "ST6M/94" : Return My.Resources.st6M
            Case "ST7", "ST7/44AS", "ST7/64", "ST7/94" : Return My.Resources.st7
            Case "ST7M", "ST7M/44", "ST7M/64", "ST7M/94" : Return My.Resources.st7M
            Case "ST8", "ST8/44", "ST8/64", "ST8/94" : Return My.Resources.st8
            Case "ST9", "ST9/44", "ST9/64", "ST9/94" : Return My.Resources.st9
            Case "STLA/9" : Return My.Resources.stla9
            Case "BP15-2" : Return My.Resources.bp15_2
            Case "DR18-1" : Return My.Resources.dr18_1
            Case "DR18-2" : Return My.Resources.dr18_2
            Case Else
                ' get the inventory pic, if we have one that matches, else place holder
                Dim Unit As RCData.InventoryUnit
                ' The first inventory unit with this model whose picture file exists is used.
                ' Units whose file is missing are skipped.
                For Each Unit In RCData.Inventory.InventoryUnits
                    If Unit.SpeakerModel = SpeakerModel Then
                        Dim ImageFile As String = Application.StartupPath & "\custompics\" & Unit.SpeakerPic
                        ' Image.FromFile keeps the file open while the returned image exists.
                        If System.IO.File.Exists(ImageFile) Then Return Image.FromFile(ImageFile)
                    End If
                Next
                ' no speaker hit, try the amp list
                Select Case AmpModel
                    Case "PN1R" : Return My.Resources.PN1R
                    Case "PM3R", "PM2R", "PM2LR", "PM1LR" : Return My.Resources.pm3
                    Case "PF1-200R" : Return My.Resources.pf1_200R
                    Case "PF1-500R" : Return My.Resources.pf1_500R
                    Case "PF2-500R" : Return My.Resources.pf2_500R
                    Case Else
                        Dim Amp As RCData.InventoryAmp
                        For Each Amp In RCData.Inventory.InventoryAmps
                            If Amp.AmpName = AmpModel Then
                                Dim ImageFile As String = Application.StartupPath & "\custompics\" & Amp.AmpPic
                                If System.IO.File.Exists(ImageFile) Then Return Image.FromFile(ImageFile)
                            End If
                        Next
                        ' place holder if everything else fails
                        Return Nothing
                End Select
        End Select
    End Function
    '  Farenheit to Centigrade
    Public Function FahrenheitToCentigrade(ByVal F As Double) As Double
        ' VB's / is floating division, so 212 gives 100 and 98.6 gives 37.
        Return (F - 32) * 5 / 9
    End Function
    '  Centigrade to Fahrenheit
    Public Function CentigradeToFahrenheit(ByVal C As Double) As Double
        ' Worked example: 100 gives 212, and -40 gives -40.
        Return (C * 9 / 5) + 32
    End Function
    ' parse a string to a double in an env independent way
    Public Function ParseDouble(ByVal toParse As String) As Double
        Dim Sep As String = Globalization.NumberFormatInfo.CurrentInfo.NumberDecimalSeparator
        ' A string written with "." still parses where the local separator differs. For example,
        ' with "," as the separator "12.5" becomes "12,5" and parses as 12.5.
        If (Sep <> ".") Then toParse = toParse.Replace(".", Sep)     ' Double.Parse only understands local numbers
        Try
            Return Double.Parse(toParse)
        Catch ex As Exception
            ' Unparseable or Nothing input returns 0, so a bad string cannot be told apart from a
            ' real zero. Use TryParseDouble when that matters.
            Return 0
        End Try
    End Function
    Public Function TryParseDouble(ByVal s As String, ByRef result As Double) As Boolean
        Dim Sep As String = Globalization.NumberFormatInfo.CurrentInfo.NumberDecimalSeparator
        If (Sep <> ".") Then s = s.Replace(".", Sep)     ' Double.Parse only understands local numbers
        Try
            ' Same separator swap as ParseDouble, but failure returns False instead of 0.
            Return Double.TryParse(s, result)
        Catch ex As Exception
            Return False
        End Try
    End Function
    '  global variable for the log file path
    Public logfile As String = ""
    '  open the log in notepad
    Public Sub ViewLog()
        ' An empty file is created first so Notepad opens it directly. logfile must be a valid
        ' path before this is called, since "" makes File.Create throw.
        If Not System.IO.File.Exists(logfile) Then Dim fs As System.IO.FileStream = System.IO.File.Create(logfile) : fs.Close()
        Try
            Process.Start("notepad.exe", logfile)
        Catch ex As System.ComponentModel.Win32Exception
            ' no Notepad (Linux): the desktop's viewer for text files (Mono's shell start would run the file itself)
            Process.Start("xdg-open", """" & logfile & """")
        End Try
    End Sub
    '  write a line to the log, return success or fail
    Public LogQueue As New Queue(Of String)
    Public Function Log(ByVal StringToLog As String) As Boolean
        Try
            ' Date and time use the current culture's short date and long time formats.
            Dim TimeStamp As String = DateTime.Now.ToShortDateString & " " & DateTime.Now.ToLongTimeString
            ' This only adds the line to LogQueue. Writing the file happens wherever LogQueue is
            ' read. True means the line was queued.
            LogQueue.Enqueue(TimeStamp & " -- " & StringToLog)
            Return True
        Catch ex As Exception
            Dim Msg As String = "Error queueing log message: " & StringToLog
            If Engineering Then Msg &= vbCrLf & vbCrLf & "Error:" & vbCrLf & ex.Message
            MsgBox(Msg)
            Return False
        End Try
    End Function
    '  notify by email, return success or fail
    Public Function Notify(ByVal ToString As String, ByVal InstallationName As String, ByVal NotifyMsg As String) As Boolean
        Try
            ' The sender address is built from InstallationName. Characters that are not valid in
            ' an address make MailAddress throw, and that ends in the Catch.
            Dim FromString As String = "DALROTO-" & InstallationName & "-do-not-reply@notifications.example"
            Dim FromAddress As New Net.Mail.MailAddress(FromString)
            Dim ToAddress As New Net.Mail.MailAddress(ToString)
            Dim MyMessage As New Net.Mail.MailMessage(FromAddress, ToAddress)
            MyMessage.Body = NotifyMsg
            '  setup the smtp client depending on our current settings
            Dim smtphost As String = MainPreferences.SMTPhost           ' global pref just bc it's shorter
            Dim port As Integer = MainPreferences.SMTPport
            Dim username As String = MainPreferences.AuthUser
            Dim pass As String = MainPreferences.AuthPass
            Dim smtp As New Net.Mail.SmtpClient(smtphost, port)
            ' optional authentication using name and password
            If MainPreferences.SMTPneedAuth Then
                smtp.Credentials = New Net.NetworkCredential(username, pass)
                smtp.UseDefaultCredentials = False
            End If
            smtp.Send(MyMessage)
        Catch ex As Exception
            MsgBox("Error sending Notification Message. Please check your network and/or your SMTP settings." & vbCrLf & "Error Message: " & ex.Message, MsgBoxStyle.Exclamation)
            Log("Email to " & ToString & " re:'" & NotifyMsg & "' failed.")
        End Try
    End Function
    '  perform logging and notifications given an action and message string
    Public Sub LogAndNotify(ByVal Action As String, ByVal msg As String)
        '   check the preferences to see if we should log the event then log
        Select Case Action
            Case "adc"
                If MainPreferences.WhatToLog.ADCOverload Then Log(msg)
            Case "alarm"
                If MainPreferences.WhatToLog.Alarm Then Log(msg)
            Case "ampfail"
                ' "ampfail" is logged regardless of WhatToLog but has no case in the notification
                ' loop below.
                Log(msg)       '  aways log
            Case "carrier"
                If MainPreferences.WhatToLog.Carrier Then Log(msg)
            Case "closed"
                If MainPreferences.WhatToLog.Closed Then Log(msg)
            Case "cool"
                If MainPreferences.WhatToLog.Cool Then Log(msg)
            Case "driverblown"
                If MainPreferences.WhatToLog.DriverBlown Then Log(msg)
            Case "hot"
                If MainPreferences.WhatToLog.Hot Then Log(msg)
            Case "lfprotect"
                If MainPreferences.WhatToLog.LFProtect Then Log(msg)
            Case "mfhfprotect"
                If MainPreferences.WhatToLog.MFHFProtect Then Log(msg)
            Case "offline"
                If MainPreferences.WhatToLog.Offline Then Log(msg)
            Case "online"
                If MainPreferences.WhatToLog.Online Then Log(msg)
            Case "opened"
                ' For "opened" the logged text is the version string, not msg. Notifications for
                ' "opened" still send msg.
                Log("DALROTO v" & My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor & "." & My.Application.Info.Version.Build & "." & My.Application.Info.Version.Revision & " opened.")      ' log everytime we are opened
        End Select
        ' now look for users to notify
        For Each nm As RCData.Prefs.NotifyMe In MainPreferences.Notifications
            '   check the preferences for what to notify about 
            Select Case Action
                Case "adc"
                    If nm.WhatToNotify.ADCOverload Then Notify(nm.Email, MainPreferences.InstallationName, msg)
                Case "alarm"
                    If nm.WhatToNotify.Alarm Then Notify(nm.Email, MainPreferences.InstallationName, msg)
                Case "carrier"
                    If nm.WhatToNotify.Carrier Then Notify(nm.Email, MainPreferences.InstallationName, msg)
                Case "closed"
                    If nm.WhatToNotify.Closed Then Notify(nm.Email, MainPreferences.InstallationName, msg)
                Case "cool"
                    If nm.WhatToNotify.Cool Then Notify(nm.Email, MainPreferences.InstallationName, msg)
                Case "driverblown"
                    If nm.WhatToNotify.DriverBlown Then Notify(nm.Email, MainPreferences.InstallationName, msg)
                Case "hot"
                    If nm.WhatToNotify.Hot Then Notify(nm.Email, MainPreferences.InstallationName, msg)
                Case "lfprotect"
                    If nm.WhatToNotify.LFProtect Then Notify(nm.Email, MainPreferences.InstallationName, msg)
                Case "mfhfprotect"
                    If nm.WhatToNotify.MFHFProtect Then Notify(nm.Email, MainPreferences.InstallationName, msg)
                Case "offline"
                    If nm.WhatToNotify.Offline Then Notify(nm.Email, MainPreferences.InstallationName, msg)
                Case "online"
                    If nm.WhatToNotify.Online Then Notify(nm.Email, MainPreferences.InstallationName, msg)
                Case "opened"
                    If nm.WhatToNotify.Opened Then Notify(nm.Email, MainPreferences.InstallationName, msg)
            End Select
        Next
    End Sub
    '  hash methods
    Private Function ANSIStringFromBytesNoNull(ByVal input As Byte()) As String
        Dim Value As String = ""
        For i As Integer = 0 To input.Length - 1
            If input(i) = 0 Then
                Value &= ChrW(1).ToString
            Else
                Value &= Chr(input(i)).ToString
            End If
        Next
        Return Value
    End Function
    '  hash code words
    Private hashFileCode As String = "file"         '  this may be more free form...
    Private hashStringCode As String = "string"     '  this must be exact and case sensitive
    '  Generation of HMAC (a hash address for our preferences), start with a "code word" manual key
    Private Function GenerateHMAC(ByVal input As Byte(), ByVal secret As String) As String
        Dim transform As New Security.Cryptography.HMACSHA256()
        Try
            ' The key comes only from the code word, with no salt and an all-zero 8-byte IV, so
            ' the same secret gives the same key and the same hash on every run. Changing
            ' hashFileCode or hashStringCode changes every stored hash. Where the CryptoAPI
            ' derivation is missing (Mono), the key is the SHA-256 of the code word instead.
            Dim baseSecret As New Security.Cryptography.PasswordDeriveBytes(secret, Nothing)
            Dim key As Byte() = baseSecret.CryptDeriveKey("TripleDES", "SHA1", 192, New Byte(7) {})
            transform.Key = key
        Catch ex As NotSupportedException
            transform.Key = New Security.Cryptography.SHA256Managed().ComputeHash(System.Text.Encoding.UTF8.GetBytes(secret))
        Catch ex As Exception
            Console.Error.WriteLine(ex.ToString())
        End Try
        Return ANSIStringFromBytesNoNull(transform.ComputeHash(input))
    End Function
    '  get the hash for a file
    Public Function GetHashForFile(ByVal filename As String) As String
        Dim hash As String = ""
        '   convert the contents of the file to an array of bytes
        Dim fs As New IO.FileStream(filename, IO.FileMode.Open)
        If Not Object.Equals(fs, Nothing) Then
            Dim reader As New IO.BinaryReader(fs)
            ' The whole file is read into memory. A file longer than Integer.MaxValue bytes throws
            ' on this conversion.
            Dim FileContents() As Byte = reader.ReadBytes(CType(fs.Length, Integer))
            reader.Close()
            fs.Close()
            '   get the HMAC for the file in string form
            hash = GenerateHMAC(FileContents, hashFileCode)
        End If
        ' return the hash for this file
        Return hash
    End Function
    '  returns a hash for a string
    Public Function GetHashForString(ByVal inString As String) As String
        ' return the hash for the given string
        Return GenerateHMAC(System.Text.ASCIIEncoding.Default.GetBytes(inString), hashStringCode)
    End Function
    '  returns true if two bitmaps appear identical
    Public Function BitMapEquals(ByRef BitMapA As Bitmap, ByRef BitMapB As Bitmap) As Boolean
        ' make sure the bitmaps are the same size
        If (BitMapA.Size <> BitMapB.Size) Then Return False
        ' convert bitmaps to byte arrays
        Dim converter As New ImageConverter()
        Dim bytelen As Integer = BitMapA.Width * BitMapA.Height * 4
        Dim Match As Boolean = True
        Dim inBufferA(0) As Byte
        ' Each bitmap is locked while it is encoded, so code that locks the same bitmap object
        ' waits until the conversion finishes.
        SyncLock BitMapA
            inBufferA = DirectCast(converter.ConvertTo(BitMapA, inBufferA.[GetType]()), Byte())
        End SyncLock
        Dim inBufferB(0) As Byte
        SyncLock BitMapB
            inBufferB = DirectCast(converter.ConvertTo(BitMapB, inBufferB.[GetType]()), Byte())
        End SyncLock
        ' create byte arrays to store the hashes.
        Dim HashA, Hashb As Byte()
        ' create instance of SHA256Managed object
        Dim HashTransform As New Security.Cryptography.SHA256Managed()
        ' compute the hash. The hash is stored in hash
        HashA = HashTransform.ComputeHash(inBufferA)
        Hashb = HashTransform.ComputeHash(inBufferB)
        Dim i, lenA As Integer
        i = 0
        ' compare the length of the two hashes - they should match, unless there was something wrong with the Bitmap.
        If (HashA.Length <> Hashb.Length) Then
            Match = False
        Else
            lenA = HashA.Length
        End If
        ' Compare both hashes
        While i < HashA.Length And i < Hashb.Length And Match = True
            If (HashA(i) <> Hashb(i)) Then Match = False
            i += 1
        End While
        ' The same object passed twice always counts as equal.
        If Object.Equals(BitMapA, BitMapB) Then Match = True
        Return Match
    End Function
#Region "3 Mark Access Details"
    Public SupervisorDetails As New AccessDetails
    Public OperatorDetails As New AccessDetails
    Public Sub InitializeAccessDetails()
        '   read the access levels from the registry if any listed
        ' A fresh registry has no value (or no key): every permission is then off.
        Dim registryOpList() As Byte = TryCast(My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\ObveVan\DALROTO", "OpDetail", Nothing), Byte())
        If registryOpList Is Nothing Then registryOpList = New Byte(2) {}
        OperatorDetails.InputGain = ((registryOpList(0) >> 0) Mod 2 <> 0)
        OperatorDetails.Mutes = ((registryOpList(0) >> 1) Mod 2 <> 0)
        OperatorDetails.Power = ((registryOpList(0) >> 2) Mod 2 <> 0)
        OperatorDetails.Compressor = ((registryOpList(0) >> 3) Mod 2 <> 0)
        OperatorDetails.Delay = ((registryOpList(0) >> 4) Mod 2 <> 0)
        OperatorDetails.Main = ((registryOpList(0) >> 5) Mod 2 <> 0)
        OperatorDetails.Priority = ((registryOpList(0) >> 6) Mod 2 <> 0)
        OperatorDetails.PrioritySettings = ((registryOpList(0) >> 7) Mod 2 <> 0)
        OperatorDetails.CNOut = ((registryOpList(1) >> 0) Mod 2 <> 0)
        OperatorDetails.CNRouting = ((registryOpList(1) >> 1) Mod 2 <> 0)
        OperatorDetails.EQ = ((registryOpList(1) >> 2) Mod 2 <> 0)
        OperatorDetails.Pass = ((registryOpList(1) >> 3) Mod 2 <> 0)
        OperatorDetails.Shelf = ((registryOpList(1) >> 4) Mod 2 <> 0)
        OperatorDetails.Monitor = ((registryOpList(1) >> 5) Mod 2 <> 0)
        OperatorDetails.AutoSave = ((registryOpList(1) >> 6) Mod 2 <> 0)
        ' A two-byte value leaves BeamSteering, LoadPreset, SavePreset and ICUI at whatever
        ' OperatorDetails already held.
        If registryOpList.Length > 2 Then
            OperatorDetails.BeamSteering = ((registryOpList(2) >> 0) Mod 2 <> 0)

            OperatorDetails.LoadPreset = ((registryOpList(2) >> 1) Mod 2 <> 0)
            OperatorDetails.SavePreset = ((registryOpList(2) >> 2) Mod 2 <> 0)
            OperatorDetails.ICUI = ((registryOpList(2) >> 3) Mod 2 <> 0)

        Else
            'If we cannot find this capcability in the registry list, then it has not been conferred to the Operator
        End If


        ' SupDetail uses the same bit layout as OpDetail.
        ' A fresh registry has no value (or no key): every permission is then off.
        Dim registrySupList() As Byte = TryCast(My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\ObveVan\DALROTO", "SupDetail", Nothing), Byte())
        If registrySupList Is Nothing Then registrySupList = New Byte(2) {}
        SupervisorDetails.InputGain = ((registrySupList(0) >> 0) Mod 2 <> 0)
        SupervisorDetails.Mutes = ((registrySupList(0) >> 1) Mod 2 <> 0)
        SupervisorDetails.Power = ((registrySupList(0) >> 2) Mod 2 <> 0)
        SupervisorDetails.Compressor = ((registrySupList(0) >> 3) Mod 2 <> 0)
        SupervisorDetails.Delay = ((registrySupList(0) >> 4) Mod 2 <> 0)
        SupervisorDetails.Main = ((registrySupList(0) >> 5) Mod 2 <> 0)
        SupervisorDetails.Priority = ((registrySupList(0) >> 6) Mod 2 <> 0)
        SupervisorDetails.PrioritySettings = ((registrySupList(0) >> 7) Mod 2 <> 0)
        SupervisorDetails.CNOut = ((registrySupList(1) >> 0) Mod 2 <> 0)
        SupervisorDetails.CNRouting = ((registrySupList(1) >> 1) Mod 2 <> 0)
        SupervisorDetails.EQ = ((registrySupList(1) >> 2) Mod 2 <> 0)
        SupervisorDetails.Pass = ((registrySupList(1) >> 3) Mod 2 <> 0)
        SupervisorDetails.Shelf = ((registrySupList(1) >> 4) Mod 2 <> 0)
        SupervisorDetails.Monitor = ((registrySupList(1) >> 5) Mod 2 <> 0)
        SupervisorDetails.AutoSave = ((registrySupList(1) >> 6) Mod 2 <> 0)
        ' With a two-byte SupDetail, the last four supervisor flags keep their current values.
        If registrySupList.Length > 2 Then
            SupervisorDetails.BeamSteering = ((registrySupList(2) >> 0) Mod 2 <> 0)

            SupervisorDetails.LoadPreset = ((registrySupList(2) >> 1) Mod 2 <> 0)
            SupervisorDetails.SavePreset = ((registrySupList(2) >> 2) Mod 2 <> 0)
            SupervisorDetails.ICUI = ((registrySupList(2) >> 3) Mod 2 <> 0)
        Else
            'If we cannot find this capcability in the registry list, then it has not been conferred to the Supervisor
        End If
    End Sub
    Public Sub SaveAccessDetails()
        ' Both arrays are always three bytes (indices 0-2), so every save writes the longer
        ' format. Bit 7 of byte 1 and bits 4-7 of byte 2 are always zero.
        Dim opList(2) As Byte
        Dim SupList(2) As Byte


        ' Each True becomes 1 and is shifted into its bit. InputGain, Mutes and Main alone give 1
        ' Or 2 Or 32 = 35.
        opList(0) = CByte((Convert.ToByte(OperatorDetails.InputGain) << 0) Or (Convert.ToByte(OperatorDetails.Mutes) << 1) Or (Convert.ToByte(OperatorDetails.Power) << 2) Or (Convert.ToByte(OperatorDetails.Compressor) << 3) Or (Convert.ToByte(OperatorDetails.Delay) << 4) Or (Convert.ToByte(OperatorDetails.Main) << 5) Or (Convert.ToByte(OperatorDetails.Priority) << 6) Or (Convert.ToByte(OperatorDetails.PrioritySettings) << 7))
        opList(1) = CByte((Convert.ToByte(OperatorDetails.CNOut) << 0) Or (Convert.ToByte(OperatorDetails.CNRouting) << 1) Or (Convert.ToByte(OperatorDetails.EQ) << 2) Or (Convert.ToByte(OperatorDetails.Pass) << 3) Or (Convert.ToByte(OperatorDetails.Shelf) << 4) Or (Convert.ToByte(OperatorDetails.Monitor) << 5) Or (Convert.ToByte(OperatorDetails.AutoSave) << 6))
        opList(2) = CByte((Convert.ToByte(OperatorDetails.BeamSteering) << 0) Or (Convert.ToByte(OperatorDetails.LoadPreset) << 1) Or (Convert.ToByte(OperatorDetails.SavePreset) << 2) Or (Convert.ToByte(OperatorDetails.ICUI) << 3))
        ' Writing under HKEY_LOCAL_MACHINE needs write access to that key, otherwise SetValue
        ' throws.
        My.Computer.Registry.SetValue("HKEY_LOCAL_MACHINE\SOFTWARE\ObveVan\DALROTO", "OpDetail", opList)

        SupList(0) = CByte((Convert.ToByte(SupervisorDetails.InputGain) << 0) Or (Convert.ToByte(SupervisorDetails.Mutes) << 1) Or (Convert.ToByte(SupervisorDetails.Power) << 2) Or (Convert.ToByte(SupervisorDetails.Compressor) << 3) Or (Convert.ToByte(SupervisorDetails.Delay) << 4) Or (Convert.ToByte(SupervisorDetails.Main) << 5) Or (Convert.ToByte(SupervisorDetails.Priority) << 6) Or (Convert.ToByte(SupervisorDetails.PrioritySettings) << 7))
        SupList(1) = CByte((Convert.ToByte(SupervisorDetails.CNOut) << 0) Or (Convert.ToByte(SupervisorDetails.CNRouting) << 1) Or (Convert.ToByte(SupervisorDetails.EQ) << 2) Or (Convert.ToByte(SupervisorDetails.Pass) << 3) Or (Convert.ToByte(SupervisorDetails.Shelf) << 4) Or (Convert.ToByte(SupervisorDetails.Monitor) << 5) Or (Convert.ToByte(SupervisorDetails.AutoSave) << 6))
        SupList(2) = CByte((Convert.ToByte(SupervisorDetails.BeamSteering) << 0) Or (Convert.ToByte(SupervisorDetails.LoadPreset) << 1) Or (Convert.ToByte(SupervisorDetails.SavePreset) << 2) Or (Convert.ToByte(SupervisorDetails.ICUI) << 3))

        My.Computer.Registry.SetValue("HKEY_LOCAL_MACHINE\SOFTWARE\ObveVan\DALROTO", "SupDetail", SupList)

    End Sub
#End Region

    Public Engineering As Boolean = False       '   global engineering mode for specilized program debugging functions
    Public OpenedBeamSteering As Boolean = False  ' check to add message once to log when opened for tracking by super/op
    Public MainPreferences As New RCData.Prefs
    Public GroupWarning As New GroupEnableWarning
    Public UsedBW3Features As Boolean = False

    Public noDevicesMsg As String = "No CalriLix devices were found on the network." & vbCrLf & vbCrLf & _
    "Please check the following:" & vbCrLf & vbCrLf & _
    "--Is CalriLix Discovery version 4 or above running? Please close it. " & vbCrLf & _
    "--Is another instance of DALROTO observed running in Task Manager? Please end it." & vbCrLf & _
    "--Is another software program that uses CalriLix running? Please close it." & vbCrLf & vbCrLf & _
    "--Do you have the correct network adapter selected in the DALROTO preferences?" & vbCrLf & _
    "--Does this adapter have the correct TCP/IP settings? (i.e. static IP, no gateway)" & vbCrLf & _
    "--Is this adapter connected to the network?" & vbCrLf & vbCrLf & _
    "For DALROTO networking troubleshooting assistance, please refer to the DALROTO Quick Start Guide, accessible from the Help Menu."

    Public noDevicesReadMsg As String = "CalriLix devices were found on the network, but communication was unable to be established." & vbCrLf & vbCrLf & _
    "--Does your chosen network adapter have the correct TCP/IP settings? (i.e. static IP, no gateway)" & vbCrLf & _
    "--Are more than one network adapters using the same subnet? (e.g. Wired and Wireless both set to 192.168.1.x)" & vbCrLf & _
    "--Is the range set for auto-assignment of IP addresses set to a subnet your network adapter's settings can communicate with?" & vbCrLf & vbCrLf & _
    "Opening Network Manager from the File menu will allow you to view your network and diagnose IP errors." & vbCrLf & vbCrLf & _
    "Would you like to change your Network Settings now?" & vbCrLf & vbCrLf & _
    "For DALROTO networking troubleshooting assistance, please refer to the DALROTO Quick Start Guide, accessible from the Help Menu."

    Public Timeout As Integer = 60

End Module
