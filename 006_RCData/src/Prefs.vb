' Holds the program's preferences as public fields with built-in defaults, loads them from the XML
' file preferences.rhp in the startup folder and saves them back there. ReadPrefs overwrites the
' fields from the file. WritePrefs writes every saved field to a temporary file and then copies it
' over the real one. BeamWare2Settings packs the display-related fields into a sorted list. The
' nested Faults class has one flag per event type and serves both the log filter and each e-mail
' recipient's filter, and a value survives a save and reload only when its element name is the
' same in ReadPrefs and WritePrefs.
Imports System.IO
Imports System.Xml
Imports System.IO.Ports
Public Class Prefs


    ''' <summary>
    ''' The first four members take the implicit values 0 to 3, so ThousandEntries and MB_01 share
    ''' 0, TenThousandEntries and MB_10 share 1, and so on, with only UNLIMITED alone at 4; a stored
    ''' number can therefore be named either way.
    ''' </summary>
    Public Enum LogSize
        ThousandEntries
        TenThousandEntries
        OneHundredThousandEntries
        OneMillionEntries
        MB_01 = 0
        MB_10 = 1
        MB_100 = 2
        GB_01 = 3
        UNLIMITED = 4
    End Enum
    ''' <summary>
    ''' FEET is an alias with the same value as Imperial (1), so comparisons cannot tell the two
    ''' apart.
    ''' </summary>
    Enum MeausurementSystem
        Metric
        Imperial
        FEET = Imperial
    End Enum
    Public Adapter As Int32
    Public AllowTesting As Boolean = False
    Public Measurement As MeausurementSystem = MeausurementSystem.Imperial
    Public AuthPass As String
    Public AuthUser As String
    Public DefaultFaultOn As Boolean
    ''' <summary>
    ''' Saved and read back as its underlying number, not its name.
    ''' </summary>
    Public ErrorLogSize As LogSize
    Public GroupWarnDisabled As Boolean = False
    Public HandleIP As Boolean = True
    Public InstallationName As String
    Public IPend As String = "192.168.1.100"
    Public IPstart As String = "192.168.1.2"
    Public MaxAge As Int32 = 15
    Public PollPeriod As Int32 = 5000
    Public PowerOnDelay As Integer
    Public SMTPhost As String
    Public SMTPneedAuth As Boolean
    Public SMTPport As Int32
    Public SNMPretries As Int32 = 3
    Public SNMPtimeout As Int32 = 3000 '3 Seconds
    Public StartFullScreen As Boolean = False
    Public StartSignin As Boolean = False
    Public SysTrayEnabled As Boolean = False
    Public MinimizeToSysTray As Boolean = False
    Public Threads As Int32 = 10
    Public SerialPeriod As Int32 = 100
    Public SerialPortOn As Boolean = False
    Public SerialPortName As String = "COM1"
    Public SerialPortBaud As Int32 = 115200
    ''' <summary>
    ''' Parity and stop bits are kept in the file as the enums' underlying numbers, not their names.
    ''' </summary>
    Public SerialPortParity As Parity = Parity.None
    Public SerialPortDataBits As Integer = 8
    Public SerialPortStopBits As StopBits = StopBits.One
    Public SocketOn As Boolean = False
    Public SocketPort As Int32 = 19201
    ''' <summary>
    ''' Event types that are written to the log; every flag starts False until ReadPrefs sets it.
    ''' </summary>
    Public WhatToLog As New Faults
    Public BeamSteerWarnDisable As Boolean = False


    ''' <summary>
    ''' The fields from here down are read only when their element exists, so an older file without
    ''' them leaves these defaults in place.
    ''' </summary>
    Public DrawAxis As Boolean = True
    Public DrawFocalPoint As Boolean = True
    Public DrawGrid As Boolean = True
    Public DrawLevelLines As Boolean = True
    Public DrawOpeningAngle As Boolean = True
    Public DrawSteeringAngle As Boolean = True
    Public EarHeight As Single = 1.2
    Public LevelViewLowerLimit As Single = 100.0
    Public LevelViewUpperLimit As Single = 140.0
    Public LevelViewScaleAutomatically As Boolean = True
    Public LevelViewScaleFixedRange As Boolean = False
    Public LevelViewScaleFixedRangeRange As Single = 20.0
    Public LevelViewScaleFixedRangeRoundUp As Single = 5.0
    Public MappingUpperLimit As Single = 120.0
    Public MappingLowerLimit As Single = 90.0
    Public ShowThirds As Boolean = False

    Public EnableAutoEQ As Boolean = False

    ''' <summary>
    ''' Folder of the DSP firmware images; set by the program at start, not saved in the file.
    ''' </summary>
    Public FirmwareFolder As String

    ''' <summary>
    ''' The new recipient's WhatToNotify flags all start False, so it gets no mail until the caller
    ''' sets some of them.
    ''' </summary>
    Public Sub AddNotification(ByVal Name As String, ByVal EMail As String)
        Dim nm As New NotifyMe
        nm.Name = Name
        nm.Email = EMail
        _Notifications.Add(nm)
    End Sub
    ''' <summary>
    ''' Returns the live list rather than a copy, so callers can add or remove entries and
    ''' WritePrefs saves whatever the list holds.
    ''' </summary>
    Public ReadOnly Property Notifications() As List(Of NotifyMe)
        Get
            Return _Notifications
        End Get
    End Property

    Private _Notifications As New List(Of NotifyMe)

    ''' <summary>
    ''' Returns the text of the first child of the named element, or an empty string when the
    ''' element is missing or empty, because the resulting null dereference is caught.
    ''' </summary>
    Private Function FetchValue(ByVal searchRoot As XmlNode, ByVal itemName As String) As String
        Dim element As XmlElement
        ' This lookup is outside the Try, so a Nothing searchRoot throws to the caller; ReadPrefs
        ' relies on its own catch for that case.
        element = searchRoot.Item(itemName)
        Try
            FetchValue = element.FirstChild.Value
        Catch ex As Exception
            FetchValue = ""
        End Try
    End Function
    ''' <summary>
    ''' Loads preferences.rhp into the fields. Any exception, such as a missing file, a malformed
    ''' document or a missing logging or notifications section, stops reading silently; fields
    ''' handled before the failure keep their new values and the rest keep whatever they held.
    ''' </summary>
    Public Sub ReadPrefs()
        Dim doc As XmlDocument = New XmlDocument
        Dim log, notify As XmlNode
        Try
            ' When the file does not exist, Load throws here and every field keeps its declared
            ' default.
            doc.Load(String.Concat(Application.StartupPath, "\preferences.rhp"))
            Dim pref As XmlNode = doc("preferences")
            ' TryParse writes 0 or False into its target when the text is empty or invalid, so an
            ' unguarded read like this resets a field from its declared default when the element
            ' is missing; MaxAge, for example, becomes 0 instead of 15.
            Int32.TryParse(FetchValue(pref, "adapter"), Adapter)
            Boolean.TryParse(FetchValue(pref, "handleip"), HandleIP)
            ' Plain string reads have no fallback: a missing element sets the field to an empty
            ' string.
            IPstart = FetchValue(pref, "ipstart")
            IPend = FetchValue(pref, "ipend")
            If IPstart.EndsWith(".0") Then
                IPstart = IPstart.Remove(IPstart.Length - 1)
                IPstart = IPstart + "1"
            End If
            If IPend.EndsWith(".0") Then
                IPend = IPend.Remove(IPend.Length - 1)
                IPend = IPend + "1"
            End If
            Int32.TryParse(FetchValue(pref, "maxage"), MaxAge)
            Int32.TryParse(FetchValue(pref, "pollperiod"), PollPeriod)
            Int32.TryParse(FetchValue(pref, "pollthreads"), Threads)
            Int32.TryParse(FetchValue(pref, "serialperiod"), SerialPeriod)
            Int32.TryParse(FetchValue(pref, "snmptimeout"), SNMPtimeout)
            Int32.TryParse(FetchValue(pref, "snmpretries"), SNMPretries)
            Boolean.TryParse(FetchValue(pref, "startfullscreen"), StartFullScreen)
            Boolean.TryParse(FetchValue(pref, "startsignin"), StartSignin)
            Boolean.TryParse(FetchValue(pref, "systrayenabled"), SysTrayEnabled)
            Boolean.TryParse(FetchValue(pref, "minimizetosystray"), MinimizeToSysTray)

            ' Only the exact texts "Metric" and "Imperial" change Measurement; any other text,
            ' including an empty value, leaves it as it was.
            Dim sy As String = FetchValue(pref, "unitsystem")
            If sy = "Metric" Then
                Measurement = MeausurementSystem.Metric
            ElseIf sy = "Imperial" Then
                Measurement = MeausurementSystem.Imperial
            End If

            Int32.TryParse(FetchValue(pref, "powerOnDelay"), PowerOnDelay)
            Boolean.TryParse(FetchValue(pref, "groupWarnDisabled"), GroupWarnDisabled)
            Boolean.TryParse(FetchValue(pref, "defaultFaultOn"), DefaultFaultOn)
            Boolean.TryParse(FetchValue(pref, "serialporton"), SerialPortOn)
            SerialPortName = FetchValue(pref, "serialportname")
            Int32.TryParse(FetchValue(pref, "serialportbaud"), SerialPortBaud)
            Int32.TryParse(FetchValue(pref, "serialportdatabits"), SerialPortDataBits)
            Dim par As String = FetchValue(pref, "serialportparity")
            ' The parity number is parsed as an integer and stored in the Parity field, matching
            ' the numeric form WritePrefs saves.
            Int32.TryParse(par, SerialPortParity)
            Dim stp As String = FetchValue(pref, "serialportstopbits")
            Int32.TryParse(stp, SerialPortStopBits)
            Boolean.TryParse(FetchValue(pref, "socketon"), SocketOn)
            Int32.TryParse(FetchValue(pref, "socketport"), SocketPort)
            Boolean.TryParse(FetchValue(pref, "allowtesting"), AllowTesting)

            ' When there is no logging element, log is Nothing and the first FetchValue below
            ' throws, which ends ReadPrefs through its outer catch.
            log = pref("logging")
            ' The log size is stored as the enum's number, for example 4 for UNLIMITED.
            Integer.TryParse(FetchValue(log, "logsize"), ErrorLogSize)
            Boolean.TryParse(FetchValue(log, "adc"), WhatToLog.ADCOverload)
            Boolean.TryParse(FetchValue(log, "alarm"), WhatToLog.Alarm)
            Boolean.TryParse(FetchValue(log, "carrier"), WhatToLog.Carrier)
            Boolean.TryParse(FetchValue(log, "closed"), WhatToLog.Closed)
            Boolean.TryParse(FetchValue(log, "cool"), WhatToLog.Cool)
            Boolean.TryParse(FetchValue(log, "driverblown"), WhatToLog.DriverBlown)
            Boolean.TryParse(FetchValue(log, "hot"), WhatToLog.Hot)
            Boolean.TryParse(FetchValue(log, "lfprotect"), WhatToLog.LFProtect)
            Boolean.TryParse(FetchValue(log, "mfhfprotect"), WhatToLog.MFHFProtect)
            Boolean.TryParse(FetchValue(log, "offline"), WhatToLog.Offline)
            Boolean.TryParse(FetchValue(log, "online"), WhatToLog.Online)
            Boolean.TryParse(FetchValue(log, "opened"), WhatToLog.Opened)

            ' The same applies here: without a notifications element, every read from this point
            ' on is skipped.
            notify = pref("notifications")
            InstallationName = FetchValue(notify, "installation")
            SMTPhost = FetchValue(notify, "smtphost")
            Int32.TryParse(FetchValue(notify, "smtpport"), SMTPport)
            Boolean.TryParse(FetchValue(notify, "smtpauth"), SMTPneedAuth)
            AuthUser = FetchValue(notify, "smtpauthuser")
            AuthPass = FetchValue(notify, "smtpauthpass")

            ' Only child elements named notify become recipients; the installation and SMTP
            ' elements are skipped. They are appended without clearing the list, so a second call
            ' to ReadPrefs adds the same recipients again.
            For Each nl As XmlNode In notify.ChildNodes
                If nl.Name.Equals("notify") Then
                    Dim nt As New NotifyMe
                    nt.Name = FetchValue(nl, "name")
                    nt.Email = FetchValue(nl, "email")
                    Boolean.TryParse(FetchValue(nl, "adc"), nt.WhatToNotify.ADCOverload)
                    Boolean.TryParse(FetchValue(nl, "alarm"), nt.WhatToNotify.Alarm)
                    Boolean.TryParse(FetchValue(nl, "carrier"), nt.WhatToNotify.Carrier)
                    Boolean.TryParse(FetchValue(nl, "closed"), nt.WhatToNotify.Closed)
                    Boolean.TryParse(FetchValue(nl, "cool"), nt.WhatToNotify.Cool)
                    Boolean.TryParse(FetchValue(nl, "driverblown"), nt.WhatToNotify.DriverBlown)
                    Boolean.TryParse(FetchValue(nl, "hot"), nt.WhatToNotify.Hot)
                    Boolean.TryParse(FetchValue(nl, "lfprotect"), nt.WhatToNotify.LFProtect)
                    Boolean.TryParse(FetchValue(nl, "mfhfprotect"), nt.WhatToNotify.MFHFProtect)
                    Boolean.TryParse(FetchValue(nl, "offline"), nt.WhatToNotify.Offline)
                    Boolean.TryParse(FetchValue(nl, "online"), nt.WhatToNotify.Online)
                    Boolean.TryParse(FetchValue(nl, "opened"), nt.WhatToNotify.Opened)
                    _Notifications.Add(nt)
                End If
            Next

            ' Beamsteer Warning Preferences
            If pref("disableBW3warnings") IsNot Nothing Then
                ' Checking for the element first keeps the default when the element is absent; an
                ' element that is present but empty or invalid still sets the field to False.
                Boolean.TryParse(FetchValue(pref, "disableBW3warnings"), BeamSteerWarnDisable)
            End If

            ' BeamWare 3 Preferences
            If pref("drawaxis") IsNot Nothing Then
                ' Each display setting follows the same pattern: it is overwritten only when its
                ' element exists, so files written before these settings existed keep the
                ' defaults.
                Boolean.TryParse(FetchValue(pref, "drawaxis"), DrawAxis)
            End If
            If pref("drawfocalpoint") IsNot Nothing Then
                Boolean.TryParse(FetchValue(pref, "drawfocalpoint"), DrawFocalPoint)
            End If
            If pref("drawgrid") IsNot Nothing Then
                Boolean.TryParse(FetchValue(pref, "drawgrid"), DrawGrid)
            End If
            If pref("drawlevellines") IsNot Nothing Then
                Boolean.TryParse(FetchValue(pref, "drawlevellines"), DrawLevelLines)
            End If
            If pref("drawopeningangle") IsNot Nothing Then
                Boolean.TryParse(FetchValue(pref, "drawopeningangle"), DrawOpeningAngle)
            End If
            If pref("drawsteeringangle") IsNot Nothing Then
                Boolean.TryParse(FetchValue(pref, "drawsteeringangle"), DrawSteeringAngle)
            End If
            If pref("earheight") IsNot Nothing Then
                ' Single.TryParse uses the current culture, which matches Single.ToString in
                ' WritePrefs when both run with the same regional settings.
                Single.TryParse(FetchValue(pref, "earheight"), EarHeight)
            End If
            If pref("levelviewlowerlimit") IsNot Nothing Then
                Single.TryParse(FetchValue(pref, "levelviewlowerlimit"), LevelViewLowerLimit)
            End If
            If pref("levelviewupperlimit") IsNot Nothing Then
                Single.TryParse(FetchValue(pref, "levelviewupperlimit"), LevelViewUpperLimit)
            End If
            If pref("levelviewscaleautomatically") IsNot Nothing Then
                Boolean.TryParse(FetchValue(pref, "levelviewscaleautomatically"), LevelViewScaleAutomatically)
            End If
            If pref("levelviewscalefixedrange") IsNot Nothing Then
                Boolean.TryParse(FetchValue(pref, "levelviewscalefixedrange"), LevelViewScaleFixedRange)
            End If
            If pref("levelviewscalefixedrangerange") IsNot Nothing Then
                Single.TryParse(FetchValue(pref, "levelviewscalefixedrangerange"), LevelViewScaleFixedRangeRange)
            End If
            If pref("levelviewscalefixedrangeroundup") IsNot Nothing Then
                Single.TryParse(FetchValue(pref, "levelviewscalefixedrangeroundup"), LevelViewScaleFixedRangeRoundUp)
            End If
            If pref("mappingupperlimit") IsNot Nothing Then
                Single.TryParse(FetchValue(pref, "mappingupperlimit"), MappingUpperLimit)
            End If
            If pref("mappinglowerlimit") IsNot Nothing Then
                Single.TryParse(FetchValue(pref, "mappinglowerlimit"), MappingLowerLimit)
            End If
            If pref("showthirds") IsNot Nothing Then
                Boolean.TryParse(FetchValue(pref, "showthirds"), ShowThirds)
            End If

            ' Auto EQ Prefernces
            If pref("enableautoeq") IsNot Nothing Then
                Boolean.TryParse(FetchValue(pref, "enableautoeq"), EnableAutoEQ)
            End If

        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Writes all saved fields to preferences.rhp.new, copies that file over preferences.rhp and
    ''' then deletes it, so a failure while writing leaves the existing file untouched. On failure
    ''' the user sees a message box and the temporary file may remain. FirmwareFolder is not
    ''' written.
    ''' </summary>
    Public Sub WritePrefs()
        Dim writer As XmlTextWriter

        ' The writer is created outside the Try, so a failure to create the temporary file goes to
        ' the caller instead of the message box.
        writer = New XmlTextWriter(String.Concat(Application.StartupPath, "\preferences.rhp.new"), System.Text.Encoding.UTF8)
        Try
            writer.Formatting = Formatting.Indented
            writer.Indentation = 2
            writer.WriteStartDocument()

            writer.WriteStartElement("preferences")
            ' Numbers and Booleans passed without ToString are converted implicitly: integers
            ' become decimal text and Booleans become "True" or "False", which the TryParse calls
            ' in ReadPrefs accept.
            writer.WriteElementString("adapter", Adapter)
            writer.WriteElementString("handleip", HandleIP)
            writer.WriteElementString("ipstart", IPstart)
            writer.WriteElementString("ipend", IPend)
            writer.WriteElementString("maxage", MaxAge)
            writer.WriteElementString("pollperiod", PollPeriod)
            writer.WriteElementString("pollthreads", Threads)
            writer.WriteElementString("serialperiod", SerialPeriod)
            writer.WriteElementString("snmptimeout", SNMPtimeout)
            writer.WriteElementString("snmpretries", SNMPretries)
            writer.WriteElementString("startfullscreen", StartFullScreen)
            writer.WriteElementString("startsignin", StartSignin)
            writer.WriteElementString("systrayenabled", SysTrayEnabled)
            writer.WriteElementString("minimizetosystray", MinimizeToSysTray)
            writer.WriteElementString("defaultFaultOn", DefaultFaultOn)
            writer.WriteElementString("serialporton", SerialPortOn)
            writer.WriteElementString("serialportname", SerialPortName)
            writer.WriteElementString("serialportbaud", SerialPortBaud)
            ' The implicit conversion writes the enum's number, for example "0" for Parity.None,
            ' which ReadPrefs reads back with Int32.TryParse.
            writer.WriteElementString("serialportparity", SerialPortParity)
            writer.WriteElementString("serialportdatabits", SerialPortDataBits)
            writer.WriteElementString("serialportstopbits", SerialPortStopBits)
            writer.WriteElementString("socketon", SocketOn)
            writer.WriteElementString("socketport", SocketPort)
            ' Written as the enum name, and ReadPrefs accepts only "Metric" or "Imperial" when
            ' reading it back.
            writer.WriteElementString("unitsystem", Measurement.ToString)
            writer.WriteElementString("allowtesting", AllowTesting.ToString)
            writer.WriteElementString("powerOnDelay", PowerOnDelay)
            writer.WriteElementString("groupWarnDisabled", GroupWarnDisabled)
            ' Log flags go in a nested logging element, which ReadPrefs looks up by that name.
            writer.WriteStartElement("logging")
            writer.WriteElementString("logsize", ErrorLogSize)
            writer.WriteElementString("adc", WhatToLog.ADCOverload.ToString)
            writer.WriteElementString("alarm", WhatToLog.Alarm.ToString)
            writer.WriteElementString("carrier", WhatToLog.Carrier.ToString)
            writer.WriteElementString("closed", WhatToLog.Closed.ToString)
            writer.WriteElementString("cool", WhatToLog.Cool.ToString)
            writer.WriteElementString("driverblown", WhatToLog.DriverBlown.ToString)
            writer.WriteElementString("hot", WhatToLog.Hot.ToString)
            writer.WriteElementString("lfprotect", WhatToLog.LFProtect.ToString)
            writer.WriteElementString("mfhfprotect", WhatToLog.MFHFProtect.ToString)
            writer.WriteElementString("offline", WhatToLog.Offline.ToString)
            writer.WriteElementString("online", WhatToLog.Online.ToString)
            writer.WriteElementString("opened", WhatToLog.Opened.ToString)
            writer.WriteEndElement()


            writer.WriteStartElement("notifications")
            writer.WriteElementString("installation", InstallationName)
            writer.WriteElementString("smtphost", SMTPhost)
            writer.WriteElementString("smtpport", SMTPport.ToString)
            writer.WriteElementString("smtpauth", SMTPneedAuth.ToString)
            ' User name and password are written only when authentication is on, so after a reload
            ' they are empty strings whenever it is off.
            If SMTPneedAuth Then
                writer.WriteElementString("smtpauthuser", AuthUser)
                writer.WriteElementString("smtpauthpass", AuthPass)
            End If
            ' One notify element per recipient, each holding its own twelve event flags under the
            ' same names as the logging section.
            For Each nt As NotifyMe In Notifications
                writer.WriteStartElement("notify")
                writer.WriteElementString("name", nt.Name)
                writer.WriteElementString("email", nt.Email)
                writer.WriteElementString("adc", nt.WhatToNotify.ADCOverload.ToString)
                writer.WriteElementString("alarm", nt.WhatToNotify.Alarm.ToString)
                writer.WriteElementString("carrier", nt.WhatToNotify.Carrier.ToString)
                writer.WriteElementString("closed", nt.WhatToNotify.Closed.ToString)
                writer.WriteElementString("cool", nt.WhatToNotify.Cool.ToString)
                writer.WriteElementString("driverblown", nt.WhatToNotify.DriverBlown.ToString)
                writer.WriteElementString("hot", nt.WhatToNotify.Hot.ToString)
                writer.WriteElementString("lfprotect", nt.WhatToNotify.LFProtect.ToString)
                writer.WriteElementString("mfhfprotect", nt.WhatToNotify.MFHFProtect.ToString)
                writer.WriteElementString("offline", nt.WhatToNotify.Offline.ToString)
                writer.WriteElementString("online", nt.WhatToNotify.Online.ToString)
                writer.WriteElementString("opened", nt.WhatToNotify.Opened.ToString)
                writer.WriteEndElement()
            Next
            writer.WriteEndElement()

            ' This element is written after notifications is closed, so it and the display
            ' settings are direct children of preferences, where ReadPrefs looks for them.
            writer.WriteElementString("disableBW3warnings", BeamSteerWarnDisable.ToString)

            ' BeamWare3 Prefrences
            writer.WriteElementString("drawaxis", DrawAxis.ToString)
            writer.WriteElementString("drawfocalpoint", DrawFocalPoint.ToString)
            writer.WriteElementString("drawgrid", DrawGrid.ToString)
            writer.WriteElementString("drawlevellines", DrawLevelLines)
            writer.WriteElementString("drawopeningangle", DrawOpeningAngle.ToString)
            writer.WriteElementString("drawsteeringangle", DrawSteeringAngle.ToString)
            ' Single values are written with the current culture's decimal separator; see the
            ' matching parse in ReadPrefs.
            writer.WriteElementString("earheight", EarHeight.ToString)
            writer.WriteElementString("levelviewlowerlimit", LevelViewLowerLimit.ToString)
            writer.WriteElementString("levelviewupperlimit", LevelViewUpperLimit.ToString)
            writer.WriteElementString("levelviewscaleautomatically", LevelViewScaleAutomatically.ToString)
            writer.WriteElementString("levelviewscalefixedrange", LevelViewScaleFixedRange.ToString)
            writer.WriteElementString("levelviewscalefixedrangerange", LevelViewScaleFixedRangeRange.ToString)
            writer.WriteElementString("levelviewscalefixedrangeroundup", LevelViewScaleFixedRangeRoundUp.ToString)
            writer.WriteElementString("mappingupperlimit", MappingUpperLimit.ToString)
            writer.WriteElementString("mappinglowerlimit", MappingLowerLimit.ToString)
            writer.WriteElementString("showthirds", ShowThirds.ToString)

            writer.WriteElementString("enableautoeq", EnableAutoEQ)

            writer.WriteEndElement()
            writer.WriteEndDocument()
            writer.Close()

            ' Overwriting is allowed, so the copy replaces the previous preferences file only
            ' after the new one has been written and closed completely.
            File.Copy(String.Concat(Application.StartupPath, "\preferences.rhp.new"), _
                      String.Concat(Application.StartupPath, "\preferences.rhp"), True)
            File.Delete(String.Concat(Application.StartupPath, "\preferences.rhp.new"))
        Catch ex As Exception
            ' The writer is closed so the temporary file is released before the error is reported.
            If Not Object.Equals(writer, Nothing) Then writer.Close()
            MsgBox("There was an error saving the preferences to a file.")
        End Try

    End Sub

    ''' <summary>
    ''' Returns a Sorted List of the preferences that BeamWare2 uses
    ''' </summary>
    ''' <returns>Sorted List of preferences for BeamWare 2</returns>
    Public Function BeamWare2Settings() As SortedList
        ' Builds a new list on every call, so changing it does not affect these fields. The keys
        ' are distinct, as SortedList.Add throws on a duplicate, and values are stored boxed with
        ' their own types.
        BeamWare2Settings = New SortedList
        BeamWare2Settings.Add("drawaxis", DrawAxis)
        BeamWare2Settings.Add("drawfocalpoint", DrawFocalPoint)
        BeamWare2Settings.Add("drawgrid", DrawGrid)
        BeamWare2Settings.Add("drawlevellines", DrawLevelLines)
        BeamWare2Settings.Add("drawopeningangle", DrawOpeningAngle)
        BeamWare2Settings.Add("drawsteeringangle", DrawSteeringAngle)
        BeamWare2Settings.Add("earheight", EarHeight)
        BeamWare2Settings.Add("levelviewlowerlimit", LevelViewLowerLimit)
        BeamWare2Settings.Add("levelviewupperlimit", LevelViewUpperLimit)
        BeamWare2Settings.Add("levelviewscaleautomatically", LevelViewScaleAutomatically)
        BeamWare2Settings.Add("levelviewscalefixedrange", LevelViewScaleFixedRange)
        BeamWare2Settings.Add("levelviewscalefixedrangerange", LevelViewScaleFixedRangeRange)
        BeamWare2Settings.Add("levelviewscalefixedrangeroundup", LevelViewScaleFixedRangeRoundUp)
        BeamWare2Settings.Add("mappinglowerlimit", MappingLowerLimit)
        BeamWare2Settings.Add("mappingupperlimit", MappingUpperLimit)
        ' A single Boolean that is True only when Measurement is Metric, in place of the enum.
        BeamWare2Settings.Add("metric", Measurement.Equals(MeausurementSystem.Metric))
        BeamWare2Settings.Add("showthirds", ShowThirds)

    End Function

    ''' <summary>
    ''' One flag per event type. The same type is used both for the log filter and for each
    ''' recipient's notification filter, and the element names in the file are shared between the
    ''' two sections.
    ''' </summary>
    Public Class Faults
        Public ADCOverload As Boolean

        Public Alarm As Boolean

        Public Carrier As Boolean

        Public Closed As Boolean

        Public Cool As Boolean

        Public DriverBlown As Boolean

        Public Hot As Boolean

        Public LFProtect As Boolean

        Public MFHFProtect As Boolean

        Public Offline As Boolean

        Public Online As Boolean

        Public Opened As Boolean

    End Class
    ''' <summary>
    ''' A mail recipient, identified by name and address, with its own set of event flags.
    ''' </summary>
    Public Class NotifyMe
        Public Email As String
        Public Name As String

        ''' <summary>
        ''' Each recipient gets its own Faults instance, so changing one recipient's flags does not
        ''' affect the others or the log filter.
        ''' </summary>
        Public WhatToNotify As New Faults
    End Class

End Class
