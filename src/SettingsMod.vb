' Keeps each program's remote key mappings in My.Settings as XML text and converts that text to
' and from nested maps, where the outer map is keyed by the lowercased program name and each inner
' map holds element names and their text. getSettingsForKey and saveSettingsForKey wrap
' deserializeToHashtable and serializeHashtable around a named setting, and the setSettingFor
' functions build the inner maps for media apps, web apps and hotkeys. publishRemote sends one
' mapping to the remotes server. checkForNewRemotes merges the server's reply into
' ProgramKeysManaged and stores the newest ModifiedDate for the next request.
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Xml
Imports System.IO

Module SettingsMod
    ' The remotes and update server that publishRemote, checkForNewRemotes and frmMain.checkForUpdate ask.
    Public Const REMOTES_SERVER_URL As String = "https://remotes.example/serverapp/"

    ''' <summary>
    ''' Sets every setting, to its default value when toDefaults is True, else to its own value, so
    ''' that a save writes each one. Mono writes a setting still at its default as an empty value,
    ''' which then reads back wrong, and its Reset does the same.
    ''' </summary>
    Sub setAllSettings(ByVal toDefaults As Boolean)
        For Each setting As System.Configuration.SettingsProperty In My.Settings.Properties
            If Not toDefaults Then
                My.Settings(setting.Name) = My.Settings(setting.Name)
            ElseIf setting.DefaultValue Is Nothing Then
                ' A setting with no default is set to Nothing rather than run through a converter.
                My.Settings(setting.Name) = Nothing
            Else
                ' Defaults are held as invariant strings, so the property type's converter turns
                ' them back into a typed value, for example "True" into the Boolean True for a
                ' Boolean setting.
                My.Settings(setting.Name) = TypeDescriptor.GetConverter(setting.PropertyType).ConvertFromInvariantString(CStr(setting.DefaultValue))
            End If
        Next
    End Sub
    Function getSettingsForKey(ByVal key As String) As HashMap
        Dim settings As New HashMap
        Try
            ' A key that is not a defined setting makes the settings indexer throw; the catch
            ' below then returns the empty map, just as for an unset value.
            If My.Settings(key) IsNot Nothing Then
                settings = deserializeToHashtable(CStr(My.Settings(key)))
            End If
        Catch ex As Exception
            'nothing made
        End Try
        Return settings
    End Function
    ''' <summary>
    ''' Reports True whenever it returns; an exception from Save passes to the caller instead.
    ''' </summary>
    Function saveSettingsForKey(ByVal key As String, ByVal settings As HashMap) As Boolean
        My.Settings(key) = serializeHashtable(settings)
        My.Settings.Save()
        Return True
    End Function
    Private Function getMasterSettings() As HashMap
        ' Reads the KeyShortcuts setting and falls back to an empty map.
        Dim settings As HashMap = deserializeToHashtable(My.Settings.KeyShortcuts)
        If settings Is Nothing Then
            settings = New HashMap
        End If
        Return settings
    End Function
    Function deserializeToHashtable(ByVal xml As String) As HashMap
        ' Empty text and text that is not well-formed XML both give an empty map instead of an
        ' error.
        If xml.Length = 0 Then Return New HashMap
        Dim doc As New XmlDocument
        Try
            doc.LoadXml(xml)
        Catch ex As Exception
            Return New HashMap
        End Try
        Dim returnCollection As New HashMap
        ' The XML declaration is also a document child but has no child nodes, so it is skipped.
        ' Only elements two levels below the root, such as each Program under ProgramKeys, become
        ' entries.
        For Each subNode As XmlNode In doc.ChildNodes
            If subNode.HasChildNodes Then
                For Each node As XmlNode In subNode.ChildNodes
                    If node.HasChildNodes Then
                        Dim settings As New HashMap
                        Dim programName As String = ""
                        Try
                            For Each keyValPair As XmlNode In node.ChildNodes
                                If keyValPair.Name.ToUpper = "KEY" Then
                                    programName = keyValPair.InnerText
                                End If
                                ' Empty elements are left out. For example,
                                ' <Program><KEY>VLC</KEY><TYPE>MEDIA</TYPE><PATH/></Program> gives
                                ' the entry "vlc" holding KEY="VLC" and TYPE="MEDIA", with no
                                ' PATH.
                                If Not keyValPair.InnerText = "" Then
                                    settings.setValue(keyValPair.Name, keyValPair.InnerText)
                                End If
                            Next
                            ' An entry with no KEY element is stored under the empty name. The
                            ' outer key is lowercased, but the inner KEY value keeps its case.
                            returnCollection.setValue(programName.ToLower, settings)
                        Catch ex As Exception
                        End Try
                    End If
                Next
            End If
        Next
        printFunctionCalls(returnCollection)
        Return returnCollection
    End Function
    ''' <summary>
    ''' Writes the same shape deserializeToHashtable reads: a ProgramKeys root with one Program
    ''' element per outer key, a KEY element first, then one element per inner entry. Inner keys
    ''' must be valid XML element names.
    ''' </summary>
    Function serializeHashtable(ByVal hash As Hashtable)
        Dim xml As New StringWriter
        Dim writer As New XmlTextWriter(xml)
        writer.WriteStartDocument()
        writer.WriteStartElement("ProgramKeys")
        Dim keyEnum As IEnumerator = hash.Keys.GetEnumerator
        While keyEnum.MoveNext
            writer.WriteStartElement("Program")
            Dim programMap As HashMap = CType(hash(keyEnum.Current), HashMap)
            Dim subKeyEnum As IEnumerator = programMap.Keys.GetEnumerator
            writer.WriteElementString("KEY", CStr(keyEnum.Current))
            While subKeyEnum.MoveNext
                ' Values pass through CStr, so a Boolean such as SCROLLMAPPING is written as
                ' "True" or "False" and reads back as a string.
                writer.WriteElementString(CStr(subKeyEnum.Current), CStr(programMap(subKeyEnum.Current)))
            End While
            writer.WriteEndElement()
        End While
        writer.WriteEndElement()
        writer.Close()
        Return xml.ToString
    End Function
    Private Sub printFunctionCalls(ByVal settings As HashMap)
        Dim keyEnum As IEnumerator = settings.Keys.GetEnumerator
        While keyEnum.MoveNext
            Dim currentSetting As HashMap = CType(settings(keyEnum.Current), HashMap)
            'type media
            If currentSetting("TYPE") = "MEDIA" Then

            End If
            If currentSetting("TYPE") = "WEB" Then

            End If
        End While
    End Sub
    ''' <summary>
    ''' Only an empty name changes the result, giving an empty map. The name itself is not stored,
    ''' because the caller supplies the outer key.
    ''' </summary>
    Function setSettingForMediaApp(ByVal name As String, ByVal playKey As String, ByVal forwardKey As String, ByVal previousKey As String, ByVal menuKey As String, ByVal plusKey As String, ByVal minusKey As String, ByVal fastForwardKey As String, ByVal rewindKey As String, ByVal scrollMapping As Boolean, ByVal path As String, ByVal description As String) As HashMap
        Dim returnCollection As New HashMap
        If name.Length > 0 Then
            returnCollection.setValue("PLAYPAUSE", playKey)
            returnCollection.setValue("TRACKNEXT", forwardKey)
            returnCollection.setValue("TRACKPREV", previousKey)
            returnCollection.setValue("MEDIAPLUS", plusKey)
            returnCollection.setValue("MEDIAMINUS", minusKey)
            returnCollection.setValue("MEDIAMENU", menuKey)

            returnCollection.setValue("TRACKFORWARD", fastForwardKey)
            returnCollection.setValue("TRACKREWIND", rewindKey)

            returnCollection.setValue("TYPE", "MEDIA")
            ' scrollMapping is stored as a Boolean, unlike the key strings.
            returnCollection.setValue("SCROLLMAPPING", scrollMapping)
            returnCollection.setValue("PATH", path)
            returnCollection.setValue("DESCRIPTION", description)
        End If
        Return returnCollection
    End Function
    Function setSettingForWebApp(ByVal name As String, ByVal homeKey As String, ByVal searchKey As String, ByVal previousKey As String, ByVal forwardKey As String, ByVal reloadKey As String, ByVal stopKey As String, ByVal plusKey As String, ByVal minusKey As String, ByVal bookmarksKey As String, ByVal browserLocation As String, ByVal path As String, ByVal description As String) As HashMap
        Dim returnCollection As New HashMap
        ' The same rule applies here: an empty name gives an empty map, and a non-empty name is
        ' not stored.
        If name.Length > 0 Then
            returnCollection.setValue("BROWSERHOME", homeKey)
            returnCollection.setValue("BROWSERSEARCH", searchKey)
            returnCollection.setValue("BROWSERBACK", previousKey)
            returnCollection.setValue("BROWSERNEXT", forwardKey)
            returnCollection.setValue("BROWSERRELOAD", reloadKey)
            returnCollection.setValue("BROWSERSTOP", stopKey)
            returnCollection.setValue("BROWSERPLUS", plusKey)
            returnCollection.setValue("BROWSERMINUS", minusKey)
            returnCollection.setValue("BROWSERBOOKMARKS", bookmarksKey)
            returnCollection.setValue("BROWSERLOCATION", browserLocation)

            returnCollection.setValue("TYPE", "WEB")
            returnCollection.setValue("PATH", path)
            returnCollection.setValue("DESCRIPTION", description)
        End If
        Return returnCollection
    End Function
    ''' <summary>
    ''' The keystring goes to ProgramString or KeyString depending on isProgram, and the other is
    ''' set to "". An empty keystring gives an empty map.
    ''' </summary>
    Function setSettingForHotkey(ByVal tag As String, ByVal keystring As String, ByVal name As String, ByVal isProgram As Boolean) As HashMap
        Dim returnHash As New HashMap
        If keystring.Length > 0 Then
            returnHash.setValue("Name", name)
            returnHash.setValue("isProgram", isProgram)
            If isProgram Then
                returnHash.setValue("ProgramString", keystring)
                ' This blank value is dropped when the map goes through serializeHashtable and
                ' back through deserializeToHashtable, because empty elements are skipped.
                returnHash.setValue("KeyString", "")
            Else
                returnHash.setValue("ProgramString", "")
                returnHash.setValue("KeyString", keystring)
            End If
        End If
        Return returnHash
    End Function
    Function publishRemote(ByVal currentKeySetting As HashMap) As String
        ' The settings map has no KEY. ProgramKeys are keyed by the executable's name without its
        ' extension (see frmProgramList.addProgram), so the remote is published under that name,
        ' taken from PATH, and downloads back under the same key. The description is the fallback.
        Dim programName As String = ""
        If currentKeySetting("PATH") <> "" Then
            programName = Utils.GetFileNameFromPath(CStr(currentKeySetting("PATH")), True)
        End If
        If programName = "" Then programName = CStr(currentKeySetting("DESCRIPTION"))
        Dim remote As New HashMap
        remote.setValue(programName, currentKeySetting)
        ' Wrapping the setting in a one-entry map makes the server receive the same ProgramKeys
        ' XML that deserializeToHashtable reads.
        Dim urlString As String = "MOD=PUBLISH_REMOTE&OSTypeID=1&REMOTE=" & URLEncode(serializeHashtable(remote))
        ' The server answers the new product ID as plain text, or "" when it cannot be reached.
        Return HTTPSend(REMOTES_SERVER_URL, urlString).Trim
    End Function
    Sub checkForNewRemotes(Optional ByVal PID As String = "")
        Dim urlString As String = "MOD=CHECK_REMOTE_UPDATES&OSTypeID=1"
        ' With a PID, the request names that product and the last sync date is not sent. Without
        ' one, the stored LastRemoteUpdateDate is sent when it is set.
        If PID <> "" Then
            urlString = urlString & "&PID=" & PID
        Else
            If My.Settings("LastRemoteUpdateDate") <> "" Then
                urlString = urlString & "&LastSyncDate=" & URLEncode(My.Settings("LastRemoteUpdateDate"))
            End If
        End If
        Dim response As String = HTTPSend(REMOTES_SERVER_URL, urlString)
        ' If the server cannot be reached, the "" reply becomes an empty map, so nothing below
        ' runs and nothing is saved.
        Dim returnHash As HashMap = deserializeToHashtable(response)
        'update remote files
        If returnHash.Count > 0 Then
            Dim currentKeys As HashMap = getSettingsForKey("ProgramKeysManaged")
            Dim keyEnum As IEnumerator = returnHash.Keys.GetEnumerator
            Dim maxDate As String = "1/1/1900"
            While keyEnum.MoveNext
                Dim activeMap As HashMap = CType(currentKeys(keyEnum.Current), HashMap)
                Dim keyMap As HashMap = CType(returnHash(keyEnum.Current), HashMap)
                ' A remote not yet in ProgramKeysManaged starts as active. One already there keeps
                ' its stored Active value, so updates do not undo the user's choice.
                If activeMap Is Nothing Then
                    keyMap.setValue("Active", True)
                Else
                    keyMap.setValue("Active", activeMap("Active"))
                End If
                ' An incoming remote replaces the stored map for that program. Stored remotes
                ' missing from the reply stay as they were.
                currentKeys.setValue(keyEnum.Current, keyMap)
                ' A ModifiedDate that does not parse leaves maxDate unchanged. That entry has already
                ' been merged into currentKeys above, so it is still saved.
                Try
                    'find the largest date
                    If DateTime.Parse(CStr(keyMap("ModifiedDate"))) >= DateTime.Parse(maxDate) Then
                        ' DateTime.Parse uses the current culture. The date is kept as the
                        ' server's text, so the next request sends back exactly what was received.
                        maxDate = CStr(keyMap("ModifiedDate"))
                    End If
                Catch ex As Exception
                End Try
            End While
            ' If no ModifiedDate parses, the starting value of maxDate is stored.
            My.Settings("LastRemoteUpdateDate") = maxDate
            My.Settings.Save()
            saveSettingsForKey("ProgramKeysManaged", currentKeys)
        End If
    End Sub
    Sub loadSavedCustomRemotes()
        Dim path As String = "C:\Users\ExampleUser\Documents\Development\Code\Fun\TallaTor\Custom Remotes"
        ' Dir with vbDirectory returns "" when the folder does not exist, so the file listing is
        ' only done for an existing folder.
        If Dir(path, vbDirectory) <> "" Then
            Dim diPath As DirectoryInfo = New DirectoryInfo(path)
            Dim files As FileInfo() = diPath.GetFiles()
            For Each file As FileInfo In files
            Next
        End If
    End Sub
End Module
