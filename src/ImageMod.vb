Imports System.Drawing.Imaging

Module ImageMod
    
    ''' <summary>
    ''' Encodes theImage as JPEG at quality 85 and replaces data with a newly allocated array
    ''' holding the encoded bytes.
    ''' </summary>
    Public Sub setJPEGDataFromImage(ByVal theImage As Bitmap, ByRef data() As Byte)
        Dim myEncoder As System.Drawing.Imaging.Encoder = System.Drawing.Imaging.Encoder.Quality
        ' Get an ImageCodecInfo object that represents the JPEG codec.
        Dim theInfo() As ImageCodecInfo = ImageCodecInfo.GetImageEncoders
        Dim i As ImageCodecInfo
        Dim jpgEncoder As ImageCodecInfo

        ' If several encoders report image/jpeg, the last one in the list is used.
        For Each i In theInfo
            If i.MimeType = "image/jpeg" Then
                jpgEncoder = i
            End If
        Next
        'is the ImageCodecInfo used to save a JPEG.
        'create an EncoderParameters collection that contains one
        'EncoderParameter object.
        Dim myEncoderParameters As New EncoderParameters(1)
        myEncoderParameters.Param(0) = New EncoderParameter(myEncoder, 85L)
        'save the image as a JPEG file with quality level 85.

        Dim ms As New System.IO.MemoryStream()
        theImage.Save(ms, jpgEncoder, myEncoderParameters)


        ReDim data(ms.Length - 1)

        ' Save leaves the stream position at the end, so it is rewound before Read.
        ms.Position = 0
        ms.Read(data, 0, ms.Length)
    End Sub

End Module
