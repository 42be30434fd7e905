''' <summary>
''' A small topmost window in the bottom right corner of the screen that shows a program's icon,
''' a title and a message. frmMain uses its default instance and closes it when done.
''' </summary>
Public Class frmApplicationNotification

    ''' <summary>
    ''' Showing the notification must not take the focus from the program in front, which would
    ''' otherwise become the foreground program reported to the client.
    ''' </summary>
    Protected Overrides ReadOnly Property ShowWithoutActivation() As Boolean
        Get
            Return True
        End Get
    End Property

    Private Sub frmApplicationNotification_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim area As Rectangle = Screen.PrimaryScreen.WorkingArea
        Me.Location = New Point(area.Right - Me.Width - 12, area.Bottom - Me.Height - 12)
    End Sub

    Public Sub setApplication(ByVal title As String, ByVal message As String, ByVal icon As Image)
        lblTitle.Text = title
        lblMessage.Text = message
        picIcon.Image = icon
    End Sub

    ''' <summary>
    ''' Shows the program's name as title and its path as message, with its 48 pixel icon, or no
    ''' icon when none can be read.
    ''' </summary>
    Public Sub setApplication(ByVal name As String, ByVal path As String)
        Dim icon As Image = Nothing
        Try
            icon = IconMod.getIconBitmapForPath(path, 48)
        Catch ex As Exception
        End Try
        setApplication(name, path, icon)
    End Sub

End Class
