''' <summary>
''' A Hashtable whose string keys compare without regard to case, so settings read back lowercased
''' by SettingsMod.deserializeToHashtable are found under any case. Other keys compare as usual.
''' </summary>
Public Class HashMap
    Inherits Hashtable

    Public Sub New()
        MyBase.New(StringComparer.OrdinalIgnoreCase)
    End Sub

    Public Sub setValue(ByVal key As Object, ByVal value As Object)
        Me(key) = value
    End Sub
End Class
