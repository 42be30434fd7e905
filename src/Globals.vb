' Holds program-wide values and shared types: protocol version bounds, script tags, a set of
' marker-character strings left unset here, device and content class identifiers, and a record
' describing one directory entry.
Imports System.Reflection
Imports System.IO
Imports System.Windows.Forms

Module Globals
    Public Const DEBUG_ON As Boolean = False
    Public EOFChar As String
    Public EORChar As String
    Public EOUChar As String
    Public EOGChar As String
    Public FileStartChar As String
    Public FileEndChar As String
    Public FileInfoChar As String
    Public Const desktopMasterName As String = "Desktop Watcher"
    Public SCRIPT_TAG = "VBSCRIPT:"
    Public SCRIPT_DISPLAY_TAG = "SCRIPT"
    ''' <summary>
    ''' Declared without As, so PROTOCOL_VERSION and MIN_PROTOCOL_VERSION are Object-typed fields
    ''' rather than constants, and any code may reassign them.
    ''' </summary>
    Public PROTOCOL_VERSION = 4
    Public MIN_PROTOCOL_VERSION = 2
    Public Enum deviceTypeID
        NONE_TYPE_ID = 0
        PHONE_TYPE_ID = 1
        PHONE_HIGH_TYPE_ID = 2
        TABLET_TYPE_ID = 3
        TABLET_HIGH_TYPE_ID = 4
    End Enum
    Public Structure DirectoryItem
        Public Name As String
        Public Path As String
        Public ModificationDate As Date
        Public type As String
        Public isDir As Boolean
    End Structure
    Public Enum classTypeID
        MEDIA_CLASS_ID = 0
        WEB_CLASS_ID = 1
        OTHER_CLASS_ID = 2
    End Enum
End Module
