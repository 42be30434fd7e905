''' <summary>
''' The mouse_event flags that the pointer code hands to the input helper, with their Windows values.
''' </summary>
Public Class Win32
    Public Const MOUSEEVENTF_MOVE As Integer = &H1
    Public Const MOUSEEVENTF_LEFTDOWN As Integer = &H2
    Public Const MOUSEEVENTF_LEFTUP As Integer = &H4
    Public Const MOUSEEVENTF_RIGHTDOWN As Integer = &H8
    Public Const MOUSEEVENTF_RIGHTUP As Integer = &H10
    Public Const MOUSEEVENTF_MIDDLEDOWN As Integer = &H20
    Public Const MOUSEEVENTF_MIDDLEUP As Integer = &H40
    Public Const MOUSEEVENTF_WHEEL As Integer = &H800
    Public Const MOUSEEVENTF_HWHEEL As Integer = &H1000
    Public Const MOUSEEVENTF_ABSOLUTE As Integer = &H8000
End Class
