Option Explicit On
Imports System.Runtime.InteropServices
Imports System.Text
Imports System.Security.Cryptography

Module Utils
    ''' <summary>
    ''' Values from the Win32 headers for window messages, window styles, show-window commands and
    ''' system-menu commands, kept next to the user32 declarations that take such arguments.
    ''' </summary>
    Private Const WM_CLOSE As Integer = &H10
    Private Const WM_COMMAND As Integer = &H111
    Private Const GW_HWNDFIRST As Integer = 0
    Private Const GW_HWNDNEXT As Integer = 2
    Private Const WS_VISIBLE As Integer = &H10000000
    Private Const WS_BORDER As Integer = &H800000
    Private Const GWL_STYLE As Integer = -16
    Private Const SW_MINIMIZE As Integer = 6
    Private Const SW_HIDE As Integer = 0
    Private Const SW_RESTORE As Integer = 9
    Private Const WM_SYSCOMMAND As Long = &H112L
    Private Const SC_CLOSE As Long = &HF060L
    Private Const SC_MINIMIZE As Long = &HF020L
    Private Const SC_RESTORE As Long = &HF120L

    Public Declare Function OpenIcon Lib "user32" (ByVal hwnd As IntPtr) As Long
    Public Declare Function SetForegroundWindow Lib "user32" (ByVal hwnd As IntPtr) As Long
    Private Declare Function GetForegroundWindow Lib "user32" () As IntPtr
    Public Declare Function GetWindowThreadProcessId Lib "user32" (ByVal hWnd As IntPtr, ByRef lpdwProcessId As IntPtr) As IntPtr
    Private Declare Function ShowWindow Lib "user32" (ByVal hwnd As IntPtr, ByVal nCmdShow As IntPtr) As Long
    Private Declare Function PostMessage Lib "user32.dll" Alias "PostMessageA" (ByVal hwnd As Integer, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer
    Private Declare Function IsIconic Lib "user32" (ByVal hwnd As IntPtr) As Long
    Public Declare Auto Function GetWindowTextLength Lib "user32.dll" (ByVal hwnd As IntPtr) As Integer
    Public Declare Function GetWindow Lib "user32" (ByVal hWnd As IntPtr, ByVal wCmd As IntPtr) As IntPtr
    ''' <summary>
    ''' GetWindowText is bound to the ANSI entry point, so lpString has to be a string already at
    ''' least cch characters long; the title is copied into it and the returned value is the number
    ''' of characters written.
    ''' </summary>
    Public Declare Function GetWindowText Lib "user32" Alias "GetWindowTextA" (ByVal hWnd As IntPtr, ByVal lpString As String, ByVal cch As IntPtr) As IntPtr
    Public Declare Function GetActiveWindow Lib "user32" () As IntPtr
    Private Declare Function GetWindowLong Lib "user32.dll" Alias "GetWindowLongA" (ByVal hWnd As IntPtr, ByVal nIndex As IntPtr) As IntPtr
    Private Declare Function IsWindowVisible Lib "user32" (ByVal HWND As IntPtr) As Long

    ''' <summary>
    ''' The DllImport attribute sends calls to the user32 function of the same name, so the empty
    ''' body never runs; the same holds for every DllImport function with an empty body in this
    ''' module.
    ''' </summary>
    <DllImport("user32.dll", CharSet:=CharSet.Auto)> _
    Public Function IsWindow(ByVal hWnd As IntPtr) As Boolean
    End Function

    'mciAPI
    Public Declare Function mciSendString Lib "winmm.dll" Alias "mciSendStringA" (ByVal lpstrCommand As String, ByVal lpstrReturnString As String, _
    ByVal uReturnLength As Integer, ByVal hwndCallback As Integer) As Integer

    ''' <summary>
    ''' Calls the callback once for each child window of WindowHandle and passes lParam through
    ''' unchanged to every call.
    ''' </summary>
    <DllImport("User32.dll")> _
    Private Function EnumChildWindows(ByVal WindowHandle As IntPtr, ByVal Callback As EnumWindowProcess, ByVal lParam As IntPtr) As Boolean
    End Function

    ''' <summary>
    ''' Callback shape for EnumChildWindows: returning True asks for the next child window, and
    ''' returning False ends the enumeration early.
    ''' </summary>
    Public Delegate Function EnumWindowProcess(ByVal Handle As IntPtr, ByVal Parameter As IntPtr) As Boolean

    ''' <summary>
    ''' Gives the first len characters, but a Nothing string or a len longer than the string gives
    ''' "" rather than the whole string, e.g. strLeft("abc", 5) = "" while strLeft("abc", 2) = "ab".
    ''' </summary>
    Function strLeft(ByVal str As String, ByVal len As Integer) As String
        If str Is Nothing Then Return ""
        If len > str.Length Then Return ""
        Return str.Substring(0, len)
    End Function
    ''' <summary>
    ''' Gives the last len characters, e.g. strRight("abcdef", 2) = "ef"; as in strLeft, a len
    ''' longer than the string gives "", and a non-null string is expected.
    ''' </summary>
    Function strRight(ByVal str As String, ByVal len As Integer) As String
        If len > str.Length Then Return ""
        Return str.Substring(str.Length - len)
    End Function
    ''' <summary>
    ''' Sends an MCI command string to open the door of the CD audio device; the reply buffer is
    ''' Nothing with length 0 because no reply text is read, and the MCI result code is kept in a
    ''' local and never checked.
    ''' </summary>
    Sub ejectCD()
        Dim CDDriveOpen As string = "Set CDAudio Door Open"
        Dim CDDriveOpen2 As String = Nothing
        Dim somevar As integer = mciSendString(CDDriveOpen, CDDriveOpen2, 0, 0)
    End Sub
    ''' <summary>
    ''' Scans every installed service and compares ServiceName with its display name, not its short
    ''' service name, ignoring case through ToUpper; it stops at the first match and returns False
    ''' after a full pass without one.
    ''' </summary>
    Function isServiceInstalled(Optional ByVal ServiceName As String = "") As Boolean
        Dim services As System.Array = System.ServiceProcess.ServiceController.GetServices()
        Dim i As Integer = 0
        Dim svc As String
        Dim retVal As Boolean = False
        Do Until i = services.Length
            svc = services(i).DisplayName
            If svc.ToUpper = ServiceName.ToUpper Then
                retVal = True
                Exit Do
            End If
            i += 1
        Loop
        Return retVal
    End Function
    ''' <summary>
    ''' Looks the service up by its short service name on the local machine, unlike
    ''' isServiceInstalled, which matches display names; reading Status for a name with no service
    ''' behind it raises InvalidOperationException.
    ''' </summary>
    Function isServiceRunning(Optional ByVal ServiceName As String = "") As Boolean
        Dim sc As New ServiceProcess.ServiceController
        sc.MachineName = "localhost"
        sc.ServiceName = ServiceName
        Return sc.Status = ServiceProcess.ServiceControllerStatus.Running
    End Function
    ''' <summary>
    ''' GetProcessesByName also returns the current process, so an upper bound above 0 means at
    ''' least two processes share this name: one running copy gives an array of length 1, upper
    ''' bound 0, and so False.
    ''' </summary>
    Function PrevInstance() As Boolean
        If UBound(System.Diagnostics.Process.GetProcessesByName( _
        System.Diagnostics.Process.GetCurrentProcess.ProcessName)) > 0 Then
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Busy-waits instead of sleeping, so it keeps a CPU core busy for the whole wait; DoEvents
    ''' lets queued window messages, and so event handlers, run during the pause.
    ''' </summary>
    Sub pause(ByVal ms As Long)
        Dim t0 As TimeSpan = Now.TimeOfDay, t As System.TimeSpan, t1 As TimeSpan
        Do While True
            t1 = Now.TimeOfDay - t0
            If t1.TotalMilliseconds > ms Then Exit Do
            My.Application.DoEvents()
        Loop
    End Sub
    ''' <summary>
    ''' Takes the text after the last backslash, or the whole string when there is none, because
    ''' LastIndexOf gives -1 and -1 + 1 = 0; with ignoreExtention, "C:\a\b.tar.gz" gives "b.tar",
    ''' and pt &gt; 0 keeps a name that starts with a dot, such as ".cfg", whole.
    ''' </summary>
    Function GetFileNameFromPath(ByVal path As String, Optional ByVal ignoreExtention As Boolean = False) As String
        Try
            Dim retVal As String = path.Substring(path.LastIndexOf("\") + 1)
            If ignoreExtention Then
                Dim pt As Integer = retVal.LastIndexOf(".")
                If pt > 0 Then
                    retVal = retVal.Substring(0, pt)
                End If
            End If
            Return retVal
        Catch ex As Exception
            ' A Nothing path throws on the Substring call and ends up here as "".
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Walks from the last character to the first, so that widening one character into "%XX" never
    ''' moves the characters still to be visited; Asc gives the character's code in the current ANSI
    ''' code page.
    ''' </summary>
    Public Function URLEncode(ByVal myURL As String) As String
        Dim theURL As String = myURL
        Dim charIndex As Integer
        Dim charNumber As Integer
        charIndex = Len(theURL)
        While charIndex >= 1
            charNumber = Asc(Mid(theURL, charIndex, 1))
            Select Case charNumber
                Case 48 To 57, 65 To 90, 97 To 122 ' alphanumerics
                    ' do nothing
                Case 32
                    ' spaces converted to plus signs
                    Mid(theURL, charIndex, 1) = "+"

                ' Rebuilds the string around the character: e.g. for "a b&" at index 4, Left gives
                ' "a b", the code 38 becomes "%26" and Mid adds nothing, so the space is then
                ' turned into "+" and the result is "a+b%26".
                Case Else
                    ' all others hex-escaped
                    theURL = Left(theURL, charIndex - 1) & "%" & _
                    Hex(charNumber).PadLeft(2, "0"c) & Mid(theURL, charIndex + 1)
            End Select
            charIndex = charIndex - 1
        End While
        Return theURL
    End Function
    ''' <summary>
    ''' Posts data, already form-encoded (name=value&amp;...), to url and returns the answer's text.
    ''' Returns "" when the server cannot be reached or answers with an error status.
    ''' </summary>
    Public Function HTTPSend(ByVal url As String, ByVal data As String) As String
        Try
            ' ContentLength has to be the number of UTF-8 bytes, not of characters, e.g. "é" is
            ' one character but two bytes, or the server would read a short or overlong body.
            Dim body As Byte() = Encoding.UTF8.GetBytes(data)
            Dim request As System.Net.HttpWebRequest = CType(System.Net.WebRequest.Create(url), System.Net.HttpWebRequest)
            request.Method = "POST"
            request.ContentType = "application/x-www-form-urlencoded"
            request.ContentLength = body.Length
            ' The 10000 ms limit covers both GetRequestStream and GetResponse; running past it
            ' raises a WebException, which the Catch turns into "".
            request.Timeout = 10000
            ' Send the body at once instead of waiting for a "100 Continue" the server may not send.
            request.ServicePoint.Expect100Continue = False
            Dim requestStream As System.IO.Stream = request.GetRequestStream()
            requestStream.Write(body, 0, body.Length)
            ' Closing the request stream completes the body; GetResponse is only called after
            ' that.
            requestStream.Close()
            Dim response As System.Net.WebResponse = request.GetResponse()
            ' StreamReader decodes as UTF-8 unless the body starts with a byte-order mark; the
            ' charset in the response headers is not consulted.
            Dim reader As New System.IO.StreamReader(response.GetResponseStream())
            Dim retVal As String = reader.ReadToEnd()
            reader.Close()
            response.Close()
            Return retVal
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Both are Object, so the If in debugPrint converts DEBUG_MODE to Boolean at run time; set to
    ''' True, every debugPrint call writes to the console.
    ''' </summary>
    Dim nIndex As Object = 0, DEBUG_MODE As Object = True
    Sub debugPrint(ByVal str As String)
        If DEBUG_MODE Then Console.WriteLine(str)
    End Sub
    ''' <summary>
    ''' Starts ScriptRunner.exe from the application folder with the whole script text as one quoted
    ''' argument and returns at once without waiting; a script that itself holds double quotes does
    ''' not arrive as a single argument, and a failed start is shown in a message box whatever
    ''' showError says.
    ''' </summary>
    Function runScript4(ByVal scriptStr As String, Optional ByVal showError As Boolean = False) As Boolean
        Dim scriptRunnerPath As String = AppDomain.CurrentDomain.BaseDirectory & "\ScriptRunner.exe"
        Try
            Dim psi As New ProcessStartInfo
            psi.FileName = scriptRunnerPath
            psi.Arguments = """" & scriptStr & """"
            psi.WindowStyle = ProcessWindowStyle.Hidden
            psi.UseShellExecute = True
            Process.Start(psi)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Function
    ''' <summary>
    ''' Runs the script with output capture turned off and returns True whatever happens.
    ''' </summary>
    Function runScript(ByVal scriptStr As String, Optional ByVal showError As Boolean = False) As Boolean
        runScriptWithOutput(scriptStr, True, showError)
        Return True
    End Function
    ''' <summary>
    ''' With showError the script goes to the fixed name "vbscript.vbs" in the temp folder;
    ''' otherwise it gets a name of six random capital letters such as "tmpQXKZRA.vbs", so calls
    ''' running at the same time don't write to one file; showError is not passed on to
    ''' runScriptFile, and a failed save returns "".
    ''' </summary>
    Function runScriptWithOutput(ByVal scriptStr As String, Optional ByVal noOutput As Boolean = False, Optional ByVal showError As Boolean = False) As String
        Dim scriptFP As String
        If showError Then
            scriptFP = System.IO.Path.GetTempPath & "vbscript.vbs"
        Else
            scriptFP = System.IO.Path.GetTempPath & "tmp" & generateRandomString(6) & ".vbs"
        End If
        Dim retVal As String = ""
        If SaveTextToFile(scriptStr, scriptFP) Then
            retVal = runScriptFile(scriptFP, Not noOutput)
            ' The script file is deleted right after it runs; deleteFile first waits for the file
            ' to stop being locked.
            deleteFile(scriptFP)
        End If
        Return retVal
    End Function
    ''' <summary>
    ''' With showError the file is opened through its shell association and "" comes back at once;
    ''' otherwise cscript runs it through cmd with //T:10, which stops the script after 10 seconds,
    ''' and //NoLogo, which keeps the banner out of the captured output.
    ''' </summary>
    Function runScriptFile(ByVal fp As String, Optional ByVal withOutput As Boolean = False, Optional ByVal showError As Boolean = False) As String
        Dim didTimeout As Boolean
        Try
            If showError Then
                Process.Start(fp)
            Else
                Dim outputFP As String = System.IO.Path.GetTempPath & "tmp" & generateRandomString(6)
                Dim psi As New ProcessStartInfo
                psi.FileName = Environment.GetEnvironmentVariable("comspec")
                ' With output, e.g. fp "C:\T\a.vbs" and outputFP "C:\T\tmpQWERTY", the arguments
                ' become /c <windir>\system32\cscript.exe //T:10 //NoLogo "C:\T\a.vbs" >
                ' "C:\T\tmpQWERTY", so cmd redirects the script's standard output into that file.
                psi.Arguments = "/c " & Environment.GetEnvironmentVariable("windir") & "\system32\cscript.exe //T:10 //NoLogo """ & fp & IIf(withOutput, """ > """ & outputFP & """", "")
                psi.WindowStyle = ProcessWindowStyle.Hidden
                psi.UseShellExecute = True
                Dim p As Process = Process.Start(psi)

                'Wait for completion
                Dim t0 As TimeSpan = Now.TimeOfDay, t As System.TimeSpan
                ' Checks HasExited in a tight loop without sleeping; after 5000 ms it stops
                ' waiting, but the cscript process is left running, still bound by its own
                ' 10-second limit.
                While Not p.HasExited
                    t = Now.TimeOfDay - t0
                    If t.TotalMilliseconds > (5000) Then
                        Console.WriteLine("SCRIPT DID TIMEOUT")
                        writeDebugLog("SCRIPT DID TIMEOUT")
                        didTimeout = True
                        Exit While
                    End If
                End While
                p.Dispose()
                If Not withOutput Then
                    Return ""
                Else
                    ' GetFileContents returns Nothing when the output file can't be read, so the
                    ' caller can get Nothing instead of text; any exception in the whole method
                    ' gives "".
                    Dim strRet As String = GetFileContents(outputFP)
                    deleteFile(outputFP)
                    'cleanup
                    writeDebugLog("SCRIPT: " & strRet)
                    Return strRet
                End If
            End If
        Catch ex As Exception
        End Try
        Return ""
    End Function

    ''' <summary>
    ''' On a key that starts with SCRIPT_TAG, puts the rest of the key into codeData and returns
    ''' True, e.g. a 10-character key and a 3-character tag give its last 7 characters; on any other
    ''' key codeData is left as it was.
    ''' </summary>
    Function stringIsCode(ByVal keyString As String, Optional ByRef codeData As String = "") As Boolean
        If strLeft(keyString, Len(SCRIPT_TAG)) = SCRIPT_TAG Then
            codeData = strRight(keyString, Len(keyString) - Len(SCRIPT_TAG))
            Return True
        End If
        Return False
    End Function
    ''' <summary>
    ''' Reads a .lnk file through the late-bound WScript.Shell COM object; CreateShortcut loads an
    ''' existing shortcut without saving anything, and any COM failure returns the input path
    ''' unchanged.
    ''' </summary>
    Function getShortcutTarget44(ByVal file As String) As String
        Try
            Dim oWS As Object = CreateObject("WScript.Shell")
            Dim oLink As Object = oWS.CreateShortcut(file)
            Dim retVal As String = oLink.TargetPath
            oLink = Nothing
            Return retVal
        Catch e As Exception
            Return file
        End Try
    End Function
    ''' <summary>
    ''' Tries Windows Installer first: ShortcutTarget returns a record whose fields 1 and 3 hold the
    ''' product and component codes, and ComponentPath resolves these to the installed file; a plain
    ''' shortcut makes this throw, which leads to the WSH lookup, and when that fails too the input
    ''' path itself is returned.
    ''' </summary>
    Function getShortcutTarget(ByVal file As String) As String
        Dim retVal As Object = ""
        Try
            Dim theInstaller As Object = CreateObject("WindowsInstaller.Installer")
            Dim ShortcutRecord As Object = theInstaller.ShortcutTarget(file)
            Dim productCode As Object = ShortcutRecord.StringData(1)
            Dim componentCode As Object = ShortcutRecord.StringData(3)
            retVal = theInstaller.ComponentPath(productCode, componentCode)
        Catch e As Exception
            retVal = ""
        End Try
        ' retVal is an Object, so this comparison is late-bound; a ComponentPath that returned ""
        ' also leads to the WSH lookup.
        If retVal = "" Then
            Try
                Dim oWS As Object = CreateObject("WScript.Shell")
                Dim oLink As Object = oWS.CreateShortcut(file)
                retVal = oLink.TargetPath
                oLink = Nothing
            Catch e As Exception
                retVal = file
            End Try
        End If
        Return retVal
    End Function
    Function getShortcutTarget3(ByVal file As String) As String
        ' The same two-step lookup as getShortcutTarget, but driven by On Error: any error in the
        ' installer part jumps to L0 for the WSH lookup, while success jumps over that part to L1.
        On Error GoTo L0
        Dim retVal As Object
        Dim theInstaller As Object = CreateObject("WindowsInstaller.Installer")
        Dim ShortcutRecord As Object = theInstaller.ShortcutTarget(file)
        Dim productCode As Object = ShortcutRecord.StringData(1)
        Dim componentCode As Object = ShortcutRecord.StringData(3)
        retVal = theInstaller.ComponentPath(productCode, componentCode)
        GoTo L1
L0:

        'try using normal WSH to get the shortcut
        Dim shell As IWshRuntimeLibrary.WshShell

        Dim link As IWshRuntimeLibrary.IWshShortcut

        ' Creates the COM object registered under this CLSID and casts it to the typed WshShell
        ' interface from the IWshRuntimeLibrary interop assembly, which gives early-bound calls
        ' instead of CreateObject's late binding.
        Dim clsid As New Guid("72C24DD5-D70A-438B-8A42-98424B88AFB8")
        shell = CType(Activator.CreateInstance(Type.GetTypeFromCLSID(clsid)), _
        IWshRuntimeLibrary.WshShell)

        link = CType(shell.CreateShortcut(file),
        IWshRuntimeLibrary.IWshShortcut)

        retVal = link.TargetPath
        link = Nothing
L1:
        Return retVal

    End Function
    ''' <summary>
    ''' A P/Invoke form of the installer lookup; only an InstallState of Local gives a path, and
    ''' every other state, including MoreData for a too-small buffer, gives Nothing rather than ""
    ''' or the input path.
    ''' </summary>
    Function getShortcutTarget2(ByVal file As String) As String
        ' The File parameter is the MSI shortcut file, i.e. the filename portion of "%USERPROFILE%\Start 
        ' Menu\Programs\Windows Installer XML SDK\WIX.lnk"        

        Dim cchProductCode As New StringBuilder(39)     ' Product code consists of a GUID, "{00000000-0000-0000-0000-000000000000}".
        Dim cchFeatureId As New StringBuilder(39)       ' Feature name. Could also use feature name here, i.e. "WIX"
        Dim cchComponentCode As New StringBuilder(39)   ' Component can be any internal name e.g. "New_Shortcut" 

        ' The return code is not checked; the debug line that follows shows whatever the three
        ' buffers then hold, which can be empty.
        MsiGetShortcutTarget(file, cchProductCode, cchFeatureId, cchComponentCode)
        debugPrint("SHORTCUT: " & file.ToString & " - " & cchProductCode.ToString & " - " & cchFeatureId.ToString & " - " & cchComponentCode.ToString)

        ' Passed ByRef as the buffer's capacity; MsiGetComponentPath can change it on return.
        Dim sizeOfBuffer As Integer = MaxPathLength
        Dim buffer As New StringBuilder(sizeOfBuffer)   ' Check the return value of MSIGetComponentPath to 
        ' validate...

        Dim returnValue As InstallState = MsiGetComponentPath(cchProductCode.ToString, cchComponentCode.ToString, buffer, sizeOfBuffer)

        If returnValue = InstallState.Local Then
            debugPrint("THE PATH: " & buffer.ToString)
            Return buffer.ToString
        Else
            Return Nothing
        End If
    End Function
    ''' <summary>
    ''' 38 is the length of a GUID written with braces; the buffers in getShortcutTarget2 add one
    ''' for the terminating null, and MaxPathLength sets the capacity of its path buffer.
    ''' </summary>
    Public Const MaxFeatureLength As Integer = 38
    Public Const MaxGuidLength As Integer = 38
    Public Const MaxPathLength As Integer = 1024


    '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++V
    '++++++++++++++++++++++++++++++++++++++++++++++V COPIED ++++++++++++++++++++++++++++++V
    '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++V
    Public Enum InstallState As Integer
        NotUsed = -7            ' component disabled
        BadConfig = -6          ' configuration data corrupt 
        Incomplete = -5         ' installation suspended or in progress 
        SourceAbsent = -4       ' run from source, source is unavailable 
        MoreData = -3           ' return buffer overflow 
        InvalidArg = -2         ' invalid function argument 
        Unknown = -1            ' unrecognized component 
        Broken = 0              ' error configuring component 
        Advertised = 1          ' advertised feature 
        ''' <summary>
        ''' Removed has the same value as Advertised, so a test against either one matches both, and
        ''' ToString of that value gives only one of the two names.
        ''' </summary>
        Removed = 1             ' component being removed (action state, not settable) 
        Absent = 2              ' uninstalled (or action state absent but clients remain) 
        Local = 3               ' installed on local drive 
        Source = 4              ' run from source, CD or net 
        [Default] = 5           ' use default, local or source
    End Enum
    ''' <summary>
    ''' Field order and the fixed lengths 260 and 80 follow the native SHFILEINFO layout that
    ''' SHGetFileInfo fills in; cbFileInfo has to be the marshalled size of this structure.
    ''' </summary>
    Private Structure SHFILEINFO
        Public hIcon As IntPtr                      '  : handle to the icon that represents the file 
        Public iIcon As Integer                     '  : index of the icon image within the system image list 
        Public dwAttributes As Integer              '  : Windows Explorer item attributes 
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=260)> _
        Public szDisplayName As String              '  : path to the file 
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, _
           SizeConst:=80)> _
        Public szTypeName As String                 '  : file type 
    End Structure
    ''' <summary>
    ''' Flags combined with Or into uFlags: SHGFI_ICON asks for hIcon, and SMALLICON or LARGEICON
    ''' (0) picks its size; an icon obtained this way is owned by the caller and must be freed with
    ''' DestroyIcon.
    ''' </summary>
    Private Const SHGFI_ICON As Integer = &H100
    Private Const SHGFI_SMALLICON As Integer = &H1
    Private Const SHGFI_LARGEICON As Integer = &H0
    Private Declare Auto Function SHGetFileInfo Lib "shell32.dll" _
        Alias "SHGetFileInfo" (ByVal pszPath As String, _
        ByVal dwFileAttributes As Integer, ByRef psfi As SHFILEINFO, _
        ByVal cbFileInfo As Integer, ByVal uFlags As Integer) As IntPtr
    ''' <summary>
    ''' Returns a Win32 error code, 0 on success; each of the three StringBuilders needs room for at
    ''' least 39 characters.
    ''' </summary>
    <DllImport("msi.dll", CharSet:=CharSet.Auto)> _
    Private Function MsiGetShortcutTarget(ByVal targetFile As String, _
      ByVal productCode As StringBuilder, _
     ByVal featureID As StringBuilder, ByVal componentCode As StringBuilder) As Integer
    End Function

    ''' <summary>
    ''' componentPathBufferSize goes in as the capacity of componentPath; the InstallState returned
    ''' is the component's state, and only Local means a local file path was written.
    ''' </summary>
    <DllImport("msi.dll", CharSet:=CharSet.Auto)> _
    Private Function MsiGetComponentPath(ByVal productCode As String _
      , ByVal componentCode As String, ByVal componentPath As StringBuilder, ByRef componentPathBufferSize As Integer) As InstallState
    End Function
    '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++^
    '++++++++++++++++++++++++++++++++++++++++++++++^ COPIED ++++++++++++++++++++++++++++++^
    '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++^
    '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++^

    Function getFullPath(ByVal path As String) As String
        ' Replaces only these two exact, case-sensitive tokens with the values of the matching
        ' environment variables, e.g. "%APPDATA%\App\x.ini" becomes the appdata folder plus
        ' "\App\x.ini"; Environ gives "" for an unset variable, so the token then simply vanishes.
        Dim buff As String = path
        buff = buff.Replace("%PROGRAMFILES%", Environ("programfiles"))
        buff = buff.Replace("%APPDATA%", Environ("appdata"))
        Return buff
    End Function
    ''' <summary>
    ''' StreamWriter overwrites any existing file and writes UTF-8; on failure the function returns
    ''' False and the exception's message goes back through ErrInfo.
    ''' </summary>
    Function SaveTextToFile(ByVal strData As String, ByVal FullPath As String, Optional ByRef ErrInfo As String = "") As Boolean
        Dim bAns As Boolean = False
        Try
            Dim objWriter As System.IO.StreamWriter
            objWriter = New System.IO.StreamWriter(FullPath)
            objWriter.Write(strData)
            objWriter.Close()
            bAns = True
        Catch Ex As Exception
            ErrInfo = Ex.Message
        End Try
        Return bAns
    End Function
    ''' <summary>
    ''' Reads the whole file as UTF-8 unless a byte-order mark says otherwise; on failure ErrInfo
    ''' gets the message and the function ends without a Return, so it gives Nothing.
    ''' </summary>
    Function GetFileContents(ByVal FullPath As String, Optional ByRef ErrInfo As String = "") As String
        Dim strContents As String
        Dim objReader As System.IO.StreamReader
        Try
            objReader = New System.IO.StreamReader(FullPath)
            strContents = objReader.ReadToEnd()
            objReader.Close()
            Return strContents
        Catch Ex As Exception
            ErrInfo = Ex.Message
        End Try
    End Function
    ''' <summary>
    ''' Builds intLen capital letters: NextDouble is in [0, 1), so 26 * r + 65 is in [65, 91) and
    ''' Int floors it into 65..90, "A" to "Z", e.g. r = 0.5 gives 78, "N"; an intLen of 0 or less
    ''' gives "".
    ''' </summary>
    Function generateRandomString(ByVal intLen As Integer) As String
        Dim randomClass As Random, s As String, i As Integer
        randomClass = New Random()
        s = ""
        For i = 0 To intLen - 1
            s &= Chr(Int(26 * randomClass.NextDouble() + 65))
        Next i
        Return s
    End Function
    ''' <summary>
    ''' The upper bound is the total length minus one, so two empty arrays give an upper bound of
    ''' -1, which is an empty array; y is copied in right after the last element of x.
    ''' </summary>
    Function ArrayConcat(ByVal x() As Byte, ByVal y() As Byte) As Byte()
        Dim tempX(x.Length + y.Length - 1) As Byte
        x.CopyTo(tempX, 0)
        y.CopyTo(tempX, x.Length)
        Return tempX
    End Function
    ''' <summary>
    ''' Waits up to about 5 seconds for the file to be unlocked, then deletes it if it exists; a
    ''' missing file counts as True, and only an exception from Delete gives False.
    ''' </summary>
    Function deleteFile(ByVal filename As String)
        waitForMinFilesize(filename, 1)
        Try
            If System.IO.File.Exists(filename) Then
                System.IO.File.Delete(filename)
            End If
        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function
    ''' <summary>
    ''' Polls FileInUse in a loop without sleeping until the file is free or 5000 ms have passed,
    ''' and returns True only on a timeout.
    ''' </summary>
    Function waitForMinFilesize(ByVal filename As String, ByVal filesize As Integer)
        Dim t0 As TimeSpan = Now.TimeOfDay, t As System.TimeSpan
        Dim isTimeout As Boolean = False
        Dim justWait As Boolean = True
        While True
            If Not justWait Then
                If System.IO.File.Exists(filename) Then
                    Dim fi As System.IO.FileInfo = My.Computer.FileSystem.GetFileInfo(filename)
                    Console.WriteLine("SIZE: " & fi.Length & " " & filename)
                    If fi.Length > 0 Then
                        justWait = True
                    End If
                End If
            End If
            If justWait Then
                If Not FileInUse(filename) Then
                    Exit While
                End If
            End If
            t = Now.TimeOfDay - t0
            If t.TotalMilliseconds > (5000) Then
                isTimeout = True
                Exit While
            End If
        End While
        Return isTimeout
    End Function
    ''' <summary>
    ''' Tries to open the file for read and write with an exclusive share lock, so the open fails
    ''' while any other handle is open on it, and that failure is read as "in use"; for a missing
    ''' file the function ends without a Return and gives False.
    ''' </summary>
    Function FileInUse(ByVal sFile As String) As Boolean
        If (System.IO.File.Exists(sFile)) Then

            Try
                Dim scriptFileNum As Short = FreeFile()
                FileOpen(scriptFileNum, sFile, OpenMode.Binary, OpenAccess.ReadWrite, OpenShare.LockReadWrite)
                FileClose(scriptFileNum)
            Catch
                Return True
            End Try
            Return False
        End If
    End Function
    ''' <summary>
    ''' Hashes the UTF-16 little-endian bytes of the text, so the same text in another encoding
    ''' hashes differently; the 16-byte MD5 digest is 24 Base64 characters, and removing "/" makes
    ''' the result usable in file names but can make it shorter, while "+" and "=" stay.
    ''' </summary>
    Function GenerateHash(ByVal SourceText As String) As String

        Dim ue As New UnicodeEncoding()
        Dim ByteSourceText() As Byte = ue.GetBytes(SourceText)
        Dim Md5 As New MD5CryptoServiceProvider()
        Dim ByteHash() As Byte = Md5.ComputeHash(ByteSourceText)
        Return Convert.ToBase64String(ByteHash).Replace("/", "")

    End Function

    ''' <summary>
    ''' Has an empty body, so every call to it has no effect.
    ''' </summary>
    Sub writeDebugLog(ByVal entry As String)
    End Sub

    ''' <summary>
    ''' Asks Shell.Application for a file's details column, whose index differs between OS versions
    ''' as GetOSVersion names them; a missing file or a name ParseName can't find gives "".
    ''' </summary>
    Function getMovieFileDuration(ByVal MovieFullPath As String) As String
        Dim objItem
        Dim objFolder
        Dim osVersion As String
        Dim objShell
        Dim duration As String = ""
        If System.IO.File.Exists(MovieFullPath) Then
            objShell = CreateObject("Shell.Application")
            objFolder = objShell.Namespace(System.IO.Path.GetDirectoryName(MovieFullPath))
            osVersion = GetOSVersion()
            objItem = objFolder.ParseName(System.IO.Path.GetFileName(MovieFullPath))
            If objItem IsNot Nothing Then
                ' GetOSVersion gives "7" for every 6.x version above 6.0, so those versions share
                ' this column, while a major version outside 5 and 6 comes back "Unknown" and
                ' takes the Else branch.
                If osVersion = "7" Then
                    duration = objFolder.GetDetailsOf(objItem, 27).ToString
                ElseIf osVersion = "Vista" Then
                    duration = objFolder.GetDetailsOf(objItem, 36).ToString
                ElseIf osVersion = "XP" Then
                    duration = objFolder.GetDetailsOf(objItem, 21).ToString
                Else
                    duration = objFolder.GetDetailsOf(objItem, 21).ToString
                End If

            End If
        End If
        Return duration
    End Function
    ''' <summary>
    ''' Compares the lowercased extension with a fixed list, so a path with no extension gives ""
    ''' and thus False.
    ''' </summary>
    Function isMovieFile(ByVal filePath As String) As Boolean
        Dim ext As String = System.IO.Path.GetExtension(filePath).ToLower
        If ext = ".avi" Or ext = ".mov" Or ext = ".mp4" Or ext = ".mkv" Or ext = ".mpeg" Or ext = ".mpg" Or ext = ".wmv" Or ext = ".m4v" Then
            Return True
        End If
        Return False
    End Function
    Function isImageFile(ByVal filePath As String) As Boolean
        Dim ext As String = System.IO.Path.GetExtension(filePath).ToLower
        If ext = ".png" Or ext = ".jpg" Or ext = ".jpeg" Or ext = ".gif" Or ext = ".tif" Then
            Return True
        End If
        Return False
    End Function
    ''' <summary>
    ''' True for major versions above 5, i.e. Vista and later; all 5.x versions give False.
    ''' </summary>
    Function OSisNotXP() As Boolean
        Return (Environment.OSVersion.Version.Major > 5)
    End Function
    ''' <summary>
    ''' Maps every 5.x to "XP", 6.0 to "Vista", any other 6.x to "7" and everything else to
    ''' "Unknown", e.g. 6.3 gives "7" and 10.0 gives "Unknown".
    ''' </summary>
    Function GetOSVersion() As String
        Select Case Environment.OSVersion.Version.Major
            Case 5
                Return "XP"
            Case 6
                Select Case Environment.OSVersion.Version.Minor
                    Case 0
                        Return "Vista"
                    Case 1
                        Return "7"
                    Case Else
                        Return "7"
                End Select
            Case Else
                Return "Unknown"
        End Select
    End Function
    ''' <summary>
    ''' A finer mapping based on Platform plus version numbers, and it can disagree with
    ''' GetOSVersion: 6.1 gives "2008" here but "7" there, so results from the two must not be
    ''' compared; combinations not listed give "".
    ''' </summary>
    Function GetOSVersion2() As String
        Dim myOSVersion As String = ""
        Select Case Environment.OSVersion.Platform
            Case Is = PlatformID.Win32S
                myOSVersion = "3.1"
            Case Is = PlatformID.Win32Windows
                Select Case Environment.OSVersion.Version.Minor
                    Case Is = 0
                        myOSVersion = "95"
                    Case Is = 10
                        Select Case Environment.OSVersion.Version.Revision.ToString
                            Case Is = "2222A"
                                myOSVersion = "98"
                            Case Else
                                myOSVersion = "98"
                        End Select
                    Case Is = 90
                        myOSVersion = "ME"
                    Case Else
                End Select
            Case Is = PlatformID.Win32NT
                Select Case Environment.OSVersion.Version.Major
                    Case Is = 3
                        myOSVersion = "Windows NT 3.51"
                    Case Is = 4
                        myOSVersion = "Windows NT 4.0"
                    Case Is = 5
                        Select Case Environment.OSVersion.Version.Minor
                            Case Is = 0
                                myOSVersion = "2000"
                            Case Is = 1
                                myOSVersion = "XP"
                            Case Is = 2
                                myOSVersion = "2003"
                        End Select
                    Case Is = 6
                        Select Case Environment.OSVersion.Version.Minor
                            Case Is = 0
                                myOSVersion = "Vista"
                            Case Is = 1
                                myOSVersion = "2008"
                            Case Is = 2
                                myOSVersion = "7"

                        End Select
                End Select
        End Select
        Return myOSVersion
    End Function
    ''' <summary>
    ''' For Vista and 7 the all-users Programs menu lies under the CommonApplicationData folder; for
    ''' every other result the path is derived by replacing "Application Data" in that folder's path
    ''' with "Start Menu\Programs", and a path without that text comes back unchanged.
    ''' </summary>
    Function getApplicationsDirectory() As String
        Dim od As String = GetOSVersion()
        If od = "7" Then
            Return Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\Microsoft\Windows\Start Menu\Programs"
        ElseIf od = "Vista" Then
            Return Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\Microsoft\Windows\Start Menu\Programs"
        ElseIf od = "XP" Then
            Return Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData).Replace("Application Data", "Start Menu\Programs")
        Else
            Return Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData).Replace("Application Data", "Start Menu\Programs")
        End If
    End Function

    ''' <summary>
    ''' processName is the process name without ".exe"; every process on the local machine counts,
    ''' this process included.
    ''' </summary>
    Function isProcessRunning(ByVal processName As String) As Boolean
        Dim processes As Process() = Process.GetProcessesByName(processName)

        If processes.Length > 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Opens HKLM\Software for writing, which raises an exception without the rights to do so; a
    ''' missing subkey is created and closed, then the subkey is reopened writable, because the
    ''' first OpenSubKey opened it read-only, and value is stored as a string.
    ''' </summary>
    Public Sub writeRegKey(ByVal subkey As String, ByVal name As String, ByVal value As String)
        Dim regMFA As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software", True)
        Dim regApp As Microsoft.Win32.RegistryKey = regMFA.OpenSubKey(subkey)
        If IsNothing(regApp) Then regMFA.CreateSubKey(subkey).Close() Else regApp.Close()
        regApp = regMFA.OpenSubKey(subkey, True)
        If Not IsNothing(regApp) Then regApp.SetValue(name, value)
        regMFA.Close()
        regApp.Close()
    End Sub
    ''' <summary>
    ''' Returns True only the first time a key is seen: the key is then added to the user settings
    ''' and saved at once, so later calls, in this run or in later runs, return False; Contains
    ''' compares keys with case.
    ''' </summary>
    Function shouldAskQuestion(ByVal theKey As String, Optional theVal As String = "TRUE") As Boolean
        Dim retVal As Boolean = False
        If My.Settings.QuestionDictionary Is Nothing Then
            My.Settings.QuestionDictionary = New System.Collections.Specialized.StringCollection
        End If
        If Not My.Settings.QuestionDictionary.Contains(theKey) Then
            retVal = True
            My.Settings.QuestionDictionary.Add(theKey)
            My.Settings.Save()
        End If
        Return retVal
    End Function
End Module
