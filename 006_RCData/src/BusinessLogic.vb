Imports System.Xml
Imports System.Threading

Partial Public Class BusinessLogic

    Private _ExternalCommController As ExternalComms.ExternalCommController
    Private _SpeakerSystem As IGroup
    Private _Sources As List(Of CSource)
    Private _CommController As CommController

    Private _vc As Int32
    ''' <summary>
    ''' Both poll periods are WaitOne timeouts, so they are in milliseconds; InitializeCheckThreads
    ''' overwrites them from the preferences.
    ''' </summary>
    Private _changesPollPeriod As Int32 = 1000
    Private _serialPollPeriod As Int32 = 1000
    ''' <summary>
    ''' Each poller waits on one of these events between passes. They start signalled, so each
    ''' poller's first wait returns at once and its second pass runs right away. StopCheckThreads
    ''' sets them to cut a sleep short.
    ''' </summary>
    Private _changesWaitHandle As New AutoResetEvent(True)
    Private _serialWaitHandle As New AutoResetEvent(True)
    ''' <summary>
    ''' Each poller sets this when its loop ends. Being auto-reset, one Set releases Close's single
    ''' WaitOne, so Close resumes after the first poller exits or after the timeout.
    ''' </summary>
    Private _waitHandle As New AutoResetEvent(False)
#Region " Public Methods "
    Public Sub New()

        _SpeakerSystem = New CGroup
        _Sources = New List(Of CSource)
        _CommController = New CommController
        _ExternalCommController = New ExternalComms.ExternalCommController
        ' External XML requests from socket or serial clients are answered by
        ' ProcessExternalRequest through this delegate.
        _ExternalCommController.processXMLRequest = AddressOf ProcessExternalRequest

    End Sub
    Public Sub InitializeComm(ByVal Preferences As Prefs)
        ' MaxAge is taken in seconds and stored in milliseconds: 30 becomes 30000. Zero or
        ' negative values leave Inventory.maxAge unchanged.
        If Preferences.MaxAge > 0 Then Inventory.maxAge = Preferences.MaxAge * 1000
        Dim adapterStrings() As String = _CommController.GetDiscoAdapterNames()
        If adapterStrings.Length <> 0 Then
            ' If discovery starts on the preferred adapter, serial and Iconyx comms use that same
            ' adapter. Otherwise all three are set up on adapter index 0.
            If _CommController.InitDisco(Preferences.Adapter, Preferences.HandleIP, Preferences.IPstart, Preferences.IPend) Then
                _CommController.InitSerial(Preferences.Adapter)
                _CommController.InitIconyxComm(Preferences.Adapter)
            Else
                _CommController.InitDisco(0, Preferences.HandleIP, Preferences.IPstart, Preferences.IPend)
                _CommController.InitSerial(0)
                _CommController.InitIconyxComm(0)
            End If
            ' The watch poller and firmware updater are set up on either adapter branch, but only
            ' when at least one adapter name was found.
            _CommController.InitWatchPoller(Preferences.SNMPtimeout, Preferences.SNMPretries, Preferences.PollPeriod, Preferences.Threads)
            _CommController.InitFirmwareUpdater(Preferences.FirmwareFolder)
        Else
            MsgBox("You appear to not have any network adapters installed. Please install a network adapter and restart DALROTO.")
        End If
    End Sub
    Public Sub InitializeExternalComm(ByVal Preferences As Prefs)
        ' Each On flag is assigned before its Init call.
        _ExternalCommController.SocketServerOn = Preferences.SocketOn
        _ExternalCommController.InitSocketServer(Preferences.SocketPort)

        _ExternalCommController.SerialPortServerOn = Preferences.SerialPortOn
        _ExternalCommController.InitSerialPortServer(Preferences.SerialPortName, _
                                                     Preferences.SerialPortBaud, _
                                                     Preferences.SerialPortParity, _
                                                     Preferences.SerialPortDataBits, _
                                                     Preferences.SerialPortStopBits)
    End Sub
    Public Sub InitializeDeviceCollections()

        ' Replaces both collections with new empty ones. Callers still holding the old objects
        ' from SpeakerSystem or Sources keep the stale instances.
        _SpeakerSystem = New CGroup
        _Sources = New List(Of CSource)

    End Sub
    Public Sub InitializeDeviceCollections(ByRef NewSpeakerSystem As IGroup, ByRef NewSources As ICollection(Of CSource))

        ' A Nothing argument keeps the current collection, so either collection can be replaced
        ' alone. NewSources is assigned to a List(Of CSource) field, so it must be a List(Of
        ' CSource) at runtime.
        If Not Object.Equals(NewSpeakerSystem, Nothing) Then _SpeakerSystem = NewSpeakerSystem
        If Not Object.Equals(NewSources, Nothing) Then _Sources = NewSources


    End Sub
    Public ReadOnly Property SpeakerSystem() As IGroup
        Get
            Return _SpeakerSystem
        End Get
    End Property
    Public ReadOnly Property Sources() As List(Of CSource)
        Get
            Return _Sources
        End Get
    End Property
    Public ReadOnly Property CommController() As CommController
        Get
            Return _CommController
        End Get
    End Property
    Public ReadOnly Property ExternalCommController() As ExternalComms.ExternalCommController
        Get
            Return _ExternalCommController
        End Get
    End Property
    Public Sub AddSource(ByRef NewSource As IAmp)
        _Sources.Add(NewSource)
    End Sub
    Public Function HasSourceMAC(ByVal testMAC As String) As Boolean

        For Each tempsource As IAmp In _Sources
            ' Only the first MAC entry of each source is compared. An empty testMAC never matches,
            ' and an empty source list gives False.
            If (Object.Equals(tempsource.MACAddress(0), testMAC) And Not testMAC.Equals("") And Not testMAC.Equals(Nothing)) Then Return True
        Next
        Return False

    End Function
    Public Function HasSourceName(ByVal testName As String) As Boolean

        For Each tempsource As IAmp In _Sources
            ' An empty testName returns True as soon as at least one source exists. With no
            ' sources the loop never runs and the result is False.
            If (Object.Equals(tempsource.Name, testName) Or testName.Equals("") Or testName.Equals(Nothing)) Then Return True
        Next
        Return False

    End Function
    Public Sub InitializeCheckThreads(ByVal preferences As Prefs)
        ' Stops any running pollers and stores the new periods, but does not restart them;
        ' StartCheckThreads must be called afterwards.
        StopCheckThreads()

        _changesPollPeriod = preferences.PollPeriod
        _serialPollPeriod = preferences.SerialPeriod

    End Sub
    Public Sub Close()
        _ExternalCommController.StopComm()
        StopCheckThreads()

        ' Gives a poller up to 1.5 s to leave its loop before CommController is disposed, since
        ' CheckOtherChanges passes it to CheckChanges.
        _waitHandle.WaitOne(1500, False)

        If Not _CommController Is Nothing Then _CommController.Dispose()
    End Sub
#End Region
#Region " Private Methods "
    ''' <summary>
    ''' Plain Boolean flags shared between the calling thread and the two pool threads.
    ''' exitingThread is only read by the pollers at the top of each loop pass.
    ''' </summary>
    Dim exitingThread As Boolean
    Dim threadsRunning As Boolean
    Public Sub StartCheckThreads()
        ' threadsRunning guards against queuing a second pair of pollers while the first pair is
        ' active.
        If threadsRunning = False Then
            exitingThread = False
            ThreadPool.UnsafeQueueUserWorkItem(AddressOf CheckOtherChanges, Nothing)
            ThreadPool.UnsafeQueueUserWorkItem(AddressOf CheckSerialChanges, Nothing)
            threadsRunning = True
        End If
    End Sub
    Public Sub StopCheckThreads()
        If threadsRunning Then
            ' The flag is set before the events so that a woken poller sees it and leaves its
            ' loop, rather than sleeping for a full period first.
            exitingThread = True
            _changesWaitHandle.Set()
            _serialWaitHandle.Set()

            threadsRunning = False
        End If
    End Sub
    Private Sub CheckOtherChanges(ByVal state As Object)
        ' Pool threads get a fixed en-US culture, so formatting done while checking does not
        ' depend on the machine's locale.
        Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-US", False)
        Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo("en-US", False)
        Thread.CurrentThread.Name = "Check Poller Changes Thread"

        While Not exitingThread
            ' One pass per period: check for changes, then sleep until the period ends or
            ' StopCheckThreads signals.
            _SpeakerSystem.CheckChanges(_CommController)

            _changesWaitHandle.WaitOne(_changesPollPeriod, False)
        End While

        _waitHandle.Set()
    End Sub
    Private Sub CheckSerialChanges(ByVal o As Object)
        Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-US", False)
        Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo("en-US", False)
        Thread.CurrentThread.Name = "Check Serial Thread"

        While Not exitingThread

            ' Same loop shape as CheckOtherChanges, but it calls CheckSerial and waits on its own
            ' event and period.
            _SpeakerSystem.CheckSerial()
            _serialWaitHandle.WaitOne(_serialPollPeriod, False)
        End While
        _waitHandle.Set()
    End Sub

    Private Function ProcessExternalRequest(request As XmlDocument) As XmlDocument
        Dim tempDoc As New XmlDocument
        ' The response always has a DALROTORemoteResponse root, even when nothing in the request
        ' is handled.
        tempDoc.AppendChild(tempDoc.CreateElement("DALROTORemoteResponse"))

        ' The request must have exactly one top-level child node. A document that also has an XML
        ' declaration has two, so it gets the empty response.
        If request.ChildNodes.Count <> 1 Then
            Return tempDoc
        Else

            Dim mainNode = request.ChildNodes(0)

            If mainNode.Name.Equals("DALROTORemoteRequest") Then
                ' Each recognised command adds one response node, in request order; unknown
                ' command names add nothing. A request holding AmpDataRequest then
                ' GroupSettingRequest yields two children in that order.
                For Each commandNode As XmlNode In mainNode.ChildNodes
                    Select Case commandNode.Name
                        Case "AmpDataRequest", "AmpSettingRequest"
                            ' The handler's node belongs to another document, so it is
                            ' deep-imported before being appended.
                            tempDoc.ChildNodes(0).AppendChild(tempDoc.ImportNode(ProcessAmpRequest(commandNode), True))

                        Case "GroupDataRequest", "GroupSettingRequest"
                            tempDoc.ChildNodes(0).AppendChild(tempDoc.ImportNode(ProcessGroupRequest(commandNode), True))

                    End Select

                Next


            End If

        End If
        Return tempDoc
    End Function

    Private Function ProcessAmpRequest(request As XmlNode) As XmlNode
        Dim tempDoc As New XmlDocument, tempNode As XmlNode, errorNode As XmlElement
        Dim responseNode = tempDoc.DocumentElement

        ' Exactly two attributes are expected, named ampMAC and ampName; any other count falls
        ' through to the error node.
        If request.Attributes.Count = 2 Then

            Dim requestedMAC As String = request.Attributes("ampMAC").Value
            Dim requestedName As String = request.Attributes("ampName").Value
            Dim requestedAmp As IAmp = Nothing

            ' A non-empty MAC takes priority. If it is not found, requestedAmp stays Nothing and
            ' the name is not tried.
            If Not Object.Equals(requestedMAC, "") Then

                If _SpeakerSystem.HasMAC(requestedMAC) Then requestedAmp = _SpeakerSystem.FetchAmp(requestedMAC)

            ElseIf _SpeakerSystem.HasName(requestedName) AndAlso TypeOf (_SpeakerSystem.FetchObject(requestedName)) Is IAmp Then

                requestedAmp = _SpeakerSystem.FetchObject(requestedName)

            End If

            If Not requestedAmp Is Nothing And request.ChildNodes.Count > 0 Then

                ' The element name picks the handler: "AmpDataRequest" contains "Data",
                ' "AmpSettingRequest" contains "Setting". Only the first child of the request is
                ' passed on.
                If request.Name.Contains("Data") Then

                    Return requestedAmp.ProcessRemoteDataRequest(request.ChildNodes(0))

                ElseIf request.Name.Contains("Setting") Then

                    Return requestedAmp.ProcessRemoteSettingRequest(request.ChildNodes(0))

                End If


            End If

        End If

        ' Reached on any failure, including a matching amp whose request has no child nodes.
        errorNode = tempDoc.CreateElement("Error")
        errorNode.AppendChild(tempDoc.CreateTextNode("AmpMACAndNameNotFound"))
        ProcessAmpRequest = errorNode
    End Function
    Private Function ProcessGroupRequest(request As XmlNode) As XmlNode
        Dim tempDoc As New XmlDocument, tempNode As XmlNode, errorNode As XmlElement
        Dim responseNode = tempDoc.DocumentElement

        If request.Attributes.Count = 1 Then

            Dim requestedName As String = request.Attributes("groupName").Value
            Dim requestedGroup As IGroup = Nothing


            ' An existing name wins. If it names something that is not an IGroup, the result is
            ' the error node.
            If _SpeakerSystem.HasName(requestedName) Then

                If TypeOf (_SpeakerSystem.FetchObject(requestedName)) Is IGroup Then _
                    requestedGroup = _SpeakerSystem.FetchObject(requestedName)
            ElseIf requestedName = "All Loudspeakers" Then
                requestedGroup = _SpeakerSystem

            End If

            If Not requestedGroup Is Nothing And request.ChildNodes.Count > 0 Then

                If request.Name.Contains("Data") Then

                    Return requestedGroup.ProcessRemoteDataRequest(request.ChildNodes(0))

                ElseIf request.Name.Contains("Setting") Then

                    Return requestedGroup.ProcessRemoteSettingRequest(request.ChildNodes(0))

                End If


            End If
        End If

        ' Reached for a wrong attribute count, an unknown name, a non-group object or a request
        ' with no child nodes.
        errorNode = tempDoc.CreateElement("Error")
        errorNode.AppendChild(tempDoc.CreateTextNode("GroupNameNotFound"))
        ProcessGroupRequest = errorNode
    End Function

#End Region


End Class
