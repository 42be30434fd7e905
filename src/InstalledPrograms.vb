Imports System.Xml.Serialization
Imports System.IO
Imports System.Drawing.Imaging

Module InstalledPrograms
    
    ''' <summary>
    ''' Only writes the current user's Start Menu folder path to the console. The result is always
    ''' True.
    ''' </summary>
    Public Function sendFilesForDirectory(ByVal dir As String)
        Dim tosend
        Return tosend
    End Function

    Public Function GetInstalledApps()
        Dim path As String = System.Environment.GetFolderPath(Environment.SpecialFolder.StartMenu)
        Console.WriteLine(path)

        Return True
    End Function

End Module
