' Turns a file path into an icon image for display, drawing on two sources. getIconBitmapForPath
' first asks getExtraLargeIconFromPath for a 48, 64, 128 or 256 pixel image split out of the
' file's first icon, chosen by maxIconSize, and redraws it onto a square bitmap of that size. When
' that gives nothing or fails, it falls back to getLargeIconFromPath, which looks the file up in
' the shell's system image list through shell32 and comctl32. The interop structures and the
' IImageList interface must match native layouts for these calls to work. GetThumbnail separately
' pulls an embedded thumbnail out of an image file's metadata.
Imports System
Imports System.Runtime.InteropServices
Imports System.IO
Imports System.Drawing
Imports System.Drawing.Imaging
Imports TallaTor.TKageyu.Utils

Module IconMod

    ''' <summary>
    ''' Mirrors the native SHFILEINFO record field by field; SHGetFileInfo writes into it, so field
    ''' order and the fixed inline buffer sizes of 260 and 80 characters must stay as they are.
    ''' </summary>
    Private Structure SHFILEINFO
        Public hIcon As IntPtr
        Public iIcon As Integer
        Public dwAttributes As Integer
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=260)>
        Public szDisplayName As String
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=80)>
        Public szTypeName As String
    End Structure

    Private Const SHGFI_ICON As Integer = &H100
    Private Const SHGFI_SMALLICON As Integer = &H1
    Private Const SHGFI_LARGEICON As Integer = &H0
    Private Const SHGFI_SYSICONINDEX As UInteger = &H4000UI
    ''' <summary>
    ''' The property id of the thumbnail that GetThumbnail reads.
    ''' </summary>
    Private Const THUMBNAIL_DATA As Integer = 20507

    'Icon Index access
    '------Begin-----'
    Private Const FILE_ATTRIBUTE_DIRECTORY As Integer = 16
    Private Const FILE_ATTRIBUTE_NORMAL As Integer = 128

    <Flags()>
    Private Enum SHGetFileInfoConstants
        SHGFI_ICON = &H100
        SHGFI_DISPLAYNAME = &H200
        SHGFI_TYPENAME = &H400
        SHGFI_ATTRIBUTES = &H800
        SHGFI_ICONLOCATION = &H1000
        SHGFI_EXETYPE = &H2000
        SHGFI_SYSICONINDEX = &H4000
        SHGFI_LINKOVERLAY = &H8000
        SHGFI_SELECTED = &H10000
        SHGFI_ATTR_SPECIFIED = &H20000
        SHGFI_LARGEICON = &H0
        SHGFI_SMALLICON = &H1
        SHGFI_OPENICON = &H2
        SHGFI_SHELLICONSIZE = &H4
        SHGFI_USEFILEATTRIBUTES = &H10
        SHGFI_ADDOVERLAYS = &H20
        SHGFI_OVERLAYINDEX = &H40
    End Enum

    Public Enum SysImageListSize As Integer
        'Large icons
        largeIcons = &H0
        'Small icons
        smallIcons = &H1
        'Extra large icons in XP
        extraLargeIcons = &H2
    End Enum

    ''' <summary>
    ''' Both declarations bind the same shell32 export by ordinal 727; they differ only in
    ''' marshaling the out parameter, here as an IImageList object, below as a raw handle that
    ''' ImageList_GetIcon accepts.
    ''' </summary>
    Private Declare Function SHGetImageList Lib "shell32.dll" Alias "#727" (ByVal iImageList As Integer, ByRef riid As Guid, ByRef ppv As IImageList) As Integer

    Private Declare Function SHGetImageListHandle Lib "shell32.dll" Alias "#727" (ByVal iImageList As Integer, ByRef riid As Guid, ByRef handle As IntPtr) As Integer
    'Only access the int handle

    Private Declare Auto Function SHGetFileInfo Lib "shell32.dll" (
           ByVal pszPath As String,
           ByVal dwFileAttributes As Integer,
           ByRef psfi As SHFILEINFO,
           ByVal cbFileInfo As Integer,
           ByVal uFlags As Integer
       ) As IntPtr
    ''' <summary>
    ''' Returns a new icon handle for image i of the list himl, drawn with the given ILD flags.
    ''' </summary>
    Private Declare Function ImageList_GetIcon Lib "comctl32" (ByVal himl As IntPtr, ByVal i As Integer, ByVal flags As Integer) As IntPtr

    ''' <summary>
    ''' The Guid must equal the one passed to SHGetImageList. Methods are called through the vtable
    ''' in declaration order, so none may be reordered, added or removed; PreserveSig makes each
    ''' return its HRESULT as an Integer instead of throwing.
    ''' </summary>
    <ComImportAttribute()>
    <GuidAttribute("46EB5926-582E-4017-9FDF-E8998DAA0950")>
    <InterfaceTypeAttribute(ComInterfaceType.InterfaceIsIUnknown)>
    Private Interface IImageList
        <PreserveSig()>
        Function Add(ByVal hbmImage As IntPtr, ByVal hbmMask As IntPtr, ByRef pi As Integer) As Integer
        <PreserveSig()>
        Function ReplaceIcon(ByVal i As Integer, ByVal hicon As IntPtr, ByRef pi As Integer) As Integer
        <PreserveSig()>
        Function SetOverlayImage(ByVal iImage As Integer, ByVal iOverlay As Integer) As Integer
        <PreserveSig()>
        Function Replace(ByVal i As Integer, ByVal hbmImage As IntPtr, ByVal hbmMask As IntPtr) As Integer
        <PreserveSig()>
        Function AddMasked(ByVal hbmImage As IntPtr, ByVal crMask As Integer, ByRef pi As Integer) As Integer

        <PreserveSig()>
        Function Draw(ByRef pimldp As IMAGELISTDRAWPARAMS) As Integer
        <PreserveSig()>
        Function Remove(ByVal i As Integer) As Integer
        <PreserveSig()>
        Function GetIcon(ByVal i As Integer, ByVal flags As Integer, ByRef picon As IntPtr) As Integer
        <PreserveSig()>
        Function GetImageInfo(ByVal i As Integer, ByRef pImageInfo As IMAGEINFO) As Integer
        <PreserveSig()>
        Function Copy(ByVal iDst As Integer, ByVal punkSrc As IImageList, ByVal iSrc As Integer, ByVal uFlags As Integer) As Integer
        <PreserveSig()>
        Function Merge(ByVal i1 As Integer, ByVal punk2 As IImageList, ByVal i2 As Integer, ByVal dx As Integer, ByVal dy As Integer, ByRef riid As Guid, ByRef ppv As IntPtr) As Integer
        <PreserveSig()>
        Function Clone(ByRef riid As Guid, ByRef ppv As IntPtr) As Integer
        <PreserveSig()>
        Function GetImageRect(ByVal i As Integer, ByRef prc As RECT) As Integer
        <PreserveSig()>
        Function GetIconSize(ByRef cx As Integer, ByRef cy As Integer) As Integer
        <PreserveSig()>
        Function SetIconSize(ByVal cx As Integer, ByVal cy As Integer) As Integer
        <PreserveSig()>
        Function GetImageCount(ByRef pi As Integer) As Integer
        <PreserveSig()>
        Function SetImageCount(ByVal uNewCount As Integer) As Integer
        <PreserveSig()>
        Function SetBkColor(ByVal clrBk As Integer, ByRef pclr As Integer) As Integer
        <PreserveSig()>
        Function GetBkColor(ByRef pclr As Integer) As Integer
        <PreserveSig()>
        Function BeginDrag(ByVal iTrack As Integer, ByVal dxHotspot As Integer, ByVal dyHotspot As Integer) As Integer
        <PreserveSig()>
        Function EndDrag() As Integer
        <PreserveSig()>
        Function DragEnter(ByVal hwndLock As IntPtr, ByVal x As Integer, ByVal y As Integer) As Integer
        <PreserveSig()>
        Function DragLeave(ByVal hwndLock As IntPtr) As Integer
        <PreserveSig()>
        Function DragMove(ByVal x As Integer, ByVal y As Integer) As Integer
        <PreserveSig()>
        Function SetDragCursorImage(ByRef punk As IImageList, ByVal iDrag As Integer, ByVal dxHotspot As Integer, ByVal dyHotspot As Integer) As Integer
        <PreserveSig()>
        Function DragShowNolock(ByVal fShow As Integer) As Integer
        <PreserveSig()>
        Function GetDragImage(ByRef ppt As Point, ByRef pptHotspot As Point, ByRef riid As Guid, ByRef ppv As IntPtr) As Integer
        <PreserveSig()>
        Function GetItemFlags(ByVal i As Integer, ByRef dwFlags As Integer) As Integer
        <PreserveSig()>
        Function GetOverlayImage(ByVal iOverlay As Integer, ByRef piIndex As Integer) As Integer
    End Interface
    Private Structure RECT
        Public left As Integer
        Public top As Integer
        Public right As Integer
        Public bottom As Integer
    End Structure
    Private Structure IMAGELISTDRAWPARAMS
        Public cbSize As Integer
        Public himl As IntPtr
        Public i As Integer
        Public hdcDst As IntPtr
        Public x As Integer
        Public y As Integer
        Public cx As Integer
        Public cy As Integer
        Public xBitmap As Integer        ' x offest from the upperleft of bitmap
        Public yBitmap As Integer        ' y offset from the upperleft of bitmap
        Public rgbBk As Integer
        Public rgbFg As Integer
        Public fStyle As Integer
        Public dwRop As Integer
        Public fState As Integer
        Public Frame As Integer
        Public crEffect As Integer
    End Structure
    Private Structure IMAGEINFO
        Public hbmImage As IntPtr
        Public hbmMask As IntPtr
        Public Unused1 As Integer
        Public Unused2 As Integer
        Public rcImage As RECT
    End Structure
    Public Enum ImageListDrawItemConstants As Integer
        ILD_NORMAL = &H0
        ILD_TRANSPARENT = &H1
        ILD_BLEND25 = &H2
        ILD_SELECTED = &H4
        ILD_MASK = &H10
        ILD_IMAGE = &H20
        ILD_ROP = &H40
        ILD_PRESERVEALPHA = &H1000
        ILD_SCALE = &H2000
        ILD_DPISCALE = &H4000
    End Enum

    'Icon Index access
    '------End-----'

    <Flags()>
    Public Enum ShellIconStateConstants
        ShellIconStateNormal = &H0
        ShellIconStateLinkOverlay = &H8000
        ShellIconStateSelected = &H10000
        ShellIconStateOpen = &H2
        ShellIconAddOverlays = &H20
    End Enum

    ''' <summary>
    ''' Gets the shell's icon for filePath from the extra-large system image list: SHGetFileInfo
    ''' with SHGFI_SYSICONINDEX only fills fi.iIcon with a position in that shared list, and
    ''' ImageList_GetIcon turns that position into an icon. Returns Nothing when no handle comes
    ''' back.
    ''' </summary>
    Public Function getLargeIconFromPath(ByVal filePath As String) As Icon
        Dim fi As SHFILEINFO = Nothing
        Dim significantState As ShellIconStateConstants = ShellIconStateConstants.ShellIconStateNormal
        Dim hIcon As IntPtr = IntPtr.Zero
        Dim hImageList As IntPtr = IntPtr.Zero
        Dim iImageList As IImageList = Nothing
        Dim iSize As SysImageListSize = SysImageListSize.extraLargeIcons

        Const ILD_TRANSPARENT As Integer = &H1

        Dim iconFlags As SHGetFileInfoConstants
        Dim attributes As Integer 'Not used with SHGFI_USEFILEATTRIBUTES

        iconFlags = SHGetFileInfoConstants.SHGFI_SYSICONINDEX 'Retrieve the index of the icon
        Dim iiL As Integer = SHGetImageList(CInt(Fix(iSize)), _
         New Guid("46EB5926-582E-4017-9FDF-E8998DAA0950"), _
         iImageList)
        SHGetImageListHandle(CInt(Fix(iSize)), _
      New Guid("46EB5926-582E-4017-9FDF-E8998DAA0950"), _
      hImageList)
        ' The native call needs the marshaled byte size, which includes both inline character
        ' buffers, not the managed size.
        Dim cbSizeFileInfo As UInteger = Marshal.SizeOf(fi.[GetType]())
        ' Flags are SHGFI_SYSICONINDEX Or 0 (normal state), so no icon handle is created here;
        ' only fi.iIcon is wanted.
        Dim retVal As IntPtr = SHGetFileInfo(filePath, _
         attributes, fi, CInt(cbSizeFileInfo), _
         CInt(iconFlags Or CInt(significantState)))

        hIcon = ImageList_GetIcon(hImageList, fi.iIcon, ILD_TRANSPARENT)


        Dim hIconX As Icon = Nothing
        If hIcon <> IntPtr.Zero Then
            hIconX = Icon.FromHandle(hIcon)
        End If

        Return hIconX
    End Function

    ''' <summary>
    ''' Picks one image from the first icon IconExtractor finds in filename, by maxIconSize; returns
    ''' Nothing when no 48, 64, 128 or 256 pixel image exists or any step throws, since exceptions
    ''' are only logged.
    ''' </summary>
    Public Function getExtraLargeIconFromPath(ByVal filename As String, maxIconSize As Integer) As Icon
        Dim iconBuffer As Icon = Nothing

        Try
            writeDebugLog("Start icon large: " & filename)
            Dim allIcons() As Icon = Nothing
            Dim ica As IconExtractor = New IconExtractor(filename)
            writeDebugLog("Start icon large 1: " & filename)
            Dim ic = ica.GetIcon(0)

            Dim largeIconSizeIndex As Integer = -1
            Dim hugeIconSizeIndex As Integer = -1
            Dim extraLargeIconSizeIndex As Integer = -1
            Dim extraHugeIconSizeIndex As Integer = -1
            writeDebugLog("Start icon large 2: " & filename)
            ' SplitIcon yields one Icon per image, so the loop below can test each image's own
            ' Width and Height.
            allIcons = IconExtractor.SplitIcon(ic)
            writeDebugLog("Start icon large 3: " & filename)
            Dim i As Integer = 0
            ' Only exact squares of 48, 64, 128 and 256 are recorded; when a size occurs twice,
            ' the later position overwrites the earlier.
            For Each thisIcon In allIcons
                If thisIcon.Width = 48 And thisIcon.Height = 48 Then largeIconSizeIndex = i
                If thisIcon.Width = 64 And thisIcon.Height = 64 Then hugeIconSizeIndex = i
                If thisIcon.Width = 128 And thisIcon.Height = 128 Then extraLargeIconSizeIndex = i
                If thisIcon.Width = 256 And thisIcon.Height = 256 Then extraHugeIconSizeIndex = i

                i = i + 1
            Next
            writeDebugLog("Start icon large 4: " & filename)
            ' Preference: maxIconSize up to 64 takes a 64 image first; 64 and up then tries 128,
            ' then 256; otherwise 64, then 48. Example: maxIconSize 100 with images of 48, 64 and
            ' 256 skips the first branch, finds no 128, takes 256. With maxIconSize 32 and only 48
            ' and 128, every branch needing 64 fails and 48 is chosen.
            If hugeIconSizeIndex >= 0 And maxIconSize <= 64 Then
                iconBuffer = allIcons(hugeIconSizeIndex)
            ElseIf extraLargeIconSizeIndex >= 0 And maxIconSize >= 64 Then
                iconBuffer = allIcons(extraLargeIconSizeIndex)
            ElseIf extraHugeIconSizeIndex >= 0 And maxIconSize >= 64 Then
                iconBuffer = allIcons(extraHugeIconSizeIndex)
            ElseIf hugeIconSizeIndex >= 0 Then
                iconBuffer = allIcons(hugeIconSizeIndex)
            ElseIf largeIconSizeIndex >= 0 Then
                iconBuffer = allIcons(largeIconSizeIndex)
            Else
                iconBuffer = Nothing
            End If

            ica = Nothing
        Catch ex As Exception
            writeDebugLog("Start icon EX: " & ex.Message)
        End Try


        Return iconBuffer
    End Function
    ''' <summary>
    ''' Saves the icon in ICO format and reads the 16-bit value at byte 12: after the 6-byte file
    ''' header that is the bit-count field of the first directory entry, so only the first image's
    ''' depth is reported.
    ''' </summary>
    Private Function GetIconBitDepth(ByVal icon As Icon) As Integer
        If icon Is Nothing Then
            Throw New ArgumentNullException("icon")
        End If

        Dim Buffer As Byte() = Nothing
        ' Im sure there is a way to figure it out on the fly, but I couldn't 
        ' see it, so I guess I'll do some file io :-/
        Using MS As New MemoryStream()
            icon.Save(MS)
            Buffer = MS.ToArray()
        End Using ' Cleans up the memory stream
        Return BitConverter.ToInt16(Buffer, 12)
    End Function

    ''' <summary>
    ''' Returns a maxIconSize by maxIconSize bitmap of the file's icon, or the shell's icon at its
    ''' own size when no suitable image is found in the file's icon.
    ''' </summary>
    Public Function getIconBitmapForPath(ByVal filename As String, maxIconSize As Integer) As Bitmap
        writeDebugLog("Icon start:" & filename)
        ' Starts False and becomes True only once an image from the file's icon was found; it
        ' decides whether the shell fallback below runs.
        Dim gotExtra As Boolean
        Dim iconBuffer As Icon
        Dim returnBitmap As Bitmap
        
        Try
            ' A case-insensitive match on this exact path returns a bundled image directly,
            ' skipping both lookups and the resizing.
            If filename.ToLower() = "c:\windows\explorer.exe" Then
                Return My.Resources.WindowsIcon
            End If

            Try
                iconBuffer = getExtraLargeIconFromPath(filename, maxIconSize)
            Catch ex As Exception

            End Try


            If Not iconBuffer Is Nothing Then
                gotExtra = True


                If True Then
                    writeDebugLog("Icon small start:" & filename)
                    returnBitmap = New Bitmap(maxIconSize, maxIconSize)
                    Dim newGraphics As Graphics = Graphics.FromImage(returnBitmap)
                    newGraphics.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
                    ' The chosen image is stretched over the whole square; for example a 256 image
                    ' with maxIconSize 64 is drawn at a quarter of its width and height, smoothed
                    ' by the bicubic mode set above.
                    Using alphaBitmap As Bitmap = TKageyu.Utils.IconConverter.IconToAlphaBitmap(iconBuffer)
                        newGraphics.DrawImage(alphaBitmap, 0, 0, returnBitmap.Width, returnBitmap.Height)
                    End Using
                    newGraphics.Dispose()
                    writeDebugLog("Icon small end:" & filename)
                End If
            End If
        Catch ex As Exception
            writeDebugLog("ICON ERROR " & ex.Message & " " & filename)
            Console.WriteLine("ICON ERROR " & ex.Message & " " & filename)
            ' Any error in the block above, even after gotExtra became True, resets it so the
            ' shell icon lookup below still runs.
            gotExtra = False
        End Try

        If gotExtra = False Then
            writeDebugLog("Icon large start:" & filename)

            Try
                ' The shell icon comes at the system image list's own size and is converted as is,
                ' not scaled to maxIconSize.
                iconBuffer = getLargeIconFromPath(filename)
            Catch ex As Exception

            End Try

            writeDebugLog("Icon large end:" & filename)
            ' Without an icon from either lookup, Nothing is returned.
            If iconBuffer IsNot Nothing Then returnBitmap = iconBuffer.ToBitmap()
        End If

        Return returnBitmap

    End Function

    ''' <summary>
    ''' Returns the thumbnail image stored in the THUMBNAIL_DATA metadata property, or Nothing when
    ''' the file has none; any error shows a message box and also gives Nothing.
    ''' </summary>
    Public Function GetThumbnail(path As String) As Image
        Dim ms As MemoryStream
        Dim fs1 As FileStream


        Try

            Dim img As Image
            fs1 = File.OpenRead(path)
            ' Passing False for validateImageData skips checking the picture data, since only the
            ' property list is read here.
            img = Image.FromStream(fs1, False, False)
            Dim hasThumbnail As Boolean = False
            For i As Integer = 0 To img.PropertyIdList.Length - 1
                If img.PropertyIdList(i) = THUMBNAIL_DATA Then
                    hasThumbnail = True
                    Exit For
                End If
            Next
            'If there is no thumbnail we can not retreive it  
            If Not hasThumbnail Then
                fs1.Close()
                img.Dispose()
                Return Nothing
            End If
            ' The property is copied out before the source image and stream are closed;
            ' myProp.Value keeps the raw thumbnail bytes.
            Dim myProp As PropertyItem = img.GetPropertyItem(THUMBNAIL_DATA)
            fs1.Close()
            img.Dispose()

            'Create the properties for the thumb  
            Dim tArray As Byte()
            tArray = myProp.Value
            ms = New MemoryStream(tArray.Length)
            ms.Write(tArray, 0, tArray.Length)
            ' Rewinding is required: after Write the position is at the end and Image.FromStream
            ' would find no data.
            ms.Position = 0
            ' ms is left open because an Image read from a stream needs that stream for as long as
            ' the image is used.
            Return Image.FromStream(ms)
        Catch ex As Exception
            If fs1 IsNot Nothing Then fs1.Close()
            MsgBox("THUMB " & ex.Message)
        End Try
    End Function

End Module
