' Stand-in for the bug tracker (a Bugzilla server) that DALROTO's crash reports go to: an XML-RPC
' endpoint on http://127.0.0.1:<port>/xmlrpc.cgi answering the four calls the Bugzproxy stand-in
' makes. User.login accepts any user with a password and sets a login cookie; the products are
' given at start (by default the one DALROTO reports to, "DALROTO GUI"); Bug.create, for a logged-in
' user, needs a known product, a component, a version and a summary, keeps the bug and returns its
' number. Nothing is stored on disk: `mono BugTracker.exe [port]` prints each bug it receives, and
' a test starts `New BugTracker.Tracker(port).Start()` and reads `Bugs`.

Imports System.IO
Imports System.Net
Imports System.Threading
Imports Bugzproxy

Public Class Tracker
    Private ReadOnly Listener As New HttpListener
    Private ReadOnly Products As String()
    ''' <summary>The bugs created so far, each the struct of Bug.create plus its "id".</summary>
    Public ReadOnly Bugs As New List(Of Dictionary(Of String, Object))
    Public Event BugCreated(ByVal bug As Dictionary(Of String, Object))

    Public Sub New(ByVal port As Integer, ByVal ParamArray products As String())
        Listener.Prefixes.Add("http://127.0.0.1:" & port & "/")
        Me.Products = If(products.Length > 0, products, New String() {"DALROTO GUI"})
    End Sub

    Public Sub Start()
        Listener.Start()
        Dim loopThread As New Thread(AddressOf Serve) With {.IsBackground = True}
        loopThread.Start()
    End Sub

    Public Sub [Stop]()
        Listener.Close()
    End Sub

    Private Sub Serve()
        Try
            Do
                Dim context As HttpListenerContext = Listener.GetContext()
                Dim reply As String
                Try
                    Dim method As String = ""
                    Dim args As Dictionary(Of String, Object)
                    Using reader As New StreamReader(context.Request.InputStream)
                        args = CType(XmlRpc.ReadCall(reader.ReadToEnd(), method), Dictionary(Of String, Object))
                    End Using
                    reply = XmlRpc.MethodResponse(Answer(method, args, context))
                Catch ex As Exception
                    reply = XmlRpc.Fault(32000, ex.Message)
                End Try
                Dim bytes As Byte() = Text.Encoding.UTF8.GetBytes(reply)
                context.Response.ContentType = "text/xml"
                context.Response.OutputStream.Write(bytes, 0, bytes.Length)
                context.Response.Close()
            Loop
        Catch ex As Exception When TypeOf ex Is HttpListenerException OrElse TypeOf ex Is ObjectDisposedException
            ' Stop closed the listener.
        End Try
    End Sub

    Private Function Answer(ByVal method As String, ByVal args As Dictionary(Of String, Object), ByVal context As HttpListenerContext) As Dictionary(Of String, Object)
        Select Case method
            Case "User.login"
                If String.IsNullOrEmpty(CStr(args("login"))) Or String.IsNullOrEmpty(CStr(args("password"))) Then Throw New Exception("The username or password you entered is not valid.")
                context.Response.SetCookie(New Cookie("Bugzilla_login", "1"))
                Return New Dictionary(Of String, Object) From {{"id", 1}}
            Case "Product.get_accessible_products"
                Return New Dictionary(Of String, Object) From {{"ids", Enumerable.Range(1, Products.Length).Cast(Of Object).ToArray()}}
            Case "Product.get"
                Dim found = CType(args("ids"), Object()).Select(Function(id) CInt(id)).Where(Function(id) id >= 1 And id <= Products.Length)
                Return New Dictionary(Of String, Object) From {{"products", found.Select(Function(id) CObj(New Dictionary(Of String, Object) From {{"id", id}, {"name", Products(id - 1)}})).ToArray()}}
            Case "Bug.create"
                If context.Request.Cookies("Bugzilla_login") Is Nothing Then Throw New Exception("You must log in before using this part of Bugzilla.")
                If Not Products.Contains(CStr(args("product"))) Then Throw New Exception("There is no product named '" & CStr(args("product")) & "'.")
                For Each field As String In {"component", "version", "summary"}
                    If Not args.ContainsKey(field) OrElse CStr(args(field)) = "" Then Throw New Exception("You must enter a " & field & " for this bug.")
                Next
                SyncLock Bugs
                    args("id") = Bugs.Count + 1
                    Bugs.Add(args)
                End SyncLock
                RaiseEvent BugCreated(args)
                Return New Dictionary(Of String, Object) From {{"id", args("id")}}
        End Select
        Throw New Exception("The method '" & method & "' was not found.")
    End Function
End Class

Module Program
    Sub Main(ByVal args As String())
        Dim port As Integer = If(args.Length > 0, Integer.Parse(args(0)), 8089)
        Dim tracker As New Tracker(port)
        AddHandler tracker.BugCreated, Sub(bug) Console.WriteLine("Bug " & CStr(bug("id")) & ": " & CStr(bug("summary")) & " (" & CStr(bug("product")) & ", " & CStr(bug("version")) & ")")
        tracker.Start()
        Console.WriteLine("Bug tracker on http://127.0.0.1:" & port & "/xmlrpc.cgi; set BUGZPROXY_SERVER=127.0.0.1:" & port)
        Thread.Sleep(Timeout.Infinite)
    End Sub
End Module
