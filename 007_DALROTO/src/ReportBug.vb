Imports System.Windows.Forms
Imports Bugzproxy.ProxyStructs
Imports System.Xml
Imports Bugzproxy
Imports System.Text
Imports System.ServiceModel.Description
Imports System.ServiceModel
''' <summary>
''' Crash dialog. It either submits this one report now or appends it to RHAONerrors.bug for
''' SendBugReports to send later.
''' </summary>
Public Class ReportBug
    ' contains information about the crash
    Private except As Exception

    ' version -- pulled from the About page
    Private version As String

    ''' <summary>
    ''' The exception supplies the summary and the type, message and stack trace in the description.
    ''' </summary>
    Public Sub New(ByVal e As Exception)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        except = e
    End Sub

    Private Sub ReportBug_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' set version                        
        Dim about As AboutDALROTO = New AboutDALROTO                                            ' DALROTO 1.0-beta (build/1.00.47) (Developer)
        ' Takes the second word without its leading "v". A third word not starting with "(" is
        ' appended after a space. For example, "DALROTO v2.1.5 (64-bit)" gives "2.1.5". The label
        ' needs at least three words, or Load throws.
        version = about.VersionLabel.Text.Split(New String() {" "}, StringSplitOptions.RemoveEmptyEntries)(1).Substring(1)
        If Not about.VersionLabel.Text.Split(New String() {" "}, StringSplitOptions.RemoveEmptyEntries)(2).StartsWith("(") Then
            version += " " + about.VersionLabel.Text.Split(New String() {" "}, StringSplitOptions.RemoveEmptyEntries)(2)      ' add BUILD or VERSION letters
        End If
        ' The About form is created only to read its label.
        about.Dispose()
    End Sub

    Private Sub submitButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles submitButton.Click
        ' save/submit error file here
        Me.Cursor = Cursors.WaitCursor

        Try
            ' create a bug server
            Dim myserver As New Server("bugtracker.example")
            myserver.Login("reporter@bugtracker.example", "<password>", True)

            ' get the products
            Dim products As Product() = myserver.GetProducts(myserver.GetAccessibleProductIds)
            Dim prodSlot As Integer = -1
            For i As Integer = 0 To products.Length - 1
                ' An exact, case-sensitive name match. If no product matches, nothing is sent and
                ' the user is told.
                If products(i).Name.Equals("DALROTO GUI") Then
                    prodSlot = i
                    Exit For
                End If
            Next

            ' found product, prod slot is the key! 
            If prodSlot >= 0 Then
                ' With product slot, create bug and get created bug object
                Dim bugVariables As String() = generateVariables()
                ' The window closes only after a successful send. On any failure it stays open, so
                ' the report can still be saved.
                Dim createBugResult As CreateBugResult = products(prodSlot).CreateBug(bugVariables(0), bugVariables(1), bugVariables(2), bugVariables(3), bugVariables(4), bugVariables(5), bugVariables(6), bugVariables(7))
                MsgBox("Error Report sent successfully.", MsgBoxStyle.MsgBoxSetForeground)
                ' close window
                Me.Close()
            Else
                MsgBox("Could not properly send Error Report.", MsgBoxStyle.MsgBoxSetForeground)
            End If


        Catch ex As Exception
            MsgBox("Error occurred sending Report:" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.MsgBoxSetForeground)
        End Try

        Me.Cursor = Cursors.Default
    End Sub

    Private Sub saveButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles saveButton.Click
        ' save file here
        Me.Cursor = Cursors.WaitCursor
        Dim xmlfile As XmlTextWriter

        ' if RHAONerrors.bug doesn't exist, create it
        If Not System.IO.File.Exists(Application.StartupPath() & "\RHAONerrors.bug") Then
            ' use writer to make base file
            xmlfile = New XmlTextWriter(Application.StartupPath() & "\RHAONerrors.bug", System.Text.Encoding.UTF8)
            xmlfile.WriteStartDocument()
            xmlfile.WriteStartElement("bugzilla")
            xmlfile.WriteAttributeString("urlbase", "http://bugtracker.example")
            xmlfile.WriteAttributeString("maintainer", "maintainer@bugtracker.example")
            xmlfile.WriteEndElement()
            xmlfile.Close()
        End If

        ' set up xmldocument
        Dim bugDoc As New XmlDocument
        Dim elmRoot As XmlElement
        Dim elmNewInfo As XmlElement

        ' open the bug report
        Try
            Dim variables As String() = generateVariables()
            bugDoc.Load(Application.StartupPath() & "\RHAONerrors.bug")

            ' create bug node
            elmRoot = bugDoc.CreateElement("bug")

            ' component node
            elmNewInfo = bugDoc.CreateElement("component")
            ' Element names must match those SendBugReports.generateVariables reads by name. The
            ' order of the elements does not matter to it.
            elmNewInfo.InnerText = variables(0) 'component
            elmRoot.AppendChild(elmNewInfo)

            ' version node
            elmNewInfo = bugDoc.CreateElement("version")
            elmNewInfo.InnerText = variables(1) 'version
            elmRoot.AppendChild(elmNewInfo)

            ' operating system node
            elmNewInfo = bugDoc.CreateElement("operatingSystem")
            elmNewInfo.InnerText = variables(2) 'operatingsystem
            elmRoot.AppendChild(elmNewInfo)

            ' platform node
            elmNewInfo = bugDoc.CreateElement("platform")
            elmNewInfo.InnerText = variables(3) 'platform
            elmRoot.AppendChild(elmNewInfo)

            ' summary node
            elmNewInfo = bugDoc.CreateElement("summary")
            elmNewInfo.InnerText = variables(4) 'summary
            elmRoot.AppendChild(elmNewInfo)

            ' description node
            elmNewInfo = bugDoc.CreateElement("description")
            elmNewInfo.InnerText = variables(5) 'description
            elmRoot.AppendChild(elmNewInfo)

            ' priority node
            elmNewInfo = bugDoc.CreateElement("priority")
            elmNewInfo.InnerText = variables(6) 'priority
            elmRoot.AppendChild(elmNewInfo)

            ' severity node
            elmNewInfo = bugDoc.CreateElement("severity")
            elmNewInfo.InnerText = variables(7) 'severity
            elmRoot.AppendChild(elmNewInfo)

            ' append new bug node at end of bugzilla node
            bugDoc.DocumentElement.AppendChild(elmRoot)

            ' save bug info to SAVELOCATION
            bugDoc.Save(Application.StartupPath() & "\RHAONerrors.bug")
            MessageBox.Show("Error Report saved successfully. Saved reports can be sent via clicking Help > Send Error Report(s)")
            ' Closes only after the file was saved. A failure keeps the dialog open.
            Me.Close()
        Catch ex As Exception
            MsgBox("Error occurred saving Report:" & vbCrLf & vbCrLf & ex.Message)
        End Try

        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Index order is component, version, OS, platform, summary, description, priority, severity.
    ''' This matches CreateBug and the saved element names.
    ''' </summary>
    Private Function generateVariables() As String()

        Dim variables(7) As String

        ' component
        variables(0) = "Software Operation"

        ' operating system, add in the appropriate service pack
        ' see http://www.codeproject.com/Articles/10259/Enumerating-Windows-Versions for further information
        Dim operatingsystem As String = "Windows XP"
        Dim osVersion As OperatingSystem = Environment.OSVersion
        Dim versionNumber As String = osVersion.Version.Major & "." & osVersion.Version.Minor
        ' Only major.minor 6.0 and 6.1 are recognised. Any other value keeps "Windows XP".
        Select Case versionNumber
            Case "6.0"
                ' Windows Vista
                operatingsystem = "Windows Vista"
            Case "6.1"
                ' Windows 7
                operatingsystem = "Windows 7"
        End Select

        If Not operatingsystem.Contains("XP") Then
            ' IntPtr.Size reflects the running process, so a 32-bit process on 64-bit Windows
            ' reports 32-bit.
            If IntPtr.Size > 4 Then
                operatingsystem += " 64-bit"
            Else
                operatingsystem += " 32-bit"
            End If
        End If

        variables(1) = version

        variables(2) = operatingsystem

        ' platform, laptop by default
        variables(3) = "Laptop (Please describe)"

        ' exception type as title
        variables(4) = "Crash Report (" & except.GetType.ToString & ")"

        ' description
        variables(5) = ""
        ' if user inputs information, add it in. If not, skip it.
        If nameBox.Text <> "" Or emailBox.Text <> "" Or descriptionBox.Text <> "" Then
            ' All three contact lines are written when any one field is filled. For example, an
            ' email alone still produces an empty "Name: " line.
            variables(5) += "Name: " & nameBox.Text & vbCrLf
            variables(5) += "Email: " & emailBox.Text & vbCrLf
            variables(5) += "Description: " & descriptionBox.Text & vbCrLf & vbCrLf
        End If
        ' Exception details are always included, even with no user input.
        variables(5) += "Exception Type: " & except.GetType.ToString & vbCrLf
        variables(5) += "Message: " & except.Message & vbCrLf
        variables(5) += "Stack Trace:" & vbCrLf & except.StackTrace & vbCrLf

        ' priority
        variables(6) = "Routine Maintenance"

        ' severity
        variables(7) = "normal"

        generateVariables = variables
    End Function
End Class
