' Sends the crash reports stored in the bug file to the bug tracker and shows how many are
' waiting. The constructor calls LookUpReports, which counts the bug nodes to set the label and
' the send button. Sending logs in and finds the product by name. It then posts each bug node and
' removes it from the document in turn. The Finally block saves the file with the nodes that
' remain and recounts them, so reports already sent are not sent again on a later try.
Imports Bugzproxy.ProxyStructs
Imports System.Xml
Imports Bugzproxy
Imports System.ServiceModel.Description
Imports System.ServiceModel
Imports System.Threading
Imports System.Windows.Forms

Public Class SendBugReports
    ' for delays
    Private _waitHandle As New AutoResetEvent(False)

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        LookUpReports()

    End Sub

    Private Sub sendButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles sendButton.Click
        ' parse RHAONerrors.bug for bug reports
        Dim bugDoc As New XmlDocument
        Dim numReports As Integer = 0
        Me.Cursor = Cursors.WaitCursor

        Try
            bugDoc.Load(Application.StartupPath + "\RHAONerrors.bug")
            ' The total is taken before sending so the Catch message can report how many were
            ' sent: the total minus the nodes still under the root.
            numReports = bugDoc.DocumentElement.ChildNodes.Count()
            ' create a bug server
            Dim myserver As New Server("bugtracker.example")
            myserver.Login("reporter@bugtracker.example", "<password>", True)

            ' get the products
            Dim products As Product() = myserver.GetProducts(myserver.GetAccessibleProductIds)
            ' A value of -1 means no product named "DALROTO GUI" was found, which leads to the
            ' "Could not properly send" message and leaves every node in place.
            Dim prodSlot As Integer = -1
            For i As Integer = 0 To products.Length - 1
                If products(i).Name.Equals("DALROTO GUI") Then
                    prodSlot = i
                    Exit For
                End If
            Next

            ' found product, prod slot is the key! 
            If prodSlot >= 0 Then
                ' send all bugs in RHAONerrors.bug
                Dim iterator As Integer = 0
                ' Each pass takes the first node and removes it only after CreateBug returns, so a
                ' failure leaves the unsent report first for the next attempt.
                While bugDoc.DocumentElement.ChildNodes.Count() > 0
                    Dim bugNode As XmlNode = bugDoc.DocumentElement.ChildNodes.Item(0)
                    Dim bugVariables As String() = generateVariables(bugNode)
                    Dim createBugResult As CreateBugResult = products(prodSlot).CreateBug(bugVariables(0), bugVariables(1), bugVariables(2), bugVariables(3), bugVariables(4), bugVariables(5), bugVariables(6), bugVariables(7))
                    'remove bug from list
                    bugDoc.DocumentElement.RemoveChild(bugNode)
                    iterator += 1
                    ' With 2 of 4 sent, (2 / 4) * 100 gives 50; VB's / divides as floating point
                    ' before the value is assigned to the progress bar.
                    sendProgress.Value = (iterator / numReports) * 100
                End While
                Wait(1000)
                MsgBox(numReports & " Error Report(s) successfully sent.")
            Else
                MsgBox("Could not properly send Error Report.")
            End If
        Catch ex As Exception
            ' Error sending bug(s)
            MsgBox("There was an error during send operation. " & (numReports - bugDoc.DocumentElement.ChildNodes.Count()).ToString() & " Error Report(s) sent." & vbCrLf & vbCrLf & "Message: " & ex.Message)
        Finally
            ' save modified bug file
            bugDoc.Save(Application.StartupPath + "\RHAONerrors.bug")
            LookUpReports()
        End Try

        Me.Cursor = Cursors.Default
    End Sub

    Private Sub LookUpReports()
        sendProgress.Value = 0
        ' parse RHAONerrors.bug
        Dim bugDoc As XmlDocument
        Try
            bugDoc = New XmlDocument
            bugDoc.Load(Application.StartupPath + "\RHAONerrors.bug")

            ' A missing or unparsable file goes to the Catch branch and is shown the same way as
            ' zero reports.
            Select Case bugDoc.DocumentElement.ChildNodes.Count()
                Case 0
                    mainLabel.Text = "DALROTO has found 0 Error Reports." & vbCrLf & vbCrLf & "There is nothing to report at this time."
                    sendButton.Enabled = False
                Case 1
                    mainLabel.Text = "DALROTO has found 1 Error Report." & vbCrLf & vbCrLf & "Would you like to send it in now?"
                    sendButton.Enabled = True
                Case Is > 1
                    mainLabel.Text = "DALROTO has found " & bugDoc.DocumentElement.ChildNodes.Count() & " Error Report(s)." & vbCrLf & vbCrLf & "Would you like to send them in now?"
                    sendButton.Enabled = True
            End Select
        Catch ex As Exception
            mainLabel.Text = "DALROTO has found 0 Error Reports." & vbCrLf & vbCrLf & "There is nothing to report at this time."
            sendButton.Enabled = False
        End Try
    End Sub

    ''' <summary>
    ''' Elements are read by name, so their order in the file does not matter. A missing element
    ''' makes Item return Nothing, and reading InnerText then throws, which the send handler
    ''' catches. The index order matches the CreateBug arguments.
    ''' </summary>
    Private Function generateVariables(ByVal bugNode As XmlNode)

        Dim variables(7) As String

        variables(0) = bugNode.Item("component").InnerText
        variables(1) = bugNode.Item("version").InnerText
        variables(2) = bugNode.Item("operatingSystem").InnerText
        variables(3) = bugNode.Item("platform").InnerText
        variables(4) = bugNode.Item("summary").InnerText
        variables(5) = bugNode.Item("description").InnerText
        variables(6) = bugNode.Item("priority").InnerText
        variables(7) = bugNode.Item("severity").InnerText

        generateVariables = variables
    End Function

    ''' <summary>
    ''' WaitOne blocks the UI thread for the timeout in milliseconds unless the event is signaled; a
    ''' zero or negative timeout skips the wait.
    ''' </summary>
    Private Sub Wait(ByVal theTimeout As Integer)
        If theTimeout > 0 Then
            _waitHandle.WaitOne(theTimeout, False)
        End If
    End Sub

End Class
