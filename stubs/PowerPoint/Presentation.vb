' Stand-in for PowerPoint's presentation and slide objects (Presentation, Slides, Slide, Shapes,
' TextFrame, NotesPage, TimeLine, SlideShowTransition), filled from the presentation text file.
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.IO
Imports System.Runtime.InteropServices

Public Class Presentation
    Private filePath As String
    Private slideList As New List(Of Slide)

    ''' <summary>
    ''' Each line of the file is one slide: title|notes|hidden. Blank lines are skipped.
    ''' </summary>
    Friend Sub New(ByVal path As String)
        filePath = path
        For Each line As String In File.ReadAllLines(path)
            If line.Trim() <> "" Then
                Dim parts As String() = line.Split("|"c)
                Dim notes As String = ""
                Dim hidden As Boolean = False
                If parts.Length > 1 Then notes = parts(1)
                If parts.Length > 2 Then hidden = (parts(2).Trim() = "1")
                slideList.Add(New Slide(slideList.Count + 1, parts(0), notes, hidden))
            End If
        Next
    End Sub

    Public ReadOnly Property Name() As String
        Get
            Return System.IO.Path.GetFileName(filePath)
        End Get
    End Property

    Public ReadOnly Property Slides() As Slides
        Get
            Return New Slides(slideList)
        End Get
    End Property

    ''' <summary>
    ''' Throws while no show runs, as PowerPoint does.
    ''' </summary>
    Public ReadOnly Property SlideShowWindow() As SlideShowWindow
        Get
            SyncLock Application.showLock
                If Not Application.showRunning Then
                    Throw New COMException("Presentation.SlideShowWindow : No slide show is running.")
                End If
            End SyncLock
            Return New SlideShowWindow(Me)
        End Get
    End Property

    Public ReadOnly Property SlideShowSettings() As SlideShowSettings
        Get
            Return New SlideShowSettings(Me)
        End Get
    End Property

    ''' <summary>
    ''' Real index of the next visible slide after (direction 1) or before (direction -1) from.
    ''' Returns from when there is none, so the show stays in range.
    ''' </summary>
    Friend Function stepVisible(ByVal from As Integer, ByVal direction As Integer) As Integer
        Dim i As Integer = from + direction
        Do While i >= 1 And i <= slideList.Count
            If Not slideList(i - 1).isHidden Then
                Return i
            End If
            i += direction
        Loop
        Return from
    End Function
End Class

Public Class Slides
    Private slideList As List(Of Slide)

    Friend Sub New(ByVal list As List(Of Slide))
        slideList = list
    End Sub

    Public ReadOnly Property Count() As Integer
        Get
            Return slideList.Count
        End Get
    End Property

    Default Public ReadOnly Property Item(ByVal index As Integer) As Slide
        Get
            If index < 1 Or index > slideList.Count Then
                Throw New COMException("Slides.Item : Integer out of range.")
            End If
            Return slideList(index - 1)
        End Get
    End Property
End Class

Public Class Slide
    Friend isHidden As Boolean
    Private index As Integer
    Private title As String
    Private notes As String

    Friend Sub New(ByVal slideIndex As Integer, ByVal slideTitle As String, ByVal slideNotes As String, ByVal hidden As Boolean)
        index = slideIndex
        title = slideTitle
        notes = slideNotes
        isHidden = hidden
    End Sub

    Public ReadOnly Property SlideIndex() As Integer
        Get
            Return index
        End Get
    End Property

    Public ReadOnly Property SlideShowTransition() As SlideShowTransition
        Get
            Return New SlideShowTransition(isHidden)
        End Get
    End Property

    ''' <summary>
    ''' Shape 1 is the title placeholder. It has a text frame only when the slide has a title.
    ''' </summary>
    Public ReadOnly Property Shapes() As Shapes
        Get
            Return New Shapes(New Shape(title <> "", title))
        End Get
    End Property

    Public ReadOnly Property NotesPage() As NotesPage
        Get
            Return New NotesPage(notes)
        End Get
    End Property

    ''' <summary>
    ''' The file holds no animations, so the main sequence is always empty.
    ''' </summary>
    Public ReadOnly Property TimeLine() As TimeLine
        Get
            Return New TimeLine()
        End Get
    End Property

    ''' <summary>
    ''' Writes the slide as a PNG: its title in black on white. With no size given the image is
    ''' 960x540.
    ''' </summary>
    Public Sub Export(ByVal fileName As String, ByVal filterName As String, Optional ByVal scaleWidth As Integer = 0, Optional ByVal scaleHeight As Integer = 0)
        If LCase(filterName) <> "png" Then
            Throw New COMException("Slide.Export : Only the png filter is available.")
        End If
        If scaleWidth <= 0 Then scaleWidth = 960
        If scaleHeight <= 0 Then scaleHeight = 540
        Using bmp As New Bitmap(scaleWidth, scaleHeight)
            Using g As Graphics = Graphics.FromImage(bmp)
                g.Clear(Color.White)
                Using f As New Font(FontFamily.GenericSansSerif, scaleHeight / 12.0F, GraphicsUnit.Pixel)
                    Dim format As New StringFormat()
                    format.Alignment = StringAlignment.Center
                    format.LineAlignment = StringAlignment.Center
                    g.DrawString(title, f, Brushes.Black, New RectangleF(0, 0, scaleWidth, scaleHeight), format)
                End Using
            End Using
            bmp.Save(fileName, ImageFormat.Png)
        End Using
    End Sub
End Class

''' <summary>
''' Hidden is an MsoTriState: -1 for hidden, 0 for shown.
''' </summary>
Public Class SlideShowTransition
    Private isHidden As Boolean

    Friend Sub New(ByVal hidden As Boolean)
        isHidden = hidden
    End Sub

    Public ReadOnly Property Hidden() As Integer
        Get
            If isHidden Then Return -1
            Return 0
        End Get
    End Property
End Class

''' <summary>
''' Every shape in this stand-in is a placeholder, so Placeholders is the same list.
''' </summary>
Public Class Shapes
    Private shapeList As Shape()

    Friend Sub New(ByVal ParamArray list As Shape())
        shapeList = list
    End Sub

    Default Public ReadOnly Property Item(ByVal index As Integer) As Shape
        Get
            If index < 1 Or index > shapeList.Length Then
                Throw New COMException("Shapes.Item : Integer out of range.")
            End If
            Return shapeList(index - 1)
        End Get
    End Property

    Public ReadOnly Property Placeholders() As Shapes
        Get
            Return Me
        End Get
    End Property
End Class

Public Class Shape
    Private hasText As Boolean
    Private shapeText As String

    Friend Sub New(ByVal withText As Boolean, ByVal text As String)
        hasText = withText
        shapeText = text
    End Sub

    ''' <summary>
    ''' An MsoTriState: -1 when the shape holds text, 0 when it does not.
    ''' </summary>
    Public ReadOnly Property HasTextFrame() As Integer
        Get
            If hasText Then Return -1
            Return 0
        End Get
    End Property

    Public ReadOnly Property TextFrame() As TextFrame
        Get
            If Not hasText Then
                Throw New COMException("Shape.TextFrame : This type of shape cannot have a text frame.")
            End If
            Return New TextFrame(shapeText)
        End Get
    End Property
End Class

Public Class TextFrame
    Private frameText As String

    Friend Sub New(ByVal text As String)
        frameText = text
    End Sub

    Public ReadOnly Property TextRange() As TextRange
        Get
            Return New TextRange(frameText)
        End Get
    End Property
End Class

Public Class TextRange
    Private rangeText As String

    Friend Sub New(ByVal text As String)
        rangeText = text
    End Sub

    Public ReadOnly Property Text() As String
        Get
            Return rangeText
        End Get
    End Property
End Class

''' <summary>
''' Placeholder 1 is the slide image, which holds no text. Placeholder 2 is the notes body.
''' </summary>
Public Class NotesPage
    Private notes As String

    Friend Sub New(ByVal notesText As String)
        notes = notesText
    End Sub

    Public ReadOnly Property Shapes() As Shapes
        Get
            Return New Shapes(New Shape(False, ""), New Shape(True, notes))
        End Get
    End Property
End Class

Public Class TimeLine
    Public ReadOnly Property MainSequence() As Sequence
        Get
            Return New Sequence()
        End Get
    End Property
End Class

Public Class Sequence
    Public ReadOnly Property Count() As Integer
        Get
            Return 0
        End Get
    End Property
End Class
