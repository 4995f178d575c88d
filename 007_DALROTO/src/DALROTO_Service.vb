Imports System.ServiceModel
Imports System.ServiceModel.Description
Imports System.ServiceModel.Channels
Imports System.Windows.Forms
Imports System.Threading
Imports System.ComponentModel

''' <summary>
''' Single instance: the object handed to ServiceHost serves every call, calls may run at once, and
''' none runs on the UI thread, so every touch of a form goes through Form.Invoke. Exception details
''' reach the client inside faults.
''' </summary>
<ServiceBehavior(IncludeExceptionDetailInFaults:=True, InstanceContextMode:=InstanceContextMode.Single, ConcurrencyMode:=ConcurrencyMode.Multiple, UseSynchronizationContext:=False)> _
Public Class DALROTO_Service
    Implements IRHAON_ServiceContract


    ''' <summary>
    ''' Built on the first OpenServiceHost and set back to Nothing after a close or failed open, so
    ''' the next open builds a fresh host.
    ''' </summary>
    Private _ServiceHost As ServiceHost = Nothing
    ''' <summary>
    ''' A form's position in this list is the number that starts every object path; removing a form
    ''' shifts every later form down by one.
    ''' </summary>
    Private _FormRegistry As New ArrayList
    ''' <summary>
    ''' operation_WaitForShownEvent spins until this becomes True.
    ''' </summary>
    Public IsMainFormShown As Boolean = False

    ''' <summary>
    ''' Per-form state for one pending event wait: the watched component and event, the subscribed
    ''' handler, the handle it signals, and the worker and failure flag used when the service raises
    ''' the event itself.
    ''' </summary>
    Private Class FormRegistryItem
        Public Form As Form = Nothing
        Public Component As Object = Nothing
        Public EventInfo As Reflection.EventInfo = Nothing
        Public EventWaitHandle As EventWaitHandle = Nothing
        Public EventHandler As [Delegate] = Nothing
        Public InvokeWorker As BackgroundWorker = Nothing
        Public InvokeFailed As Boolean = False

        Public Sub New(ByRef _Form As Form)
            Me.Form = _Form
        End Sub

        ''' <summary>
        ''' Builds a delegate of the event's own handler type aimed at the parameterless
        ''' Invoke_EventWaitHandle_Set, which VB's relaxed delegate conversion allows; Case Else
        ''' assumes the standard EventHandler signature.
        ''' </summary>
        Public Sub NewEventHandler()
            Select Case Me.EventInfo.EventHandlerType.Name
                Case "ClickEventHandler"
                    If TypeOf Me.Component Is TinyHorizPanel Then Me.EventHandler = New TinyHorizPanel.ClickEventHandler(AddressOf Invoke_EventWaitHandle_Set)
                    If TypeOf Me.Component Is RoutingSpeaker Then Me.EventHandler = New RoutingSpeaker.ClickEventHandler(AddressOf Invoke_EventWaitHandle_Set)
                Case "DoubleClickEventHandler"
                    If TypeOf Me.Component Is ITinyAmpPanel Then Me.EventHandler = New ITinyAmpPanel.DoubleClickEventHandler(AddressOf Invoke_EventWaitHandle_Set)
                    If TypeOf Me.Component Is RoutingSpeaker Then Me.EventHandler = New RoutingSpeaker.DoubleClickEventHandler(AddressOf Invoke_EventWaitHandle_Set)
                Case "DragEventHandler"
                    Me.EventHandler = New DragEventHandler(AddressOf Invoke_EventWaitHandle_Set)
                Case "NodeDroppedEventHandler"
                    Me.EventHandler = New SystemGroupCustomContainerControl.NodeDroppedEventHandler(AddressOf Invoke_EventWaitHandle_Set)
                Case "TabControlEventHandler"
                    Me.EventHandler = New TabControlEventHandler(AddressOf Invoke_EventWaitHandle_Set)
                Case Else '"EventHandler"
                    Me.EventHandler = New EventHandler(AddressOf Invoke_EventWaitHandle_Set)
            End Select
        End Sub

        ''' <summary>
        ''' Runs when the watched event fires and signals the wait on the form's UI thread; returns
        ''' quietly when no handle is pending.
        ''' </summary>
        Public Sub Invoke_EventWaitHandle_Set()
            If Me.EventWaitHandle Is Nothing Then Exit Sub
            Form.Invoke(Sub() Me.EventWaitHandle.Set())
        End Sub

    End Class

    ''' <summary>
    ''' Builds the host on first use, adds metadata, an unsecured NetTcp endpoint and, except on
    ''' Mono, a mex endpoint, then opens it. Returns False after aborting and discarding the host on
    ''' any CommunicationException, which includes a port already in use.
    ''' </summary>
    Public Function OpenServiceHost() As Boolean
        Dim _BaseAddress(0) As Uri
        ' The loopback address, so that the service (no security, as its clients connect) listens on
        ' this machine only; clients name it localhost.
        _BaseAddress(0) = New Uri("net.tcp://127.0.0.1:8002/DALROTOService")

        If _ServiceHost Is Nothing Then
            'Create a ServiceHost for the DALROTO_Service type and provide the base address.
            _ServiceHost = New ServiceHost(Me, _BaseAddress)
        End If

        Try
            'Enable metadata publishing.
            Try
                ' Kept in its own method so the MissingMethodException, raised when that method is
                ' compiled at its first call, lands in the Catch below.
                AddMetadataBehavior()
            Catch ex As MissingMethodException
                ' Mono's WCF has no policy version to set: metadata is published without it.
                _ServiceHost.Description.Behaviors.Add(New ServiceMetadataBehavior)
            End Try

            'Create a TCP binding
            Dim _NetTcpBinding As New NetTcpBinding(SecurityMode.None)
            _NetTcpBinding.ReceiveTimeout = New TimeSpan(0, 10, 0)
            _NetTcpBinding.SendTimeout = New TimeSpan(0, 10, 0)
            ' Mono's binding has no reliable session at all.
            If _NetTcpBinding.ReliableSession IsNot Nothing Then _NetTcpBinding.ReliableSession.Enabled = False
            _NetTcpBinding.HostNameComparisonMode = HostNameComparisonMode.Exact
            _NetTcpBinding.Security.Message.ClientCredentialType = MessageCredentialType.None
            _NetTcpBinding.Security.Transport.ClientCredentialType = TcpClientCredentialType.None
            _NetTcpBinding.Security.Transport.ProtectionLevel = Net.Security.ProtectionLevel.None

            'Add an endpoint with the TCP binding.
            _ServiceHost.AddServiceEndpoint(GetType(IRHAON_ServiceContract), _NetTcpBinding, _BaseAddress(0))

            'Add Mex for service description (Mono's net.tcp cannot share the service's port with it)
            If Type.GetType("Mono.Runtime") Is Nothing Then
                ' The mex binding is a CustomBinding, so the cast reaches its TCP transport
                ' element; the relative address mex is appended to the base address.
                Dim _MexTcpBinding As CustomBinding = DirectCast(MetadataExchangeBindings.CreateMexTcpBinding, CustomBinding)
                _MexTcpBinding.Elements.Find(Of TcpTransportBindingElement)().HostNameComparisonMode = HostNameComparisonMode.Exact
                _ServiceHost.AddServiceEndpoint("IMetadataExchange", _MexTcpBinding, "mex")
            End If

            _ServiceHost.Open()

        Catch ex As CommunicationException
            ' Abort rather than Close, since the host may be faulted; clearing the field lets a
            ' later call start over.
            _ServiceHost.Abort()
            _ServiceHost = Nothing
            Return False

        End Try

        Return True

    End Function

    Private Sub AddMetadataBehavior()
        Dim smb As ServiceMetadataBehavior = New ServiceMetadataBehavior
        smb.MetadataExporter.PolicyVersion = PolicyVersion.Policy15
        _ServiceHost.Description.Behaviors.Add(smb)
    End Sub

    ''' <summary>
    ''' Close lets pending work finish; on a CommunicationException the host is aborted instead.
    ''' With no host this does nothing.
    ''' </summary>
    Public Sub CloseServiceHost()
        If _ServiceHost Is Nothing Then Exit Sub

        Try
            _ServiceHost.Close()
            _ServiceHost = Nothing

        Catch ex As CommunicationException
            _ServiceHost.Abort()
            _ServiceHost = Nothing

        End Try
    End Sub

    ''' <summary>
    ''' Copies each control's Name into its AccessibleName, walking child controls and tool strip
    ''' items, so accessibility clients see design-time names; rerun after each event wait since an
    ''' event may add controls.
    ''' </summary>
    Private Sub SetAccessibleNames(ByVal _Control As Control)
        If _Control Is Nothing Then Exit Sub

        _Control.AccessibleName = _Control.Name

        For Each _ChildControl As Control In _Control.Controls
            SetAccessibleNames(_ChildControl)
        Next

        If TypeOf _Control Is ToolStrip Then
            For Each _ToolStripItem As ToolStripItem In DirectCast(_Control, ToolStrip).Items
                SetAccessibleNames(_ToolStripItem)
            Next
        End If
    End Sub

    Private Sub SetAccessibleNames(ByVal _ToolStripItem As ToolStripItem)
        _ToolStripItem.AccessibleName = _ToolStripItem.Name

        If TypeOf _ToolStripItem Is ToolStripMenuItem Then
            For Each _ChildToolStripItem As ToolStripItem In DirectCast(_ToolStripItem, ToolStripMenuItem).DropDownItems
                SetAccessibleNames(_ChildToolStripItem)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Names the controls and appends the form, whose index is the registry count before the add;
    ''' no duplicate check happens here, only in the Deactivate scan below.
    ''' </summary>
    Public Sub RegisterForm(ByVal _Form As Form)
        SetAccessibleNames(_Form)
        _FormRegistry.Add(New FormRegistryItem(_Form))
        ' Deactivate fires when focus leaves this form, as when another opens, so new forms get
        ' registered then and receive the same hook themselves.
        AddHandler _Form.Deactivate, Sub(sender As Object, e As System.EventArgs)
                                         For Each _OpenForm As Form In Application.OpenForms
                                             Dim _OpenFormRegistered As Boolean = False
                                             For Each _FormRegistryItem As FormRegistryItem In _FormRegistry
                                                 If _FormRegistryItem.Form.Equals(_OpenForm) Then
                                                     _OpenFormRegistered = True
                                                     Exit For
                                                 End If
                                             Next

                                             If Not _OpenFormRegistered Then RegisterForm(_OpenForm)
                                         Next
                                     End Sub
        ' Example: with forms at 0, 1 and 2, disposing form 1 moves the old form 2 to index 1.
        AddHandler _Form.Disposed, Sub() UnregisterForm(_Form)
    End Sub

    Public Sub UnregisterForm(ByVal _Form As Form)
        For Each _FormRegistryItem As FormRegistryItem In _FormRegistry
            If _FormRegistryItem.Form.Equals(_Form) Then
                ' Removing inside For Each works only because Exit For follows at once; the
                ' enumerator would throw on its next step.
                _FormRegistry.Remove(_FormRegistryItem)
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Example path 0.TabControl1.TabPages(2).Text: 0 picks _FormRegistry(0).Form, TabControl1 is
    ''' read as a field or property, TabPages(2) splits into name TabPages and index 2, then Text is
    ''' read. Names and keys can't contain dots or parentheses.
    ''' </summary>
    Private Function GetObjectValue(ByVal _ObjectName As String) As Object
        Dim _ObjectNameStrings() As String = _ObjectName.Split(".")
        ' A non-numeric first segment throws FormatException, one outside the list
        ' ArgumentOutOfRangeException; the index alone returns the form.
        Dim _ReturnObject As Object = DirectCast(_FormRegistry(Convert.ToInt32(_ObjectNameStrings(0))), FormRegistryItem).Form

        For _Index As Integer = 1 To _ObjectNameStrings.Count - 1
            ' A Nothing part-way, or a name that is neither field nor property, ends the walk with
            ' Nothing.
            If _ReturnObject Is Nothing Then Return Nothing
            Dim _ObjectNameStringArray() As String = _ObjectNameStrings(_Index).Split("("c, ")"c)
            Dim _ObjectNameString As String = _ObjectNameStringArray(0)
            Dim _ObjectNameStringArrayIndex As String = ""
            If _ObjectNameStringArray.Count > 1 Then _ObjectNameStringArrayIndex = _ObjectNameStringArray(1)

            Dim _FieldInfo As Reflection.FieldInfo = _ReturnObject.GetType.GetField(_ObjectNameString, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static)
            If _FieldInfo Is Nothing Then
                Dim _PropertyInfo As Reflection.PropertyInfo = _ReturnObject.GetType.GetProperty(_ObjectNameString, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static)
                If _PropertyInfo Is Nothing Then Return Nothing
                _ReturnObject = _PropertyInfo.GetValue(_ReturnObject, Nothing)
                ' Through a property the index must be numeric, applied by late-bound default
                ' member access.
                If Not String.IsNullOrEmpty(_ObjectNameStringArrayIndex) Then _ReturnObject = _ReturnObject(Convert.ToInt32(_ObjectNameStringArrayIndex))
            Else
                _ReturnObject = _FieldInfo.GetValue(_ReturnObject)
                ' Through a field, a non-numeric index is used as a string key.
                If Not String.IsNullOrEmpty(_ObjectNameStringArrayIndex) Then _ReturnObject = If(IsNumeric(_ObjectNameStringArrayIndex), _ReturnObject(Convert.ToInt32(_ObjectNameStringArrayIndex)), _ReturnObject(_ObjectNameStringArrayIndex))
            End If
        Next

        Return _ReturnObject

    End Function

    ''' <summary>
    ''' Spins with no sleep and no timeout, holding this call's thread until the flag is True.
    ''' </summary>
    Public Sub operation_WaitForShownEvent() Implements IRHAON_ServiceContract.operation_WaitForShownEvent
        Do
        Loop Until IsMainFormShown
    End Sub

    ''' <summary>
    ''' Resolves the component, subscribes a handler for the named public event, and optionally
    ''' raises it through the component's On method. The path's first segment picks the form state,
    ''' so the wait must use the same form index. Returns False when component, event or On method
    ''' is missing; in the last case the handler stays subscribed.
    ''' </summary>
    Public Function operation_PrepareForComponentEvent(ByVal _ComponentName As String, ByVal _EventName As String, Optional ByVal _ToRaiseEvent As Boolean = False) As Boolean Implements IRHAON_ServiceContract.operation_PrepareForComponentEvent
        Dim _ObjectNameStrings() As String = _ComponentName.Split(".")
        Dim _FormRegistryItem As FormRegistryItem = DirectCast(_FormRegistry(Convert.ToInt32(_ObjectNameStrings(0))), FormRegistryItem)

        _FormRegistryItem.Component = GetObjectValue(_ComponentName)
        If _FormRegistryItem.Component Is Nothing Then Return False

        _FormRegistryItem.EventInfo = _FormRegistryItem.Component.GetType.GetEvent(_EventName)
        If _FormRegistryItem.EventInfo Is Nothing Then Return False

        If Not _FormRegistryItem.EventWaitHandle Is Nothing Then _FormRegistryItem.EventWaitHandle.Close()
        ' Manual reset: a signal arriving before the wait begins stays set, so a quick event is
        ' not lost.
        _FormRegistryItem.EventWaitHandle = New EventWaitHandle(False, EventResetMode.ManualReset)
        _FormRegistryItem.NewEventHandler()
        _FormRegistryItem.EventInfo.AddEventHandler(_FormRegistryItem.Component, _FormRegistryItem.EventHandler)

        If _ToRaiseEvent Then
            ' Called with one plain EventArgs; an On method needing a derived type such as
            ' MouseEventArgs throws inside Form.Invoke and is caught below.
            Dim _MethodInfo As Reflection.MethodInfo = _FormRegistryItem.Component.GetType.GetMethod("On" & _EventName, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic)
            If _MethodInfo Is Nothing Then Return False

            If Not _FormRegistryItem.InvokeWorker Is Nothing Then
                _FormRegistryItem.InvokeWorker.Dispose()
                _FormRegistryItem.InvokeWorker = Nothing
            End If

            _FormRegistryItem.InvokeFailed = False
            ' Form.Invoke blocks until the UI thread has run the call, so a worker runs it and
            ' this operation returns without waiting for the raised event's handlers.
            _FormRegistryItem.InvokeWorker = New BackgroundWorker
            AddHandler _FormRegistryItem.InvokeWorker.DoWork, Sub()
                                                                  Try
                                                                      _FormRegistryItem.Form.Invoke(Sub()
                                                                                                        _MethodInfo.Invoke(_FormRegistryItem.Component, New Object() {New System.EventArgs})
                                                                                                    End Sub)
                                                                  Catch ex As Exception
                                                                      ' Signalling on failure wakes the waiter, and
                                                                      ' InvokeFailed, cleared before the worker starts,
                                                                      ' makes it report False.
                                                                      _FormRegistryItem.InvokeFailed = True
                                                                      _FormRegistryItem.EventWaitHandle.Set()
                                                                  End Try
                                                              End Sub
            _FormRegistryItem.InvokeWorker.RunWorkerAsync()
        End If

        Return True

    End Function

    ''' <summary>
    ''' Blocks until the event fires or the raise fails, refreshes accessible names, then
    ''' unsubscribes and clears the form's event state for the next Prepare. Returns False without
    ''' waiting when nothing is pending on that form.
    ''' </summary>
    Public Function operation_WaitForComponentEvent(ByVal _ComponentName As String) As Boolean Implements IRHAON_ServiceContract.operation_WaitForComponentEvent
        Dim _ObjectNameStrings() As String = _ComponentName.Split(".")
        Dim _FormRegistryItem As FormRegistryItem = DirectCast(_FormRegistry(Convert.ToInt32(_ObjectNameStrings(0))), FormRegistryItem)
        If _FormRegistryItem Is Nothing OrElse _FormRegistryItem.EventWaitHandle Is Nothing OrElse _FormRegistryItem.EventInfo Is Nothing Then Return False

        ' WaitOne with no timeout returns only True, so the result hinges on InvokeFailed.
        Dim _Result As Boolean = _FormRegistryItem.EventWaitHandle.WaitOne AndAlso Not _FormRegistryItem.InvokeFailed

        If (Not _FormRegistryItem Is Nothing) AndAlso (Not _FormRegistryItem.Form Is Nothing) Then SetAccessibleNames(_FormRegistryItem.Form)
        _FormRegistryItem.EventInfo.RemoveEventHandler(_FormRegistryItem.Component, _FormRegistryItem.EventHandler)
        _FormRegistryItem.EventInfo = Nothing
        _FormRegistryItem.EventWaitHandle.Close()
        _FormRegistryItem.EventWaitHandle = Nothing
        _FormRegistryItem.EventHandler = Nothing

        Return _Result
    End Function

    ''' <summary>
    ''' Nothing gives False; a value of incompatible type throws InvalidCastException, returned to
    ''' the client as a fault.
    ''' </summary>
    Public Function operation_GetObjectValue_bool(ByVal _ObjectName As String) As Boolean Implements IRHAON_ServiceContract.operation_GetObjectValue_bool
        Return CBool(GetObjectValue(_ObjectName))

    End Function

    Public Function operation_GetObjectValue_double(ByVal _ObjectName As String) As Double Implements IRHAON_ServiceContract.operation_GetObjectValue_double
        Return CDbl(GetObjectValue(_ObjectName))
    End Function

    ''' <summary>
    ''' CInt rounds halves to even: 2.5 gives 2, 3.5 gives 4.
    ''' </summary>
    Public Function operation_GetObjectValue_int(ByVal _ObjectName As String) As Integer Implements IRHAON_ServiceContract.operation_GetObjectValue_int
        Return CInt(GetObjectValue(_ObjectName))
    End Function

    ''' <summary>
    ''' Nothing stays Nothing, strings pass as is, anything else goes through ToString, so a Color
    ''' comes back as Color [Red].
    ''' </summary>
    Public Function operation_GetObjectValue_string(ByVal _ObjectName As String) As String Implements IRHAON_ServiceContract.operation_GetObjectValue_string
        Dim _ReturnValue As Object = GetObjectValue(_ObjectName)
        If _ReturnValue Is Nothing Then Return Nothing

        Dim _ReturnString As String = Nothing
        _ReturnString = TryCast(_ReturnValue, String)
        If _ReturnString Is Nothing Then _ReturnString = _ReturnValue.ToString

        Return _ReturnString
    End Function

End Class
