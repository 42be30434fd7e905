' Stands in for Windows Script Host's shortcut types (IWshRuntimeLibrary, ProgId WScript.Shell).
' CreateShortcut reads the target of a .lnk file by parsing the Shell Link binary file format.

Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Text

Namespace IWshRuntimeLibrary

    Public Interface WshShell
        Function CreateShortcut(ByVal PathLink As String) As Object
    End Interface

    Public Interface IWshShortcut
        ReadOnly Property TargetPath() As String
    End Interface

    ''' <summary>
    ''' Found by CreateObject("WScript.Shell") through its ProgId.
    ''' </summary>
    <ProgId("WScript.Shell"), ComVisible(True)>
    Public Class WshShellClass
        Implements WshShell

        Public Function CreateShortcut(ByVal PathLink As String) As Object Implements WshShell.CreateShortcut
            Return New WshShortcut(PathLink)
        End Function
    End Class

    ''' <summary>
    ''' A shortcut read from a .lnk file. TargetPath is "" when the file is not a readable link.
    ''' </summary>
    Public Class WshShortcut
        Implements IWshShortcut

        Private target As String = ""

        Public Sub New(ByVal PathLink As String)
            Try
                target = readTarget(PathLink)
            Catch ex As Exception
                target = ""
            End Try
        End Sub

        Public ReadOnly Property TargetPath() As String Implements IWshShortcut.TargetPath
            Get
                Return target
            End Get
        End Property

        ' LinkFlags bits
        Private Const HAS_LINK_TARGET_ID_LIST As Integer = &H1
        Private Const HAS_LINK_INFO As Integer = &H2
        Private Const HAS_NAME As Integer = &H4
        Private Const HAS_RELATIVE_PATH As Integer = &H8
        Private Const IS_UNICODE As Integer = &H80
        ' LinkInfoFlags bit
        Private Const VOLUME_ID_AND_LOCAL_BASE_PATH As Integer = &H1

        Private Shared ReadOnly LINK_CLSID As New Guid("00021401-0000-0000-C000-000000000046")

        Private Shared Function readTarget(ByVal PathLink As String) As String
            If Not File.Exists(PathLink) Then
                Return ""
            End If
            Dim data() As Byte = File.ReadAllBytes(PathLink)

            ' ShellLinkHeader: 76 bytes, starting with its size and the link class id.
            If data.Length < &H4C OrElse BitConverter.ToInt32(data, 0) <> &H4C Then
                Return ""
            End If
            Dim clsidBytes(15) As Byte
            Array.Copy(data, 4, clsidBytes, 0, 16)
            If New Guid(clsidBytes) <> LINK_CLSID Then
                Return ""
            End If
            Dim linkFlags As Integer = BitConverter.ToInt32(data, &H14)
            Dim pos As Integer = &H4C

            ' LinkTargetIDList: a 2 byte size, then the list, which is skipped.
            If (linkFlags And HAS_LINK_TARGET_ID_LIST) <> 0 Then
                pos += 2 + BitConverter.ToUInt16(data, pos)
            End If

            ' LinkInfo: LocalBasePath followed by CommonPathSuffix.
            If (linkFlags And HAS_LINK_INFO) <> 0 Then
                Dim infoStart As Integer = pos
                Dim infoSize As Integer = BitConverter.ToInt32(data, infoStart)
                Dim infoHeaderSize As Integer = BitConverter.ToInt32(data, infoStart + 4)
                Dim infoFlags As Integer = BitConverter.ToInt32(data, infoStart + 8)
                pos += infoSize
                If (infoFlags And VOLUME_ID_AND_LOCAL_BASE_PATH) <> 0 Then
                    Dim basePath As String
                    Dim suffix As String
                    ' A header of 0x24 bytes or more also gives Unicode offsets.
                    If infoHeaderSize >= &H24 AndAlso BitConverter.ToInt32(data, infoStart + &H1C) <> 0 Then
                        basePath = readUnicodeZ(data, infoStart + BitConverter.ToInt32(data, infoStart + &H1C))
                        suffix = readUnicodeZ(data, infoStart + BitConverter.ToInt32(data, infoStart + &H20))
                    Else
                        basePath = readAnsiZ(data, infoStart + BitConverter.ToInt32(data, infoStart + &H10))
                        suffix = readAnsiZ(data, infoStart + BitConverter.ToInt32(data, infoStart + &H18))
                    End If
                    If basePath <> "" Then
                        Return basePath + suffix
                    End If
                End If
            End If

            ' StringData: NAME_STRING, then RELATIVE_PATH, each a 2 byte character count and the
            ' characters without a terminator.
            Dim isUnicodeText As Boolean = (linkFlags And IS_UNICODE) <> 0
            If (linkFlags And HAS_NAME) <> 0 Then
                readCountedString(data, pos, isUnicodeText)
            End If
            If (linkFlags And HAS_RELATIVE_PATH) <> 0 Then
                Dim relativePath As String = readCountedString(data, pos, isUnicodeText)
                relativePath = relativePath.Replace("\"c, Path.DirectorySeparatorChar)
                Dim linkFolder As String = Path.GetDirectoryName(Path.GetFullPath(PathLink))
                Return Path.GetFullPath(Path.Combine(linkFolder, relativePath))
            End If

            Return ""
        End Function

        ' Reads a counted string at pos and moves pos past it.
        Private Shared Function readCountedString(ByVal data() As Byte, ByRef pos As Integer, ByVal isUnicodeText As Boolean) As String
            Dim count As Integer = BitConverter.ToUInt16(data, pos)
            pos += 2
            Dim text As String
            If isUnicodeText Then
                text = Encoding.Unicode.GetString(data, pos, count * 2)
                pos += count * 2
            Else
                text = Encoding.Default.GetString(data, pos, count)
                pos += count
            End If
            Return text
        End Function

        Private Shared Function readAnsiZ(ByVal data() As Byte, ByVal start As Integer) As String
            Dim finish As Integer = Array.IndexOf(data, CByte(0), start)
            Return Encoding.Default.GetString(data, start, finish - start)
        End Function

        Private Shared Function readUnicodeZ(ByVal data() As Byte, ByVal start As Integer) As String
            Dim finish As Integer = start
            While data(finish) <> 0 OrElse data(finish + 1) <> 0
                finish += 2
            End While
            Return Encoding.Unicode.GetString(data, start, finish - start)
        End Function
    End Class

End Namespace
