Imports System.Text

''' <summary>
''' The rules the program rests on: settings maps and how a connection's bytes become text.
''' </summary>
Public Class RulesTests

    ''' <summary>
    ''' HashMap looks up text keys without regard to case, but keeps number keys apart from text
    ''' keys.
    ''' </summary>
    <Fact>
    Public Sub HashMapFindsTextKeysInAnyCaseAndKeepsNumberKeys()
        Dim map As New HashMap
        map.setValue("itunes", "media")
        map.setValue(3, "slide")
        Assert.Equal("media", map("iTunes"))
        Assert.True(map.ContainsKey("ITUNES"))
        Assert.Equal("slide", map(3))
        ' The number key 3 and the text key "3" are different keys, so the text lookup finds
        ' nothing.
        Assert.Null(map("3"))
    End Sub

    <Fact>
    Public Sub SettingsRoundTripKeepsProgramsAndDropsEmptyValues()
        Dim programs As New HashMap
        programs.setValue("VLC", setSettingForMediaApp("VLC", "space", "", "", "", "", "", "", "", True, "C:\vlc.exe", "VLC & friends"))
        ' The map is written to text and read back before any value is checked.
        Dim back As HashMap = deserializeToHashtable(serializeHashtable(programs))
        ' The program was stored as "VLC" and is found again as "vlc".
        Dim vlc As HashMap = CType(back("vlc"), HashMap)
        Assert.Equal("space", vlc("PLAYPAUSE"))
        Assert.Equal("VLC & friends", vlc("DESCRIPTION"))
        Assert.True(CBool(vlc("SCROLLMAPPING")))
        ' Empty strings passed for the other keys are not written, so they do not come back as
        ' keys.
        Assert.False(vlc.ContainsKey("TRACKNEXT"))
        ' Unfinished markup and empty text both give an empty map.
        Assert.Equal(0, deserializeToHashtable("<ProgramKeys><Program>").Count)
        Assert.Equal(0, deserializeToHashtable("").Count)
    End Sub

    <Fact>
    Public Sub ConnectionTextKeepsACharacterSplitAcrossReads()
        Dim state As New StateObject
        ' "é" is two bytes in UTF-8, so these are 3 + 1 + 2 = 6 bytes.
        Dim bytes As Byte() = Encoding.UTF8.GetBytes("KEY" & ChrW(30) & "é")
        Array.Copy(bytes, state.buffer, bytes.Length - 1)
        ' Only the first 5 bytes are committed, which leaves "é" split: its last byte comes in a
        ' second read of 1 byte at buffer(0).
        state.commitToBuffer(bytes.Length - 1)
        state.buffer(0) = bytes(bytes.Length - 1)
        state.commitToBuffer(1)
        Assert.Equal("KEY" & ChrW(30) & "é", state.getStringBuffer())
        ' setBuff replaces the collected text rather than adding to it.
        state.setBuff("rest")
        Assert.Equal("rest", state.getStringBuffer())
    End Sub
End Class
