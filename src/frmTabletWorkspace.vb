''' <summary>
''' The outline of the tablet's area on the screen. Only a border is drawn: the rest of the form is
''' its TransparencyKey colour, which Windows leaves see-through and click-through, so the pen's
''' clicks land on the windows below. frmMain sizes and places it, so StartPosition is Manual.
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
    ''' Topmost through the window style rather than the TopMost property, whose SetWindowPos can
    ''' activate the form when it is shown.
    ''' </summary>
    Protected Overrides ReadOnly Property CreateParams() As CreateParams
        Get
            Dim cp As CreateParams = MyBase.CreateParams
            cp.ExStyle = cp.ExStyle Or WS_EX_TOPMOST
            Return cp
        End Get
    End Property

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        MyBase.OnPaint(e)
        Using borderPen As New Pen(Color.DodgerBlue, BORDER_WIDTH)
            e.Graphics.DrawRectangle(borderPen, BORDER_WIDTH \ 2, BORDER_WIDTH \ 2, Me.ClientSize.Width - BORDER_WIDTH, Me.ClientSize.Height - BORDER_WIDTH)
        End Using
    End Sub

    Protected Overrides Sub OnSizeChanged(ByVal e As EventArgs)
        MyBase.OnSizeChanged(e)
        Me.Invalidate()
    End Sub
End Class
