''' <summary>
''' The outline of the tablet's area on the screen. Only a border is shown: the form's region is
''' cut to a frame, so the inside is see-through and the pen's clicks land on the windows below.
''' frmMain sizes and places it, so StartPosition is Manual.
''' </summary>
Public Class frmTabletWorkspace

    Private Const BORDER_WIDTH As Integer = 4
    Private Const WS_EX_TOPMOST As Integer = &H8

    ''' <summary>
    ''' Showing the outline must not take the focus from the window being drawn in.
    ''' </summary>
    Protected Overrides ReadOnly Property ShowWithoutActivation() As Boolean
        Get
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Topmost through the window style rather than the TopMost property, which would activate
    ''' the form when it is shown.
    ''' </summary>
    Protected Overrides ReadOnly Property CreateParams() As CreateParams
        Get
            Dim cp As CreateParams = MyBase.CreateParams
            cp.ExStyle = cp.ExStyle Or WS_EX_TOPMOST
            Return cp
        End Get
    End Property

    Protected Overrides Sub OnSizeChanged(ByVal e As EventArgs)
        MyBase.OnSizeChanged(e)
        Dim frame As New Region(New Rectangle(0, 0, Me.Width, Me.Height))
        frame.Exclude(New Rectangle(BORDER_WIDTH, BORDER_WIDTH, Me.Width - 2 * BORDER_WIDTH, Me.Height - 2 * BORDER_WIDTH))
        Me.Region = frame
    End Sub
End Class
