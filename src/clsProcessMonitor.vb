Imports System.IO
Imports System.Drawing.Imaging

''' <summary>
''' Watches the foreground program and the clipboard for frmMain, builds the launcher list and
''' starts programs from it. Made on the UI thread; the clipboard calls must stay on it (STA).
''' </summary>
Public Class clsProcessMonitor

    Public Event SendAppIconForPath(ByVal appList As List(Of HashMap))
    Public Event gotAppChange(ByVal pID As Integer, ByVal appName As String, ByVal appDescription As String, ByVal appPath As String)
    Public Event gotClipboardChange(ByVal text As String)

    Private Declare Function GetForegroundWindow Lib "user32" () As IntPtr

    ''' <summary>
    ''' The process last reported by gotAppChange, -1 before the first report.
    ''' </summary>
    Private lastProcessID As Integer = -1
    Private refreshRequested As Boolean
    ''' <summary>
    ''' The last list sent by sendApplicationList. RUNPROGRAM names its entries by AppKey.
    ''' </summary>
    Private lastAppList As New List(Of HashMap)
    Private lastClipboardText As String = ""

    ''' <summary>
    ''' Raises gotAppChange for the foreground window's process when it is not the one last
    ''' reported, or when requestRefresh was called. Without user32 (Mono) nothing is raised.
    ''' </summary>
    Public Sub checkForegroundApplication()
        Try
            Dim processID As IntPtr
            GetWindowThreadProcessId(GetForegroundWindow(), processID)
            Dim pID As Integer = processID.ToInt32()
            If pID = 0 Then Return
            If pID = lastProcessID And Not refreshRequested Then Return

            Dim foreground As Process = Process.GetProcessById(pID)
            Dim appPath As String = ""
            Dim appDescription As String = ""
            ' Another user's or an elevated process cannot be opened; it is reported by name only.
            Try
                appPath = foreground.MainModule.FileName
                appDescription = FileVersionInfo.GetVersionInfo(appPath).FileDescription
                If appDescription Is Nothing Then appDescription = ""
            Catch ex As Exception
            End Try

            lastProcessID = pID
            refreshRequested = False
            RaiseEvent gotAppChange(pID, foreground.ProcessName, appDescription, appPath)
        Catch ex As Exception
            writeDebugLog("checkForegroundApplication: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The next checkForegroundApplication reports the foreground program even if it is unchanged.
    ''' </summary>
    Public Sub requestRefresh()
        refreshRequested = True
    End Sub

    ''' <summary>
    ''' Starts the program at path. When isAppKey is True, path is the AppKey of an entry in the
    ''' last list sent, and that entry's Path is started; an unknown key starts nothing.
    ''' </summary>
    Public Sub runProgram(ByVal path As String, ByVal isAppKey As Boolean)
        If isAppKey Then
            Dim appKey As String = path
            path = ""
            For Each app As HashMap In lastAppList
                If CStr(app("AppKey")) = appKey Then
                    path = CStr(app("Path"))
                    Exit For
                End If
            Next
            If path = "" Then Return
        End If
        Try
            Process.Start(path)
        Catch ex As Exception
            writeDebugLog("runProgram " & path & ": " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the launcher list and raises SendAppIconForPath with it, on the calling thread. An
    ''' empty applicationDir means this user's pinned taskbar and Quick Launch shortcuts, pinned
    ''' first; otherwise the programs in applicationDir.
    ''' </summary>
    Public Sub sendApplicationList(ByVal applicationDir As String)
        Dim dirs As New List(Of String)
        If applicationDir = "" Then
            Dim quickLaunch As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "Microsoft", "Internet Explorer", "Quick Launch")
            dirs.Add(Path.Combine(quickLaunch, "User Pinned", "TaskBar"))
            dirs.Add(quickLaunch)
        Else
            dirs.Add(applicationDir)
        End If

        Dim appList As New List(Of HashMap)
        For Each dir As String In dirs
            appList.AddRange(InstalledPrograms.sendFilesForDirectory(dir))
        Next
        lastAppList = appList
        RaiseEvent SendAppIconForPath(appList)
    End Sub

    ''' <summary>
    ''' The program's icon as a 64 pixel PNG in base64, or "" when no icon can be read.
    ''' </summary>
    Public Function getIconString(ByVal path As String) As String
        Try
            Dim icon As Bitmap = IconMod.getIconBitmapForPath(path, 64)
            If icon Is Nothing Then Return ""
            Return bitmapToString(icon)
        Catch ex As Exception
            Return ""
        End Try
    End Function

    Public Function bitmapToString(ByVal bitmap As Bitmap) As String
        Using ms As New MemoryStream()
            bitmap.Save(ms, ImageFormat.Png)
            Return Convert.ToBase64String(ms.ToArray())
        End Using
    End Function

    ''' <summary>
    ''' Notes the clipboard's current text so that checkClipboard does not send it.
    ''' </summary>
    Public Sub prePollClipboard()
        Dim text As String = readClipboardText()
        If text IsNot Nothing Then lastClipboardText = text
    End Sub

    ''' <summary>
    ''' Raises gotClipboardChange when the clipboard text differs from the noted text. A clipboard
    ''' that holds no text is noted but not sent; one that cannot be opened is tried again next time.
    ''' </summary>
    Public Sub checkClipboard()
        Dim text As String = readClipboardText()
        If text Is Nothing OrElse text = lastClipboardText Then Return
        lastClipboardText = text
        If text <> "" Then RaiseEvent gotClipboardChange(text)
    End Sub

    ''' <summary>
    ''' The clipboard's text, "" when it holds none, Nothing when another program has it open.
    ''' </summary>
    Private Function readClipboardText() As String
        Try
            If Clipboard.ContainsText() Then Return Clipboard.GetText()
            Return ""
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

End Class
