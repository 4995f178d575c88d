' Stand-in for the outside Bugzproxy library, a client of a Bugzilla bug tracker's XML-RPC
' interface, written from what DALROTO's crash report (ReportBug) and saved-report sender
' (SendBugReports) call: Server(host), Login, GetAccessibleProductIds, GetProducts, Product.Name
' and Product.CreateBug. Each call is one XML-RPC request (User.login,
' Product.get_accessible_products, Product.get, Bug.create) posted to http://<server>/xmlrpc.cgi,
' with the login cookie kept for the calls after it. The server address is a setting: the
' environment variable BUGZPROXY_SERVER (host[:port]) replaces the host the caller names; on this
' machine it points at the stand-in tracker (stubs/BugTracker). A tracker that does not answer,
' or answers with a fault, makes the call throw.

Imports System.IO
Imports System.Net

''' <summary>
''' A bug tracker; the calls go to it in the order the callers make them.
''' </summary>
Public Class Server
    Private ReadOnly Url As String
    Private ReadOnly Cookies As New CookieContainer

    Public Sub New(ByVal host As String)
        Dim setting As String = Environment.GetEnvironmentVariable("BUGZPROXY_SERVER")
        If Not String.IsNullOrEmpty(setting) Then host = setting
        Url = "http://" & host & "/xmlrpc.cgi"
    End Sub

    ''' <summary>
    ''' Returns the user's id; the tracker's login cookie goes with every later call.
    ''' </summary>
    Public Function Login(ByVal user As String, ByVal password As String, ByVal remember As Boolean) As Integer
        Dim args As New Dictionary(Of String, Object) From {{"login", user}, {"password", password}, {"remember", remember}}
        Return CInt(Invoke("User.login", args)("id"))
    End Function

    Public Function GetAccessibleProductIds() As Integer()
        Dim ids As Object() = CType(Invoke("Product.get_accessible_products", New Dictionary(Of String, Object))("ids"), Object())
        Return ids.Select(Function(id) CInt(id)).ToArray()
    End Function

    Public Function GetProducts(ByVal ids As Integer()) As Product()
        Dim args As New Dictionary(Of String, Object) From {{"ids", ids.Cast(Of Object).ToArray()}}
        Dim products As Object() = CType(Invoke("Product.get", args)("products"), Object())
        Return products.Select(Function(p) New Product(Me, CType(p, Dictionary(Of String, Object)))).ToArray()
    End Function

    ''' <summary>
    ''' Posts one method call with its struct of named arguments and returns the struct the tracker
    ''' answers; a fault answer throws with the tracker's message.
    ''' </summary>
    Friend Function Invoke(ByVal method As String, ByVal args As Dictionary(Of String, Object)) As Dictionary(Of String, Object)
        Dim request As HttpWebRequest = CType(WebRequest.Create(Url), HttpWebRequest)
        request.Method = "POST"
        request.ContentType = "text/xml"
        request.CookieContainer = Cookies
        request.Timeout = 10000
        Using body As New StreamWriter(request.GetRequestStream())
            body.Write(XmlRpc.MethodCall(method, args))
        End Using
        Using response As WebResponse = request.GetResponse(), reader As New StreamReader(response.GetResponseStream())
            Return CType(XmlRpc.ReadResponse(reader.ReadToEnd()), Dictionary(Of String, Object))
        End Using
    End Function
End Class

''' <summary>
''' A product of the tracker, as Product.get lists it.
''' </summary>
Public Class Product
    Private ReadOnly Tracker As Server
    Public ReadOnly Property Id As Integer
    Public ReadOnly Property Name As String

    Friend Sub New(ByVal tracker As Server, ByVal fields As Dictionary(Of String, Object))
        Me.Tracker = tracker
        Id = CInt(fields("id"))
        Name = CStr(fields("name"))
    End Sub

    Public Function CreateBug(ByVal component As String, ByVal version As String, ByVal operatingSystem As String, ByVal platform As String,
                              ByVal summary As String, ByVal description As String, ByVal priority As String, ByVal severity As String) As ProxyStructs.CreateBugResult
        Dim args As New Dictionary(Of String, Object) From {
            {"product", Name}, {"component", component}, {"version", version}, {"op_sys", operatingSystem}, {"platform", platform},
            {"summary", summary}, {"description", description}, {"priority", priority}, {"severity", severity}}
        Return New ProxyStructs.CreateBugResult With {.id = CInt(Tracker.Invoke("Bug.create", args)("id"))}
    End Function
End Class

Namespace ProxyStructs
    Public Structure CreateBugResult
        ''' <summary>The new bug's number.</summary>
        Public id As Integer
    End Structure
End Namespace

''' <summary>
''' XML-RPC messages: a call with one struct parameter, a response with one value, a fault.
''' Values are String, Integer, Boolean, Object() (array) and Dictionary(Of String, Object)
''' (struct).
''' </summary>
Public Module XmlRpc
    Public Function MethodCall(ByVal method As String, ByVal args As Dictionary(Of String, Object)) As String
        Return New XElement("methodCall", New XElement("methodName", method),
                            New XElement("params", New XElement("param", ToValue(args)))).ToString()
    End Function

    Public Function MethodResponse(ByVal result As Object) As String
        Return New XElement("methodResponse", New XElement("params", New XElement("param", ToValue(result)))).ToString()
    End Function

    Public Function Fault(ByVal code As Integer, ByVal message As String) As String
        Dim details As New Dictionary(Of String, Object) From {{"faultCode", code}, {"faultString", message}}
        Return New XElement("methodResponse", New XElement("fault", ToValue(details))).ToString()
    End Function

    ''' <summary>
    ''' The method name and the first parameter of a call.
    ''' </summary>
    Public Function ReadCall(ByVal xml As String, ByRef method As String) As Object
        Dim root As XElement = XElement.Parse(xml)
        method = root.Element("methodName").Value
        Dim first As XElement = root.Descendants("param").FirstOrDefault()
        Return If(first Is Nothing, New Dictionary(Of String, Object), FromValue(first.Element("value")))
    End Function

    Public Function ReadResponse(ByVal xml As String) As Object
        Dim root As XElement = XElement.Parse(xml)
        If root.Element("fault") IsNot Nothing Then
            Dim details = CType(FromValue(root.Element("fault").Element("value")), Dictionary(Of String, Object))
            Throw New Exception(CStr(details("faultString")))
        End If
        Return FromValue(root.Element("params").Element("param").Element("value"))
    End Function

    Private Function ToValue(ByVal value As Object) As XElement
        If TypeOf value Is Dictionary(Of String, Object) Then
            Return New XElement("value", New XElement("struct",
                From member In CType(value, Dictionary(Of String, Object))
                Select New XElement("member", New XElement("name", member.Key), ToValue(member.Value))))
        ElseIf TypeOf value Is Object() Then
            Return New XElement("value", New XElement("array", New XElement("data", CType(value, Object()).Select(AddressOf ToValue))))
        ElseIf TypeOf value Is Integer Then
            Return New XElement("value", New XElement("int", value))
        ElseIf TypeOf value Is Boolean Then
            Return New XElement("value", New XElement("boolean", If(CBool(value), 1, 0)))
        End If
        Return New XElement("value", New XElement("string", CStr(value)))
    End Function

    Private Function FromValue(ByVal value As XElement) As Object
        Dim typed As XElement = value.Elements().FirstOrDefault()
        If typed Is Nothing Then Return value.Value
        Select Case typed.Name.LocalName
            Case "struct"
                Return typed.Elements("member").ToDictionary(Function(m) m.Element("name").Value, Function(m) FromValue(m.Element("value")))
            Case "array"
                Return typed.Element("data").Elements("value").Select(AddressOf FromValue).ToArray()
            Case "int", "i4"
                Return Integer.Parse(typed.Value)
            Case "boolean"
                Return typed.Value = "1"
        End Select
        Return typed.Value
    End Function
End Module
