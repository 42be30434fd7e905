' Stand-in for the TKageyu icon extractor library (TKageyu.Utils.IconExtractor and
' TKageyu.Utils.IconConverter): reads the icon groups from a program file's Win32 resources
' through AsmResolver and hands them out as System.Drawing icons and alpha bitmaps.
Imports System
Imports System.Collections.Generic
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.IO
Imports System.Runtime.InteropServices
Imports AsmResolver.PE
Imports AsmResolver.PE.Win32Resources.Icon

Namespace TKageyu.Utils

    ''' <summary>
    ''' The icon groups (RT_GROUP_ICON) of one program file. The constructor throws when the file
    ''' cannot be read as a PE image or has no icon group.
    ''' </summary>
    Public Class IconExtractor

        ''' <summary>
        ''' One .ico file image per icon group, in resource directory order.
        ''' </summary>
        Private icoFiles As New List(Of Byte())

        Public Sub New(ByVal fileName As String)
            Dim image As PEImage = PEImage.FromBytes(File.ReadAllBytes(fileName))
            If image.Resources IsNot Nothing Then
                Dim resource As IconResource = IconResource.FromDirectory(image.Resources, IconType.Icon)
                If resource IsNot Nothing Then
                    For Each group As IconGroup In resource.Groups
                        Dim headers As New List(Of Byte())
                        Dim images As New List(Of Byte())
                        For Each entry As IconEntry In group.Icons
                            If entry.PixelData Is Nothing Then Continue For
                            headers.Add(New Byte() {entry.Width, entry.Height, entry.ColorCount, entry.Reserved,
                                                    CByte(entry.Planes And &HFF), CByte(entry.Planes >> 8),
                                                    CByte(entry.BitsPerPixel And &HFF), CByte(entry.BitsPerPixel >> 8)})
                            images.Add(AsmResolver.Extensions.WriteIntoArray(entry.PixelData))
                        Next
                        If images.Count > 0 Then icoFiles.Add(buildIco(headers, images))
                    Next
                End If
            End If
            If icoFiles.Count = 0 Then
                Throw New ArgumentException("The file has no icon resource: " & fileName)
            End If
        End Sub

        ''' <summary>
        ''' The icon group at index with all its images.
        ''' </summary>
        Public Function GetIcon(ByVal index As Integer) As Icon
            Return New Icon(New MemoryStream(icoFiles(index)))
        End Function

        ''' <summary>
        ''' One icon per image of the given icon. Images the runtime cannot make an icon of are left
        ''' out (Mono takes no 256 pixel and no PNG-compressed image as an icon).
        ''' </summary>
        Public Shared Function SplitIcon(ByVal icon As Icon) As Icon()
            Dim headers As New List(Of Byte())
            Dim images As New List(Of Byte())
            readIco(icon, headers, images)
            Dim result As New List(Of Icon)
            For i As Integer = 0 To images.Count - 1
                Try
                    result.Add(New Icon(New MemoryStream(buildIco(New List(Of Byte()) From {headers(i)}, New List(Of Byte()) From {images(i)}))))
                Catch ex As Exception
                End Try
            Next
            Return result.ToArray()
        End Function

        ''' <summary>
        ''' Writes an .ico file: ICONDIR, one ICONDIRENTRY per image, then the image data. Each
        ''' header holds the first 8 bytes of the entry (width, height, colour count, reserved,
        ''' planes, bit count).
        ''' </summary>
        Friend Shared Function buildIco(ByVal headers As List(Of Byte()), ByVal images As List(Of Byte())) As Byte()
            Dim ms As New MemoryStream()
            Dim writer As New BinaryWriter(ms)
            writer.Write(CUShort(0))
            writer.Write(CUShort(1))
            writer.Write(CUShort(images.Count))
            Dim offset As Integer = 6 + 16 * images.Count
            For i As Integer = 0 To images.Count - 1
                writer.Write(headers(i), 0, 8)
                writer.Write(images(i).Length)
                writer.Write(offset)
                offset += images(i).Length
            Next
            For Each data As Byte() In images
                writer.Write(data)
            Next
            writer.Flush()
            Return ms.ToArray()
        End Function

        ''' <summary>
        ''' Reads back the entry headers and image data of an icon from its saved .ico form.
        ''' </summary>
        Friend Shared Sub readIco(ByVal icon As Icon, ByVal headers As List(Of Byte()), ByVal images As List(Of Byte()))
            Dim ms As New MemoryStream()
            icon.Save(ms)
            Dim ico As Byte() = ms.ToArray()
            Dim count As Integer = BitConverter.ToUInt16(ico, 4)
            For i As Integer = 0 To count - 1
                Dim entryStart As Integer = 6 + 16 * i
                Dim header(7) As Byte
                Array.Copy(ico, entryStart, header, 0, 8)
                Dim size As Integer = BitConverter.ToInt32(ico, entryStart + 8)
                Dim data(size - 1) As Byte
                Array.Copy(ico, BitConverter.ToInt32(ico, entryStart + 12), data, 0, size)
                headers.Add(header)
                images.Add(data)
            Next
        End Sub
    End Class

    Public Class IconConverter

        ''' <summary>
        ''' The icon's image as a 32 bit ARGB bitmap that keeps the alpha channel. The image whose
        ''' size matches the icon's is used, else the first one. PNG-compressed images are decoded;
        ''' 32 bit BMP images have their BGRA pixels copied; other images (and 32 bit ones whose alpha
        ''' is all zero) go through Icon.ToBitmap, which applies the AND mask.
        ''' </summary>
        Public Shared Function IconToAlphaBitmap(ByVal icon As Icon) As Bitmap
            Dim headers As New List(Of Byte())
            Dim images As New List(Of Byte())
            IconExtractor.readIco(icon, headers, images)
            Dim index As Integer = 0
            For i As Integer = 0 To headers.Count - 1
                If entrySize(headers(i)(0)) = icon.Width And entrySize(headers(i)(1)) = icon.Height Then
                    index = i
                    Exit For
                End If
            Next
            Dim data As Byte() = images(index)

            If data.Length > 8 AndAlso data(0) = &H89 AndAlso data(1) = &H50 AndAlso data(2) = &H4E AndAlso data(3) = &H47 Then
                Using png As New Bitmap(New MemoryStream(data))
                    Dim result As New Bitmap(png.Width, png.Height, PixelFormat.Format32bppArgb)
                    Using g As Graphics = Graphics.FromImage(result)
                        g.DrawImage(png, 0, 0, png.Width, png.Height)
                    End Using
                    Return result
                End Using
            End If

            Dim headerSize As Integer = BitConverter.ToInt32(data, 0)
            Dim width As Integer = BitConverter.ToInt32(data, 4)
            Dim height As Integer = BitConverter.ToInt32(data, 8) \ 2
            Dim bitCount As Integer = BitConverter.ToUInt16(data, 14)
            If bitCount = 32 Then
                Dim hasAlpha As Boolean = False
                For p As Integer = headerSize + 3 To headerSize + width * height * 4 - 1 Step 4
                    If data(p) <> 0 Then
                        hasAlpha = True
                        Exit For
                    End If
                Next
                If hasAlpha Then
                    Dim result As New Bitmap(width, height, PixelFormat.Format32bppArgb)
                    Dim bits As BitmapData = result.LockBits(New Rectangle(0, 0, width, height), ImageLockMode.WriteOnly, PixelFormat.Format32bppArgb)
                    ' BMP rows are stored bottom-up.
                    For y As Integer = 0 To height - 1
                        Marshal.Copy(data, headerSize + (height - 1 - y) * width * 4, IntPtr.Add(bits.Scan0, y * bits.Stride), width * 4)
                    Next
                    result.UnlockBits(bits)
                    Return result
                End If
            End If

            Using singleIcon As New Icon(New MemoryStream(IconExtractor.buildIco(New List(Of Byte()) From {headers(index)}, New List(Of Byte()) From {data})))
                Return singleIcon.ToBitmap()
            End Using
        End Function

        ''' <summary>
        ''' An ICONDIRENTRY width or height byte as pixels (0 stands for 256).
        ''' </summary>
        Private Shared Function entrySize(ByVal value As Byte) As Integer
            If value = 0 Then Return 256
            Return value
        End Function
    End Class

End Namespace
