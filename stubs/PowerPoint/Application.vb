' Stand-in for PowerPoint's automation object, PowerPoint.Application. The presentation is read
' from the text file named in the TALLATOR_PRESENTATION environment variable, one slide per line
' as title|notes|hidden (hidden is 1 or 0). With no such file there is no active presentation.
Imports System.IO
Imports System.Runtime.InteropServices

''' <summary>
''' Each CreateObject call makes a new Application, so the slide-show state lives in Shared fields
''' for the whole process, guarded by showLock because several threads call in.
''' </summary>
<ProgId("PowerPoint.Application")>
Public Class Application

    Friend Shared showLock As New Object
    Friend Shared showRunning As Boolean
    ''' <summary>
    ''' Real index (1-based, hidden slides included) of the slide the show is on.
    ''' </summary>
    Friend Shared showIndex As Integer

    ''' <summary>
    ''' Reads the presentation file again on every call, so edits to it show up at once. Throws
    ''' when no presentation is open, as PowerPoint does.
    ''' </summary>
    Public ReadOnly Property ActivePresentation() As Presentation
        Get
            Dim path As String = Environment.GetEnvironmentVariable("TALLATOR_PRESENTATION")
            If path = "" OrElse Not File.Exists(path) Then
                Throw New COMException("Application.ActivePresentation : No presentation is open.")
            End If
            Return New Presentation(path)
        End Get
    End Property

    Public ReadOnly Property SlideShowWindows() As SlideShowWindows
        Get
            Return New SlideShowWindows(Me)
        End Get
    End Property

End Class

''' <summary>
''' There is at most one show window, so only index 1 exists, and only while a show runs.
''' </summary>
Public Class SlideShowWindows
    Private app As Application

    Friend Sub New(ByVal owner As Application)
        app = owner
    End Sub

    Default Public ReadOnly Property Item(ByVal index As Integer) As SlideShowWindow
        Get
            If index <> 1 Then
                Throw New COMException("SlideShowWindows.Item : Integer out of range.")
            End If
            Return app.ActivePresentation.SlideShowWindow
        End Get
    End Property
End Class

Public Class SlideShowWindow
    Private pres As Presentation

    Friend Sub New(ByVal owner As Presentation)
        pres = owner
    End Sub

    Public ReadOnly Property View() As SlideShowView
        Get
            Return New SlideShowView(pres)
        End Get
    End Property

    ''' <summary>
    ''' The show window covers the primary screen, so its left edge is 0.
    ''' </summary>
    Public ReadOnly Property Left() As Single
        Get
            Return 0
        End Get
    End Property
End Class

''' <summary>
''' Reads and moves the process-wide show state. State is 1 (running) while a show runs and 5
''' (done) after it has ended.
''' </summary>
Public Class SlideShowView
    Private pres As Presentation

    Friend Sub New(ByVal owner As Presentation)
        pres = owner
    End Sub

    Public ReadOnly Property State() As Integer
        Get
            SyncLock Application.showLock
                If Application.showRunning Then
                    Return 1
                End If
                Return 5
            End SyncLock
        End Get
    End Property

    Public ReadOnly Property Slide() As Slide
        Get
            SyncLock Application.showLock
                Return pres.Slides(Application.showIndex)
            End SyncLock
        End Get
    End Property

    ''' <summary>
    ''' index is a real slide index, so a hidden slide can be shown this way.
    ''' </summary>
    Public Sub GotoSlide(ByVal index As Integer)
        SyncLock Application.showLock
            If index < 1 Or index > pres.Slides.Count Then
                Throw New COMException("SlideShowView.GotoSlide : Integer out of range.")
            End If
            Application.showIndex = index
        End SyncLock
    End Sub

    Public Sub [Next]()
        SyncLock Application.showLock
            Application.showIndex = pres.stepVisible(Application.showIndex, 1)
        End SyncLock
    End Sub

    Public Sub Previous()
        SyncLock Application.showLock
            Application.showIndex = pres.stepVisible(Application.showIndex, -1)
        End SyncLock
    End Sub

    Public Sub [Exit]()
        SyncLock Application.showLock
            Application.showRunning = False
            Application.showIndex = 0
        End SyncLock
    End Sub
End Class

Public Class SlideShowSettings
    Private pres As Presentation

    Friend Sub New(ByVal owner As Presentation)
        pres = owner
    End Sub

    ''' <summary>
    ''' Starts the show on the first visible slide.
    ''' </summary>
    Public Sub Run()
        SyncLock Application.showLock
            Dim first As Integer = pres.stepVisible(0, 1)
            If first = 0 Then
                Throw New COMException("SlideShowSettings.Run : No visible slides.")
            End If
            Application.showIndex = first
            Application.showRunning = True
        End SyncLock
    End Sub
End Class
