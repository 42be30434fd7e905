Imports System.Net.Sockets
Imports System.Text
Imports System.Threading

''' <summary>
''' One connection: its socket, the buffer a read lands in, and the text received so far that has
''' not yet been taken as whole commands.
''' </summary>
Public Class StateObject
    Public Const BufferSize As Integer = 1024
    Private Shared lastSocketID As Integer

    Public workSocket As Socket
    Public buffer(BufferSize) As Byte
    Public socketID As String = CStr(Interlocked.Increment(lastSocketID))
    Private stringBuffer As New StringBuilder
    Private decoder As Decoder = Encoding.UTF8.GetDecoder()

    ''' <summary>
    ''' Appends the bytes just read as UTF-8 text. The decoder keeps a character split across two
    ''' reads until its remaining bytes arrive.
    ''' </summary>
    Public Sub commitToBuffer(ByVal bytesRead As Integer)
        Dim chars(decoder.GetCharCount(buffer, 0, bytesRead)) As Char
        Dim count As Integer = decoder.GetChars(buffer, 0, bytesRead, chars, 0)
        stringBuffer.Append(chars, 0, count)
    End Sub

    Public Function getStringBuffer() As String
        Return stringBuffer.ToString()
    End Function

    Public Sub setBuff(ByVal text As String)
        stringBuffer = New StringBuilder(text)
    End Sub
End Class
