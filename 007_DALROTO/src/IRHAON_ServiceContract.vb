Imports System.ServiceModel

''' <summary>
''' Operations served over net.tcp by DALROTO_Service; a client calls
''' operation_PrepareForComponentEvent, then operation_WaitForComponentEvent with a path starting
''' with the same form index.
''' </summary>
<ServiceContract()> _
Public Interface IRHAON_ServiceContract
    
    <OperationContract()> _
    Sub operation_WaitForShownEvent()

    <OperationContract()> _
    Function operation_PrepareForComponentEvent(ByVal _ComponentName As String, ByVal _EventName As String, Optional ByVal _ToRaiseEvent As Boolean = False) As Boolean

    <OperationContract()> _
    Function operation_WaitForComponentEvent(ByVal _ComponentName As String) As Boolean

    ''' <summary>
    ''' The four getters share one path syntax and differ only in how the resolved value is
    ''' converted.
    ''' </summary>
    <OperationContract()> _
    Function operation_GetObjectValue_bool(ByVal _ObjectName As String) As Boolean
    <OperationContract()> _
    Function operation_GetObjectValue_double(ByVal _ObjectName As String) As Double
    <OperationContract()> _
    Function operation_GetObjectValue_int(ByVal _ObjectName As String) As Integer
    <OperationContract()> _
    Function operation_GetObjectValue_string(ByVal _ObjectName As String) As String

End Interface
