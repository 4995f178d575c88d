Imports System.ComponentModel
Imports System.Net
Imports System.IO
Imports System.Threading

Public Class FirmwareFetcher

    ''' <summary>
    ''' Remote paths from the server root for DSP and microcontroller firmware. BuildFetchList fills
    ''' them, then CleanLists and CompareLists prune them until only files to download remain.
    ''' </summary>
    Private dspFetchList As New List(Of String)
    Private microFetchList As New List(Of String)

    ''' <summary>
    ''' Bare file names found in the local firmware folders. CompareLists drops any remote path
    ''' containing one of these names.
    ''' </summary>
    Private dspList As New List(Of String)
    Private microList As New List(Of String)

    ' the FirmwareServer setting of DALROTO.exe.config (127.0.0.1 for the stand-in server)
    Private ReadOnly rhServer As String = My.Settings.FirmwareServer

    Private worker As BackgroundWorker
    ''' <summary>
    ''' Running progress value shared across recursive BuildFetchList calls. Fetch sets it to 0
    ''' before the DSP scan and 50 before the micro scan.
    ''' </summary>
    Private percent As Integer

    ''' <summary>
    ''' Nothing in this class signals this handle, so WaitOne always runs for its full timeout and
    ''' acts as a pause.
    ''' </summary>
    Private _waitHandle As New AutoResetEvent(False)

    ''' <summary>
    ''' DoWork handler, so sender must be a BackgroundWorker that reports progress. Local lists are
    ''' built first, then remote lists, then CleanLists runs before CompareLists. Downloads run only
    ''' if something remains. A WebException while scanning or downloading shows a message and ends
    ''' the work.
    ''' </summary>
    Sub Fetch(ByVal sender As Object, ByVal e As DoWorkEventArgs)
        worker = sender

        ' Build local lists
        worker.ReportProgress(0, "Scanning Local Repositories")
        ' The folder begins with a backslash because it is appended directly to
        ' Application.StartupPath.
        BuildLocalList(dspList, "\DSP_Firmware")

        worker.ReportProgress(50)
        Wait(500)

        BuildLocalList(microList, "\MicroC_Firmware")
        worker.ReportProgress(100)
        Wait(1000)

        ' Build network lists
        Try

            worker.ReportProgress(0, "Scanning Contoso Audio Repositories")
            dspFetchList.Clear()

            percent = 0
            BuildFetchList(dspFetchList, "/Software/DALROTO/DSP_Firmware/")

            worker.ReportProgress(50)

            microFetchList.Clear()

            percent = 50
            BuildFetchList(microFetchList, "/Software/DALROTO/MicroC_Firmware/")

            worker.ReportProgress(100)
            Wait(1000)

        Catch ex As WebException
            MsgBox("There was an error connecting to " & rhServer & ". Please check your network or settings and try again.", MsgBoxStyle.MsgBoxSetForeground)
            Exit Sub
        End Try

        ' Compare lists to find fetch list
        CleanLists()
        CompareLists()
        ' Both lists are empty when every remote .bin/.hex file already matches a local name, or
        ' when the server held none.
        If dspFetchList.Count = 0 And microFetchList.Count = 0 Then
            MsgBox("No files to download.", MsgBoxStyle.MsgBoxSetForeground)
            Exit Sub
        End If

        ' Download files
        Try
            worker.ReportProgress(0, "Downloading new files")
            DownloadFiles()
            worker.ReportProgress(100)
            Wait(1000)
            MsgBox("Download complete.", MsgBoxStyle.MsgBoxSetForeground)
        Catch ex As WebException
            MsgBox("There was an error downloading from " & rhServer & ". Please check your network or settings and try again.", MsgBoxStyle.MsgBoxSetForeground)
            Exit Sub
        End Try

    End Sub

    ''' <summary>
    ''' A missing folder is created first, so it yields an empty list rather than an exception from
    ''' GetFiles.
    ''' </summary>
    Private Sub BuildLocalList(ByRef localList As List(Of String), ByVal folder As String)
        localList.Clear()

        If Not Directory.Exists(Application.StartupPath & folder) Then
            Directory.CreateDirectory(Application.StartupPath & folder)
        End If

        Dim files() As String = Directory.GetFiles(Application.StartupPath & folder)
        For Each myFileName As String In files
            Try
                localList.Add(Path.GetFileName(myFileName))
            Catch
            End Try
        Next

    End Sub

    ''' <summary>
    ''' Walks an FTP folder recursively, splitting each listing line on spaces. Field 2 is
    ''' "&lt;DIR&gt;" for folders, and fields 3 onward are the name. Folders named archive, in any
    ''' letter case, are skipped.
    ''' </summary>
    Private Sub BuildFetchList(ByRef fetchList As List(Of String), Optional ByVal folder As String = "/")
        Dim files As List(Of String) = GetFileListDetails(folder)

        For Each myFile As String In files
            ' Progress goes from 99 back to 1, so a long listing cycles the bar without passing
            ' 100. The value carries across recursion because it is a field.
            percent += 1
            If percent = 100 Then
                percent = 1
            End If
            worker.ReportProgress(percent)

            Dim s() As String = myFile.Split(" ".ToCharArray(), StringSplitOptions.RemoveEmptyEntries)

            If s(2).Equals("<DIR>") Then
                ' Is directory
                Dim folderName As String = s(3)
                If Not folderName.ToLower.Equals("archive") Then

                    For i As Integer = 4 To (s.Length - 1)
                        ' Folder name words are rejoined with %20 because the result becomes part
                        ' of an FTP URI. For example, fields "New" and "Builds" recurse into
                        ' folder & "New%20Builds/".
                        folderName &= "%20" & s(i)
                    Next

                    BuildFetchList(fetchList, folder & folderName & "/")
                End If
            Else
                ' Is file
                Dim fileName As String = s(3)
                For i As Integer = 4 To (s.Length - 1)
                    fileName &= " " & s(i)
                Next
                ' Stored as a full remote path: folder "/Software/DALROTO/DSP_Firmware/" and file
                ' "a.bin" give "/Software/DALROTO/DSP_Firmware/a.bin".
                fetchList.Add(folder & fileName)
            End If

        Next

    End Sub

    Private Function GetFileListDetails(Optional ByRef folder As String = "/") As List(Of String)
        Dim fileList As New List(Of String)

        Dim request As FtpWebRequest = FtpWebRequest.Create(New Uri("ftp://" & rhServer & folder))
        request.Method = WebRequestMethods.Ftp.ListDirectoryDetails

        Dim response As WebResponse = request.GetResponse()
        Dim reader As New StreamReader(response.GetResponseStream())
        Dim line As String = reader.ReadLine()
        While (line IsNot Nothing)
            fileList.Add(line)
            line = reader.ReadLine()
        End While

        reader.Close()
        response.Close()

        Return fileList

    End Function

    ''' <summary>
    ''' DSP paths must contain ".bin" and micro paths ".hex". The index advances only when nothing
    ''' is removed, because RemoveAt shifts later items down.
    ''' </summary>
    Private Sub CleanLists()
        Dim i As Integer = 0
        While i < dspFetchList.Count
            If Not dspFetchList(i).Contains(".bin") Then
                dspFetchList.RemoveAt(i)
            Else
                i += 1
            End If
        End While

        i = 0
        While i < microFetchList.Count
            If Not microFetchList(i).Contains(".hex") Then
                microFetchList.RemoveAt(i)
            Else
                i += 1
            End If
        End While
    End Sub

    Private Sub CompareLists()
        For Each firmwareFile As String In dspList
            Dim i As Integer = 0
            While i < dspFetchList.Count
                ' Substring test against the whole remote path. For example, local "a.bin" removes
                ' ".../DSP_Firmware/a.bin" wherever that file sits in the remote tree.
                If dspFetchList(i).Contains(firmwareFile) Then
                    dspFetchList.RemoveAt(i)
                Else
                    i += 1
                End If
            End While
        Next

        For Each firmwareFile As String In microList
            Dim i As Integer = 0
            While i < microFetchList.Count
                If microFetchList(i).Contains(firmwareFile) Then
                    microFetchList.RemoveAt(i)
                Else
                    i += 1
                End If
            End While
        Next
    End Sub

    Private Sub DownloadFiles()
        ' Double keeps count / total from truncating, so 1 of 4 files reports 25. Total is nonzero
        ' here because Fetch exits earlier when both lists are empty.
        Dim total As Double = dspFetchList.Count + microFetchList.Count
        Dim count As Double = 0

        For Each firmwareFile As String In dspFetchList
            ' Progress is reported before each download, so the last file shows (total-1)/total.
            ' Fetch reports 100 afterwards.
            worker.ReportProgress(CInt((count / total) * 100))
            count += 1
            Download(Application.StartupPath & "\DSP_Firmware", firmwareFile)
        Next

        For Each firmwareFile As String In microFetchList
            worker.ReportProgress(CInt((count / total) * 100))
            count += 1
            Download(Application.StartupPath & "\MicroC_Firmware", firmwareFile)
        Next
    End Sub

    Private Sub Download(ByVal filePath As String, ByVal fileName As String)
        Dim f() As String
        Dim shortFileName As String = ""
        ' Keeps the last path segment as the local name. For example,
        ' "/Software/DALROTO/DSP_Firmware/v2/a.bin" is saved as a.bin directly in the target
        ' folder.
        f = fileName.Split("/".ToCharArray(), StringSplitOptions.RemoveEmptyEntries)
        If f.Length > 1 Then
            shortFileName = f(f.Length - 1)
        End If

        ' FileMode.Create replaces any existing file with the same name.
        Dim outputStream As New FileStream(filePath & "\" & shortFileName, FileMode.Create)

        Dim request As FtpWebRequest = FtpWebRequest.Create(New Uri("ftp://" & rhServer & fileName))
        request.Method = WebRequestMethods.Ftp.DownloadFile

        ' Binary transfer mode keeps firmware bytes unchanged.
        request.UseBinary = True

        Dim response As FtpWebResponse = request.GetResponse()
        Dim reader As Stream = response.GetResponseStream()

        Dim bufferSize As Integer = 2048
        Dim buffer(bufferSize) As Byte
        Dim readCount As Integer

        readCount = reader.Read(buffer, 0, bufferSize)

        ' Copies in chunks until Read returns 0 at the end of the stream.
        While readCount > 0
            outputStream.Write(buffer, 0, readCount)
            readCount = reader.Read(buffer, 0, bufferSize)
        End While

        reader.Close()
        outputStream.Close()
        response.Close()
    End Sub

    ''' <summary>
    ''' Blocks the worker thread, not the UI, for theTimeout milliseconds. Zero or negative values
    ''' return at once.
    ''' </summary>
    Private Sub Wait(ByVal theTimeout As Integer)
        If theTimeout > 0 Then
            _waitHandle.WaitOne(theTimeout, False)
        End If
    End Sub

End Class
