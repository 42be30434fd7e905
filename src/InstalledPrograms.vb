Imports System.Xml.Serialization
Imports System.IO
Imports System.Drawing.Imaging

Module InstalledPrograms
    
    ''' <summary>
    ''' One entry per program file (.exe or .lnk) directly in dir, sorted by file name. Each entry
    ''' has "Name" (the file name without extension), "Path" (a shortcut's target, or the file
    ''' itself when it is no shortcut or its target cannot be read) and "AppKey" (a hash of the
    ''' file's own path, which clsProcessMonitor.runProgram maps back to Path). A missing dir gives
    ''' an empty list.
    ''' </summary>
    Public Function sendFilesForDirectory(ByVal dir As String) As List(Of HashMap)
        Dim apps As New List(Of HashMap)
        If Not Directory.Exists(dir) Then Return apps
        Dim files As String() = Directory.GetFiles(dir)
        Array.Sort(files)
        For Each filePath As String In files
            Dim extension As String = Path.GetExtension(filePath).ToLower()
            If extension <> ".exe" And extension <> ".lnk" Then Continue For
            Dim target As String = filePath
            If extension = ".lnk" Then
                target = Utils.getShortcutTarget(filePath)
                If target = "" Then target = filePath
            End If
            Dim app As New HashMap
            app("Name") = Path.GetFileNameWithoutExtension(filePath)
            app("Path") = target
            app("AppKey") = Utils.GenerateHash(filePath)
            apps.Add(app)
        Next
        Return apps
    End Function

    Public Function GetInstalledApps()
        Dim path As String = System.Environment.GetFolderPath(Environment.SpecialFolder.StartMenu)
        Console.WriteLine(path)

        Return True
    End Function

End Module
