' Bridges a remote client to a running PowerPoint slideshow through late-bound COM automation; a
' VBScript path exists behind USE_SCRIPTING, which is False. A background STA thread polls once a
' second. Each poll reads the show window's current slide, builds on first use two tables keyed by
' real slide index (visible number and title), and raises SendData with a slide-change message
' when the real index changes. Client requests arrive as calls that switch, start or stop the
' show, list visible slides, or send one slide as a JPEG via sendFileToClient plus a text message.
' Clients count only non-hidden slides, so every requested number is translated back to a real
' index before PowerPoint is touched.
Imports System.IO

Public Class clsPowerpointInterface

    ''' <summary>
    ''' Raised for every text message to the client; the handler owns delivery. Message fields are
    ''' joined with EORChar or EOUChar.
    ''' </summary>
    Public Event SendData(ByVal command As String)
    ''' <summary>
    ''' Raised with encoded slide image bytes and the file name that the following text message
    ''' refers to.
    ''' </summary>
    Public Event sendFileToClient(ByVal byteData() As Byte, ByVal filename As String)
    ''' <summary>
    ''' Raised only as a fallback when a COM call to start or leave the show throws, asking the
    ''' handler to press a key instead.
    ''' </summary>
    Public Event SendKey(ByVal keyString As String, ByVal flags As String)
    Private pollingThread As System.Threading.Thread
    ''' <summary>
    ''' Loop condition of backgroundPollingRunner; startPolling sets it and stopPolling clears it.
    ''' </summary>
    Private isAppPolling As Boolean
    ''' <summary>
    ''' Real slide index (1-based, hidden slides included) last reported to the client; -1 means
    ''' nothing has been reported yet.
    ''' </summary>
    Private slideNumber As Integer
    ''' <summary>
    ''' Real index from the latest successful poll. Set to 0 by the no-show branch, which makes that
    ''' branch's reset message go out once per loss of the show.
    ''' </summary>
    Private pendingSlideNumber As Integer
    ''' <summary>
    ''' Native slide pixel size, measured once by a default-size export; zero width and height mean
    ''' it has not been measured yet.
    ''' </summary>
    Private slideSize As Size
    ''' <summary>
    ''' Export size for the connected device, recomputed each time a slide is sent.
    ''' </summary>
    Public targetSlideSize As Size
    ''' <summary>
    ''' Maps a real slide index to its visible number; hidden slides have no key. Nothing means the
    ''' next successful poll rebuilds it.
    ''' </summary>
    Private slideIndexHash As HashMap
    ''' <summary>
    ''' Maps a real slide index to the text of that slide's first shape, filled together with
    ''' slideIndexHash.
    ''' </summary>
    Private slideInfoHash As HashMap


    ''' <summary>
    ''' Slide count including hidden slides. It is -1 before the first read and 0 after a failed
    ''' read; either value makes the slide listing empty.
    ''' </summary>
    Private totalSlides As Integer
    ''' <summary>
    ''' Count of non-hidden slides; the client's slide numbers run from 1 to this value.
    ''' </summary>
    Private totalVisibleSlides As Integer
    ''' <summary>
    ''' Real index read by setSlideStats; 0 after a failed read.
    ''' </summary>
    Private currentSlideIndex As Integer
    ''' <summary>
    ''' Visible number of the current slide, which is the value the client sees.
    ''' </summary>
    Private currentAdjustedIndex As Integer
    Private currentSlideShowState As Integer
    ''' <summary>
    ''' Cached left edge of the show window; -1 means it has not been read yet.
    ''' </summary>
    Private slideshowLeft As Integer
    ''' <summary>
    ''' Set by switchToSlide(0) before leaving the show, so the retry loops in setSlideStats and
    ''' getSlideStats22 stop at their next check instead of sleeping through their remaining
    ''' attempts. The poller's reset and initPolling clear it.
    ''' </summary>
    Private gotStopRequest As Boolean
    Private currentSlideShowName As String

    ''' <summary>
    ''' Compared with the deviceTypeID constants to choose the export width; only
    ''' sendPowerpointSlideInfo reads it.
    ''' </summary>
    Private connectedDeviceTypeID As Integer

    ''' <summary>
    ''' True while getPowerpointSlideListing reads the cached tables. The poller skips any cycle
    ''' that starts while it is set, so setSlideStats does not rebuild the tables mid-read.
    ''' </summary>
    Private slideShowIsBusy As Boolean

    ''' <summary>
    ''' When True, the VBScript branches run through runScriptWithOutput. With False, the COM
    ''' branches run, except in getSlideNote, which always uses a script.
    ''' </summary>
    Const USE_SCRIPTING = False


    ''' <summary>
    ''' Only puts the state at its initial sentinels; polling starts with startPolling.
    ''' </summary>
    Sub New()
        initPolling()
    End Sub

    Public Sub setDeviceID(ByVal id As Integer)
        connectedDeviceTypeID = id
    End Sub

    ''' <summary>
    ''' Resets state so the new thread learns the show from scratch, aborts a previous poller that
    ''' is still alive, and starts a fresh one. The thread is STA, so its late-bound COM calls run
    ''' in a single-threaded apartment.
    ''' </summary>
    Sub startPolling()
        initPolling()
        If (Not pollingThread Is Nothing) Then
            If (pollingThread.IsAlive) Then
                writeDebugLog("Abort thread")
                pollingThread.Abort()
            End If
        End If
        ' Set before Start so the new thread's loop does not exit at once.
        isAppPolling = True
        pollingThread = New Threading.Thread(AddressOf Me.backgroundPollingRunner)
        pollingThread.SetApartmentState(Threading.ApartmentState.STA)
        ' A background thread does not keep the program running after it exits.
        pollingThread.IsBackground = True
        pollingThread.Start()

        writeDebugLog("Thread Started")
    End Sub
    ''' <summary>
    ''' Sentinels: -1 for unknown slide, total and window left; a zero slide size so the size is
    ''' measured again; and a cleared index table so setSlideStats rebuilds it.
    ''' </summary>
    Sub initPolling()
        slideshowLeft = -1
        slideNumber = -1
        totalSlides = -1
        slideSize.Width = 0
        slideSize.Height = 0
        currentSlideShowName = ""
        gotStopRequest = False
        slideIndexHash = Nothing

    End Sub
    ''' <summary>
    ''' Only clears the flag. The thread first finishes its current poll and one-second sleep, which
    ''' can take several seconds while setSlideStats is retrying. gotStopRequest is not set here.
    ''' </summary>
    Sub stopPolling()
        writeDebugLog("STOP REQUEST thread")
        isAppPolling = False

    End Sub

    ''' <summary>
    ''' Each pass runs one poll and then pauses one second, until isAppPolling turns False.
    ''' </summary>
    Private Sub backgroundPollingRunner()
        Do While isAppPolling
            pollPresentationApp()
            System.Threading.Thread.Sleep(1000)
        Loop
        pollingThread.Abort()
        pollingThread = Nothing
        writeDebugLog("Thread Ended")

    End Sub
    ''' <summary>
    ''' Skips this cycle while the slide listing is being built.
    ''' </summary>
    Private Sub pollPresentationApp()
        If slideShowIsBusy Then
            Return
        End If
        pollPresentaionPowerpoint()

    End Sub

    ''' <summary>
    ''' Runs one poll. It reads the show state and reports a change of the current slide. When no
    ''' show is found, it announces the open presentation's name if that name changed and sends one
    ''' reset message. Any exception ends the poll silently.
    ''' </summary>
    Sub pollPresentaionPowerpoint()
        Dim gotInit As Boolean
        If slideNumber = -1 Then
            gotInit = True
        End If

        Dim outCount As Integer
        Dim sn As String
        Dim gotData As Boolean = False
        writeDebugLog("Start Presentation Polling")
        Try
            outCount = 0
            ' setSlideStats makes up to nine attempts one second apart before giving up, so a poll
            ' that finds no show can take about nine seconds.
            If Not setSlideStats() Then
                sn = getActivePresentationName()

                If Not (currentSlideShowName = sn) Then
                    ' Sent only when the name changes, so an open but idle presentation is
                    ' announced once, not on every poll.
                    sendDataToClient("PRESENTATIONINFO" & [EORChar] & sn)
                    currentSlideShowName = sn
                End If
                GoTo skip
            Else
                ' Real index of the shown slide. It is compared below with slideNumber, which is
                ' also real, so landing on any other slide triggers a report.
                outCount = currentSlideIndex
            End If

            writeDebugLog("Is Polling")
            pendingSlideNumber = outCount
            If Not pendingSlideNumber = slideNumber Then
                Dim low As Integer
                Dim high As Integer

                'direction up
                If (slideNumber = -1) Then
                    If pendingSlideNumber = 1 Then
                        low = pendingSlideNumber
                    Else
                        low = pendingSlideNumber - 1
                    End If
                    high = pendingSlideNumber + 1


                Else
                    'direction up 
                    If pendingSlideNumber > slideNumber Then
                        low = pendingSlideNumber + 1
                        high = low
                    Else
                        low = pendingSlideNumber - 1
                        high = low
                    End If
                End If
                If (slideNumber = -1) Then
                End If

                ' The client receives the visible number, not the real index. Example: with slides
                ' 1 to 5 and slide 2 hidden, showing real slide 4 sends index 3 and count 4.
                outCount = currentAdjustedIndex
                notifyPresentationSlideChange(outCount, totalVisibleSlides)
                ' Recorded only after the notification, so if sending throws, the change is
                ' reported again on the next poll.
                slideNumber = pendingSlideNumber
            End If
        Catch ex As Exception
            ' Returns without touching state, so the next poll starts again from the same point.
            Return
        End Try

        Exit Sub
skip:
        writeDebugLog("Polled with no result")
        ' pendingSlideNumber is 0 only before the first successful poll or after this block has
        ' run, so the reset goes out once per loss of the show. Clearing the table forces a
        ' rebuild when a show returns, possibly of a different presentation.
        If Not pendingSlideNumber = 0 Then
            writeDebugLog("Polled with no result 2")
            ' The four-argument overload with index and count 0 and empty notes and image tells
            ' the client that no slide is shown.
            notifyPresentationSlideChange("", 0, 0, "")
            pendingSlideNumber = 0
            slideNumber = -1
            currentSlideShowName = ""
            gotStopRequest = False
            slideIndexHash = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Sends one slide to the client. The index is a visible number and is turned into a real index
    ''' for PowerPoint. The slide is exported as PNG at a device-dependent width, converted to JPEG
    ''' and raised as a file, and a text message naming that file follows with notes, title and
    ''' animation count.
    ''' </summary>
    Sub sendPowerpointSlideInfo(ByVal theIndex As Integer)

        Dim index As Integer = theIndex
        Dim titleStr As String
        Dim notesStr As String
        Dim imageStr As String
        Dim bgColor As String
        Dim imageData As Byte()
        Dim noteStr As String

        Dim slideIndex As Integer = 0
        Dim slideCount As Integer
        Dim incrementCount As Integer
        Try
            ' Example: with slide 2 hidden, visible number 2 maps to real slide 3. A number beyond
            ' the visible count maps to 0.
            slideIndex = getRealIndexFromSlideNumber(index)
            Console.WriteLine("SEND Adjusted index: " & slideIndex & " Index: " & index)
            ' Measured once per polling session by exporting slide 1 at the default size;
            ' initPolling zeroes the size to force a new measurement.
            If slideSize.Width + slideSize.Height = 0 Then
                Dim tmpFilename As String
                tmpFilename = System.IO.Path.GetTempFileName
                exportPresentationSlide(1, tmpFilename, "png")
                Dim img As Image
                img = Image.FromFile(tmpFilename)
                slideSize = img.Size
                ' Image.FromFile keeps the file locked until the image is disposed, so disposal
                ' must come before the delete.
                img.Dispose()
                deleteFile(tmpFilename)


            End If


            ' Rebuilt on every call, so a change of device ID takes effect on the next slide sent.
            targetSlideSize = New Size
            'determine pixelscale based on current size
            If connectedDeviceTypeID = deviceTypeID.PHONE_TYPE_ID Then
                targetSlideSize.Width = 320
            ElseIf connectedDeviceTypeID = deviceTypeID.PHONE_HIGH_TYPE_ID Then
                targetSlideSize.Width = 640
            ElseIf connectedDeviceTypeID = deviceTypeID.TABLET_TYPE_ID Then
                targetSlideSize.Width = 640
            ElseIf connectedDeviceTypeID = deviceTypeID.TABLET_HIGH_TYPE_ID Then
                targetSlideSize.Width = 720
            End If
            ' Height keeps the slide's aspect ratio. A 1280x720 slide on a phone gives 320 * 720
            ' / 1280 = 180.
            targetSlideSize.Height = (targetSlideSize.Width * slideSize.Height) / (slideSize.Width)


        Catch ex As Exception
            Console.WriteLine("Save image " & ex.Message)
            Return


        End Try


        Dim sendString As String = ""
        Dim tmpFile As String
        tmpFile = System.IO.Path.GetTempFileName


        ' A failed export returns without throwing and leaves the temp file empty; the failure
        ' then shows up as the load below throwing.
        exportPresentationSlide(slideIndex, tmpFile, "png", targetSlideSize.Width, targetSlideSize.Height)
        Dim slideImage As Bitmap
        Try
            slideImage = Image.FromFile(tmpFile)
        Catch ex As Exception
            ' The slide could not be exported, so there is nothing to send.
            Console.WriteLine("Load image " & ex.Message)
            deleteFile(tmpFile)
            Return
        End Try

        notesStr = ""
        titleStr = ""
        incrementCount = 0

        Dim screenFileName As String

        'what is frame count '
        getSlideInfo(slideIndex, titleStr, notesStr, incrementCount)
        ' Named by visible number to match the index in the text message, for example "Slide3.jpg"
        ' for visible slide 3.
        screenFileName = "Slide" & index & ".jpg"

        imageData = Nothing
        ' The image is sent only if this conversion put bytes into imageData.
        ImageMod.setJPEGDataFromImage(slideImage, imageData)
        If imageData.Length > 0 Then
            ' The file goes out before the text message that names it.
            sendFile(imageData, screenFileName)
        End If

        ' Six fields in this order: visible index, visible total, notes, title, file name and
        ' animation count, joined with EOUChar. The command name and EORChar come first.
        sendString = "" & index & [EOUChar] & totalVisibleSlides & [EOUChar] & notesStr & [EOUChar] & titleStr & [EOUChar] & screenFileName & [EOUChar] & incrementCount


        sendDataToClient("PRESENTATIONSLIDEINFO" & [EORChar] & sendString)


        imageData = Nothing


        ' Disposed before the temp file is deleted, for the same file-lock reason as above.
        slideImage.Dispose()

        If File.Exists(tmpFile) Then
            File.Delete(tmpFile)
        End If

    End Sub

    ''' <summary>
    ''' Sends the cached list of visible slides. Nothing is sent when the list is empty, as happens
    ''' before the first successful poll.
    ''' </summary>
    Sub sendPowerpointSlideListing()
        Dim listData As Object
        listData = getPowerpointSlideListing()
        If listData.Length > 0 Then
            sendDataToClient("PRESENTATIONSLIDELIST" & [EORChar] & listData)
        End If


    End Sub

    ''' <summary>
    ''' index is a visible number from the client. 0 leaves the show and any other number jumps to
    ''' that slide. With no show running, only 1 is acted on, and it starts the show.
    ''' </summary>
    Sub switchToSlide(ByVal index As Integer, Optional ByVal relative As Boolean = False)
        Dim withVisibleSlides As Integer
        Dim adjustedIndex As Integer
        Dim totalSlides As Integer
        Dim realIndex As Integer
        writeDebugLog("switchToSlide " & index)


        Dim activeIndex As Integer
        ' A result of 0 means no show window could be read, because the lookup swallows its own
        ' error.
        activeIndex = getActivePresentationIndex

        writeDebugLog("switchToSlide AI " & activeIndex)

        ' Example: a request for 1 with no show running starts the show from its beginning; a
        ' request for 5 with no show running is ignored.
        If activeIndex = 0 Then
            'start presentation
            If index = 1 Then
                runPresentationSlideshow()

            End If
            Exit Sub
        End If
        If index = 0 Then
            'exit presentation
            gotStopRequest = True
            exitPresentationSlideshow()
        Else
            withVisibleSlides = 0
            realIndex = 0
            adjustedIndex = 0
            ' Gives 0 when the number is beyond the visible count; that 0 is passed to GotoSlide
            ' as is.
            realIndex = getRealIndexFromSlideNumber(index)
            gotoPresentationSlideAtIndex(realIndex)

        End If

    End Sub

    Private Sub clearIndexTable()
        slideIndexHash = Nothing
    End Sub

    ''' <summary>
    ''' Rebuilds both tables from the active presentation: each non-hidden slide gets the next
    ''' visible number and its first shape's text as title. Returns False, with both totals zeroed,
    ''' when the show window or the slide count could not be read.
    ''' </summary>
    Private Function buildIndexTable() As Boolean
        Dim gotData As Boolean = False

        slideIndexHash = Nothing
        slideIndexHash = New HashMap()

        slideInfoHash = Nothing
        slideInfoHash = New HashMap()

    
        If False Then
            MsgBox("NOT IMPLEMENTED")
            Exit Function
        End If
        Dim simCount As Integer
        simCount = 0
        Dim simApp As Object
        simApp = createPowerpointObject()

        Dim simWin As Object
        simWin = simApp.ActivePresentation.SlideShowWindow
        gotData = True

        Dim activeSlideIndex As Integer
        Try

            ' Read only to confirm that a show window exists; a throw here marks the build as
            ' failed.
            activeSlideIndex = simWin.View.Slide.slideIndex
            totalSlides = simApp.ActivePresentation.Slides.count


        Catch ex As Exception
            gotData = False
        End Try


        totalVisibleSlides = 0

        Dim i, asn As Integer
        i = 1
        asn = 0
        Do While i <= totalSlides
            Dim slideTitle As String

            Try
                ' Example: five slides with slide 2 hidden give keys 1, 3, 4 and 5 with values 1,
                ' 2, 3 and 4, and totalVisibleSlides becomes 4.
                If Not simApp.ActivePresentation.Slides(i).SlideShowTransition.Hidden Then
                    totalVisibleSlides += 1
                    slideIndexHash.setValue(i, totalVisibleSlides)

                    ' The text of shape 1 is used as the title; a slide whose first shape has no
                    ' text frame gets an empty title.
                    If simApp.ActivePresentation.Slides(i).Shapes(1).HasTextFrame <> 0 Then
                        slideTitle = simApp.ActivePresentation.Slides(i).Shapes(1).TextFrame.TextRange.Text
                    Else
                        slideTitle = ""
                    End If
                    slideInfoHash.setValue(i, slideTitle)

                End If
            Catch ex As Exception

            End Try


            ' A slide whose properties throw is passed over and the loop continues with the next
            ' slide.
            i += 1

        Loop

        simApp = Nothing
        If gotData = False Then
            totalVisibleSlides = 0
            totalSlides = 0
        End If
        Return gotData

    End Function


    ''' <summary>
    ''' Long form of the slide-change message; here it is used only for the reset, with every field
    ''' empty or zero.
    ''' </summary>
    Private Sub notifyPresentationSlideChange(ByVal notes As String, ByVal index As Integer, ByVal count As Integer, ByVal imageString As String)
        writeDebugLog("NOTIFY:" & index & " COUNT:" & count)
        sendDataToClient("PRESENTATIONSWITCHSLIDE" & [EORChar] & index & [EORChar] & count & [EORChar] & notes & [EORChar] & imageString)

    End Sub
    ''' <summary>
    ''' Short form carrying the visible index and the visible count; an index of 0 forces the count
    ''' to 0.
    ''' </summary>
    Private Sub notifyPresentationSlideChange(ByVal index As Integer, ByVal count As Integer)
        If (index = 0) Then
            count = 0
        End If
        Console.WriteLine("NOTIFY:" & index & " COUNT:" & count)
        sendDataToClient("PRESENTATIONSWITCHSLIDE" & [EORChar] & index & [EORChar] & count)
    End Sub
    ''' <summary>
    ''' Slide info message with a different layout from sendPowerpointSlideInfo: index and count are
    ''' separated by EORChar, then note and image data by EOUChar. An index of 0 forces the count to
    ''' 0.
    ''' </summary>
    Private Sub sendSlideInfo(ByVal index As Integer, ByVal count As Integer, ByVal note As String, ByVal imageData As String)

        If index = 0 Then count = 0
        sendDataToClient("PRESENTATIONSLIDEINFO" & [EORChar] & index & [EORChar] & count & [EOUChar] & note & [EOUChar] & imageData)

    End Sub
    ''' <summary>
    ''' All text for the client leaves through this event.
    ''' </summary>
    Sub sendDataToClient(ByVal command As String)
        RaiseEvent SendData(command)

    End Sub
    Sub sendFile(ByVal byteData() As Byte, ByVal filename As String)
        RaiseEvent sendFileToClient(byteData, filename)

    End Sub

    ''' <summary>
    ''' Reports True unconditionally.
    ''' </summary>
    Function getPresentationIsActive() As Boolean
        Return True
    End Function

    ''' <summary>
    ''' Returns the active presentation's name, or "" when PowerPoint or an open presentation cannot
    ''' be reached.
    ''' </summary>
    Public Function getActivePresentationName() As String
        Dim outString As String = ""


        ' The scripting path takes the name from the script's echo and strips any directory part.
        If USE_SCRIPTING Then
            Dim scriptCommand As String
            scriptCommand = "Dim myObj" & vbNewLine & "set myObj = CreateObject(""Powerpoint.Application"")" & vbNewLine & "Wscript.Echo(myObj.ActivePresentation.Name)"
            outString = runScriptWithOutput(scriptCommand, False, False)
            If outString.Length > 0 Then
                Try
                    outString = GetFileNameFromPath(outString, True)
                Catch ex As Exception
                    outString = ""
                End Try
            Else
                outString = ""
            End If
            Return (outString)
        End If

        Try
            Dim myObj As Object

            myObj = createPowerpointObject
            outString = myObj.ActivePresentation.Name

            myObj = Nothing
        Catch ex As Exception
            reportError(ex.Message)

        End Try
        Return outString
    End Function
    ''' <summary>
    ''' Returns the real index of the slide in the show window, or 0 when no show is running or the
    ''' COM call fails, since the error is swallowed.
    ''' </summary>
    Function getActivePresentationIndex() As Integer
        Dim outString As String

        Dim outCount As Integer = 0

        If USE_SCRIPTING Then
            Dim scriptCommand As String
            scriptCommand = "Dim myObj" & vbNewLine & "set myObj = CreateObject(""Powerpoint.Application"")" & vbNewLine & "set objWin = myObj.ActivePresentation.SlideShowWindow" & vbNewLine & "Wscript.Echo(objWin.View.Slide.slideIndex)"
            outString = runScriptWithOutput(scriptCommand, False, False)
            If Not (outString.Length = 0) Then
                outCount = runScriptWithOutput(scriptCommand, False, False)

            End If
            Return (outCount)

        End If

        Try
            Dim myObj As Object

            myObj = createPowerpointObject
            Dim objWin As Object
            objWin = myObj.ActivePresentation.SlideShowWindow

            outCount = objWin.View.Slide.slideIndex
            myObj = Nothing
        Catch ex As Exception

        End Try
        Return outCount
    End Function
    ''' <summary>
    ''' Returns the total slide count, hidden slides included, as a String; it is 0 on failure.
    ''' </summary>
    Function getActivePresentationCount() As String
        Dim outCount As Integer = 0

        If USE_SCRIPTING Then
            Dim scriptCommand As String
            scriptCommand = "Dim myObj" & vbNewLine & "set myObj = CreateObject(""Powerpoint.Application"")" & vbNewLine & "Wscript.Echo(myObj.ActivePresentation.Slides.count)"

            Dim tmpOut As String
            tmpOut = runScriptWithOutput(scriptCommand, False, False)
            If tmpOut.Length > 0 Then
                outCount = tmpOut
            End If

        Else
            Try
                Dim myObj As Object
                myObj = createPowerpointObject
                outCount = myObj.ActivePresentation.Slides.count
                myObj = Nothing
            Catch ex As Exception
                reportError(ex.Message)
            End Try
        End If
        Return outCount

    End Function
    ''' <summary>
    ''' Reads the show window's left edge once and caches it. A failure caches 0, so no retry
    ''' happens until initPolling resets the field to -1.
    ''' </summary>
    Function getSlideshowLeft() As Integer
        If slideshowLeft = -1 Then
            If USE_SCRIPTING Then
                Dim scriptCommand As String
                scriptCommand = "Dim myObj" & vbNewLine & "set myObj = CreateObject(""Powerpoint.Application"")" & vbNewLine & "Wscript.Echo(myObj.ActivePresentation.SlideShowWindow.left)"
                Dim tmpOut As String
                tmpOut = runScriptWithOutput(scriptCommand, False, False)
                If tmpOut.Length > 0 Then
                    slideshowLeft = Val(runScriptWithOutput(scriptCommand, False, False))
                Else
                    slideshowLeft = 0
                End If

            Else
                Try
                    Dim myObj As Object
                    myObj = createPowerpointObject
                    slideshowLeft = myObj.ActivePresentation.SlideShowWindow.left
                    myObj = Nothing
                Catch ex As Exception
                    reportError(ex.Message)
                    slideshowLeft = 0

                End Try
            End If
        End If

        Return slideshowLeft

    End Function


 
    ''' <summary>
    ''' Reads show state, current real index and slide count, builds the index tables if they are
    ''' absent, then looks up the current visible number. Makes up to nine attempts one second apart
    ''' and stops early on success or on gotStopRequest. On failure the three counters are zeroed.
    ''' The Boolean result becomes -1 for True and 0 for False in the Integer return.
    ''' </summary>
    Function setSlideStats() As Integer
        Dim gotData As Boolean = False

        If False Then
            MsgBox("NOT IMPLEMENTED")
            Exit Function
        End If

        Dim simCount As Integer
        simCount = 0
        Dim simApp As Object
        simApp = createPowerpointObject()

        Do While simCount <= 8

            Dim simWin As Object
            Dim errorMark As String
            errorMark = ""
            Try
                simWin = simApp.ActivePresentation.SlideShowWindow
                errorMark = "0"
                currentSlideShowState = simWin.View.State
                errorMark = "A"
                currentSlideIndex = simWin.View.Slide.slideIndex
                errorMark = "B"
                totalSlides = simApp.ActivePresentation.Slides.count
                errorMark = "C"
                ' Built only once per session; after a reset or initPolling the table is Nothing,
                ' which triggers a fresh build from the current presentation.
                If (slideIndexHash Is Nothing) Then
                    buildIndexTable()
                End If
                errorMark = "D"
                ' Example: with slide 2 hidden and real slide 4 shown, this gives 3.
                currentAdjustedIndex = slideIndexHash(currentSlideIndex)
                errorMark = "E"
                gotData = True


            Catch ex As Exception
                gotData = False
            End Try


            simWin = Nothing

            ' Success also needs a positive slide count, so a presentation with no slides keeps
            ' retrying until the attempts run out.
            If (totalSlides > 0 And gotData) Then
                Exit Do
            End If
            simCount = simCount + 1
            If (gotStopRequest) Then
                Exit Do
            End If
            ' This sleep runs on the polling thread, so each failed attempt delays the next poll
            ' by one second.
            System.Threading.Thread.Sleep(1000)

        Loop
        simApp = Nothing
        If gotData = False Then
            totalSlides = 0
            currentSlideIndex = 0
            currentAdjustedIndex = 0

        End If
        Return gotData
    End Function
    ''' <summary>
    ''' Computes, in one pass over the slides, the visible count, the visible number of the shown
    ''' slide, the total count and the real index, and returns them through the ByRef arguments.
    ''' </summary>
    Function getSlideStats22(ByRef withVisibleSlides As Integer, ByRef adjustedIndex As Integer, ByRef totalSlides As Integer, ByRef index As Integer) As Integer


        Dim gotData As Boolean = False

        ' The script branch makes at most two tries, eight seconds apart, and parses four
        ' "|"-separated numbers from the echo.
        If USE_SCRIPTING Then
            Dim scriptCommand As String
            scriptCommand = "Dim objApp" & vbNewLine &
                            "set objApp = CreateObject(""Powerpoint.Application"")" & vbNewLine &
                            "set objWin = objApp.ActivePresentation.SlideShowWindow" & vbNewLine &
                            "Dim totalSlides, totalVisibleSlides, pendingSlideNumber" & vbNewLine &
                            "pendingSlideNumber = objWin.View.Slide.slideIndex" & vbNewLine &
                            "totalSlides = objApp.ActivePresentation.Slides.count" & vbNewLine &
                            "totalVisibleSlides = 0" & vbNewLine &
                            "Dim i, adjustedSlideNumber" & vbNewLine &
                            "i = 1" & vbNewLine &
                            "adjustedSlideNumber = 0" & vbNewLine &
                            "Do While i <= totalSlides" & vbNewLine &
                            "   If Not objApp.ActivePresentation.Slides(i).SlideShowTransition.Hidden Then" & vbNewLine &
                            "       If pendingSlideNumber = i Then" & vbNewLine &
                            "           adjustedSlideNumber = totalVisibleSlides + 1" & vbNewLine &
                            "       End If" & vbNewLine &
                            "       totalVisibleSlides = totalVisibleSlides + 1" & vbNewLine &
                            "   End If" & vbNewLine &
                            "    i = i + 1" & vbNewLine &
                            "Loop" & vbNewLine &
                            "Wscript.Echo(totalVisibleSlides & ""|"" & adjustedSlideNumber & ""|"" & totalSlides & ""|"" & pendingSlideNumber)"

            writeDebugLog("GetSlideStats Start")
            Dim skips As Integer = 0

            Dim outString As String
            Do While skips <= 1
                outString = runScriptWithOutput(scriptCommand, False, False)
                writeDebugLog("GetSlideStats Results: |" & outString & "| " & skips)


                If (outString.Length > 0) Then


                    Dim fields As String() = outString.Split("|")
                    ' Any field count other than four leaves the outputs untouched and counts as a
                    ' failed try.
                    If fields.Length = 4 Then
                        withVisibleSlides = fields(0)
                        adjustedIndex = fields(1)
                        totalSlides = fields(2)
                        index = fields(3)
                        gotData = True
                    End If
                End If
                If (totalSlides > 0 And gotData) Then
                    Exit Do
                End If
                skips += 1

                If (gotStopRequest) Then
                    Exit Do
                End If
                System.Threading.Thread.Sleep(8000)

            Loop
            Return gotData

        End If

       
        Dim simCount As Integer
        simCount = 0
        Dim simApp As Object
        simApp = createPowerpointObject()

        Dim simWin As Object
        simWin = simApp.ActivePresentation.SlideShowWindow
        ' The COM loop runs only while the caller's totalSlides is 0 or less. Passing a positive
        ' value skips the loop, leaves gotData False, and zeroes all four outputs below.
        Do While (totalSlides <= 0) And (Not gotStopRequest)
            index = simApp.ActivePresentation.SlideShowWindow.View.Slide.slideIndex
            totalSlides = simApp.ActivePresentation.Slides.count
            withVisibleSlides = 0
            Dim i As Integer

            i = 1
            adjustedIndex = 0
            Do While i <= totalSlides
                If Not simApp.ActivePresentation.Slides(i).SlideShowTransition.Hidden Then
                    ' Example: slides 1 to 5 with slide 2 hidden and real slide 4 shown give
                    ' adjustedIndex 3, withVisibleSlides 4 and totalSlides 5.
                    If index = i Then
                        adjustedIndex = withVisibleSlides + 1
                    End If
                    withVisibleSlides = withVisibleSlides + 1

                End If
                i = i + 1

            Loop
            gotData = True

            If (totalSlides > 0 And gotData) Then
                Exit Do
            End If
            simCount = simCount + 1

            If (gotStopRequest) Then
                Exit Do
            End If
            ' Reached only when the presentation has no slides; the loop then reads again every
            ' eight seconds until gotStopRequest is set.
            System.Threading.Thread.Sleep(8000)

        Loop


        simApp = Nothing
        If gotData = False Then
            withVisibleSlides = 0
            adjustedIndex = 0
            totalSlides = 0
            index = 0
        End If
        Return gotData
    End Function
    ''' <summary>
    ''' Turns a 1-based visible number into a real slide index by walking all slides and counting
    ''' the non-hidden ones. The first slide at which the count equals index wins. Out-of-range
    ''' input gives 0. On a COM error the input is returned unchanged.
    ''' </summary>
    Function getRealIndexFromSlideNumber(ByRef index As Integer) As Integer
        Dim realIndex As Integer = index


        If USE_SCRIPTING Then
            Dim scriptCommand As String
            scriptCommand = "Dim objApp" & vbNewLine &
                            "set objApp = CreateObject(""Powerpoint.Application"")" & vbNewLine &
                            "set objWin = objApp.ActivePresentation.SlideShowWindow" & vbNewLine &
                            "Dim totalSlides, totalVisibleSlides, pendingSlideNumber" & vbNewLine &
                            "pendingSlideNumber = " & index & vbNewLine &
                            "totalSlides = objApp.ActivePresentation.Slides.count" & vbNewLine &
                            "totalVisibleSlides = 0" & vbNewLine &
                            "Dim i, adjustedSlideNumber" & vbNewLine &
                            "i = 1" & vbNewLine &
                            "adjustedSlideNumber = 0" & vbNewLine &
                            "Do While i <= totalSlides" & vbNewLine &
                            "   If Not objApp.ActivePresentation.Slides(i).SlideShowTransition.Hidden Then" & vbNewLine &
                            "       totalVisibleSlides = totalVisibleSlides + 1" & vbNewLine &
                            "   End If" & vbNewLine &
                            "   If pendingSlideNumber = totalVisibleSlides and adjustedSlideNumber = 0 Then" & vbNewLine &
                            "           adjustedSlideNumber = i" & vbNewLine &
                            "   End If" & vbNewLine &
                         "    i = i + 1" & vbNewLine &
                            "Loop" & vbNewLine &
                            "Wscript.Echo(totalVisibleSlides & ""|"" & adjustedSlideNumber )"

            Dim totalSlides As Integer = 0
            Dim gotData As Boolean = False

            Dim indexString As String
            indexString = runScriptWithOutput(scriptCommand, False, False)

            If (indexString.Length > 0) Then
                Dim fields As String() = indexString.Split("|")
                If fields.Length = 2 Then
                    realIndex = fields(1)
                    gotData = True
                End If

            End If
        Else
            Try
                Dim myObj As Object
                myObj = createPowerpointObject
                Dim objWin As Object
                objWin = myObj.ActivePresentation.SlideShowWindow
                Dim i, tv, adjustedIndex As Integer
                i = 1
                tv = 0
                adjustedIndex = 0

                Dim totalSlides As Integer = myObj.ActivePresentation.Slides.count
                Do While i <= totalSlides
                    If Not myObj.ActivePresentation.Slides(i).SlideShowTransition.Hidden Then
                        tv = tv + 1

                    End If

                    ' Checked on every slide, hidden or not. A hidden slide cannot raise tv, and
                    ' the adjustedIndex = 0 test keeps only the first hit. Example with slide 2
                    ' hidden and index 2: i=2 leaves tv at 1, and i=3 raises tv to 2, so the
                    ' result is 3.
                    If (index = tv) And adjustedIndex = 0 Then

                        adjustedIndex = i
                    End If

                    i = i + 1

                Loop

                realIndex = adjustedIndex

                myObj = Nothing
            Catch ex As Exception
                reportError(ex.Message)
            End Try

        End If
        Return (realIndex)

    End Function
    ''' <summary>
    ''' Fills title, notes (the text of placeholder 2 on the notes page) and the main animation
    ''' sequence count for a real slide index. frameCount starts at 1, so a failure leaves one
    ''' frame; title and notes keep the caller's values. The caller here ignores the Boolean result.
    ''' </summary>
    Function getSlideInfo(ByVal index As Integer, ByRef title As String, ByRef notes As String, ByRef frameCount As Integer) As Boolean

        frameCount = 1
        If USE_SCRIPTING Then
            Dim scriptCommand As String

            scriptCommand = "Dim myObj" & vbNewLine & "set myObj = CreateObject(""Powerpoint.Application"")" & vbNewLine & _
                "        if myObj.ActivePresentation.Slides(" & index & ").Shapes(1).HasTextFrame <> 0 then " & vbNewLine & _
                "           slideTitle = myObj.ActivePresentation.Slides(" & index & ").Shapes(1).TextFrame.TextRange.Text" & vbNewLine & _
                "        else " & vbNewLine & _
                "           slideTitle = """"" & vbNewLine & _
                "        end if" & vbNewLine & _
                "Wscript.Echo(slideTitle & ""|"" & myObj.ActivePresentation.Slides(" & index & ").NotesPage.Shapes.Placeholders(2).TextFrame.TextRange.Text & ""|"" & myObj.ActivePresentation.Slides(" & index & ").TimeLine.MainSequence.count)"
            Dim outString As String
            outString = runScriptWithOutput(scriptCommand, False, False)
            If (outString.Length > 0) Then
                Dim fields As String() = outString.Split("|")
                If fields.Length = 3 Then
                    title = fields(0)
                    notes = fields(1)
                    frameCount = fields(2)
                    ' The scripting path treats a slide without animations as one frame.
                    If frameCount = 0 Then
                        frameCount = 1
                    End If
                    Return True
                End If

            Else
                title = ""
                notes = ""
                frameCount = 1

            End If

            Return False
        End If


        Try
            If index = 3 Then

            End If
            Dim myObj As Object
            myObj = createPowerpointObject
            If myObj.ActivePresentation.Slides(index).Shapes(1).HasTextFrame <> 0 Then
                title = myObj.ActivePresentation.Slides(index).Shapes(1).TextFrame.TextRange.Text
            Else
                title = ""

            End If
            notes = myObj.ActivePresentation.Slides(index).NotesPage.Shapes.Placeholders(2).TextFrame.TextRange.Text
            ' On this path a slide without animations reports 0.
            frameCount = myObj.ActivePresentation.Slides(index).TimeLine.MainSequence.count

            myObj = Nothing
        Catch ex As Exception
            reportError(ex.Message)

        End Try
        Return False

    End Function

    ''' <summary>
    ''' Runs a VBScript even when USE_SCRIPTING is False and returns whatever the script echoes.
    ''' </summary>
    Function getSlideNote(ByVal index As Integer) As String
        Dim scriptCommand As String

        scriptCommand = "Dim myObj" & vbNewLine & "set myObj = CreateObject(""Powerpoint.Application"")" & vbNewLine & "WScript.Echo myObj.ActivePresentation.Slides(" & index & ").NotesPage.Shapes.Placeholders(2).TextFrame.TextRange.Text"

        Dim outString As String
        outString = runScriptWithOutput(scriptCommand, False, False)
        Return outString
    End Function
   

    ''' <summary>
    ''' Builds the listing from the cached tables rather than from PowerPoint, so it reflects the
    ''' last table build. Entries are ordered by real index and labelled with visible numbers.
    ''' slideShowIsBusy brackets the work so the poller does not start a cycle meanwhile.
    ''' </summary>
    Function getPowerpointSlideListing()
        Dim resultString As String = ""
        slideShowIsBusy = True
        If False Then
            Dim scriptCommand As String
            scriptCommand = "Dim objApp" & vbNewLine &
                "set objApp = CreateObject(""Powerpoint.Application"")" & vbNewLine &
                "Dim strBuffer" & vbNewLine &
                "Dim adjustedIndex" & vbNewLine &
                "Dim slideTitle" & vbNewLine &
                "Dim i" & vbNewLine &
                "adjustedIndex = 1" & vbNewLine &
                "For i = 1 To objApp.ActivePresentation.Slides.count" & vbNewLine &
                "    If Not objApp.ActivePresentation.Slides(i).SlideShowTransition.Hidden Then" & vbNewLine &
                "        if objApp.ActivePresentation.Slides(i).Shapes(1).HasTextFrame <> 0 then " & vbNewLine &
                "           slideTitle = objApp.ActivePresentation.Slides(i).Shapes(1).TextFrame.TextRange.Text" & vbNewLine &
                "        else " & vbNewLine &
                "           slideTitle = """"" & vbNewLine &
                "        end if" & vbNewLine &
                "        If strBuffer <> """" Then" & vbNewLine &
                "            strBuffer = strBuffer & """ & [EOGChar] & """ " & vbNewLine &
                "        End If" & vbNewLine &
                "        strBuffer = strBuffer & adjustedIndex & """ & [EOUChar] & """ & slideTitle" & vbNewLine &
                "        adjustedIndex = adjustedIndex + 1" & vbNewLine &
                "    End If" & vbNewLine &
                "Next" & vbNewLine &
                "Wscript.Echo(strBuffer)"
            Console.WriteLine(scriptCommand)
            resultString = runScriptWithOutput(scriptCommand, False, False)

        Else

            Dim outString As New Text.StringBuilder
            Dim i As Integer
            ' Keys are real slide indices and hidden slides have none, so those are skipped.
            For i = 1 To totalSlides
                If slideIndexHash Is Nothing OrElse Not slideIndexHash.ContainsKey(i) Then Continue For
                Dim index As String = (CType(slideIndexHash(i), String))
                Dim title As String = (CType(slideInfoHash(i), String))
                If outString.Length > 0 Then
                    outString.Append([EOGChar])
                End If
                ' Example with slide 2 hidden: the entries are "1", "2", "3" and "4", each
                ' followed by EOUChar and the title of real slides 1, 3, 4 and 5 in turn, and
                ' joined by EOGChar.
                outString.Append(index + [EOUChar] + title)
            Next
            resultString = outString.ToString
            outString = Nothing
        End If
        slideShowIsBusy = False

        Return resultString
    End Function
    ''' <summary>
    ''' Starts the show with the presentation's own show settings. If the COM call throws, a SendKey
    ''' request for F5 is raised as a fallback. Returns True either way.
    ''' </summary>
    Function runPresentationSlideshow() As String

        If USE_SCRIPTING Then
            Dim scriptCommand As String

            scriptCommand = "Dim myObj" & vbNewLine & "set myObj = CreateObject(""Powerpoint.Application"")" & vbNewLine & "myObj.ActivePresentation.SlideShowSettings.Run()"
            runScriptWithOutput(scriptCommand, True, False)
            writeDebugLog("myObj.ActivePresentation.SlideShowSettings.Run()")
        Else
            Dim myObj As Object
            Try
                myObj = createPowerpointObject()
                Dim objAct As Object
                objAct = myObj.ActivePresentation
                objAct.SlideShowSettings.Run()

            Catch ex As Exception
                RaiseEvent SendKey("F5", "")
                reportError(ex.Message)
            End Try
            myObj = Nothing
        End If

        Return True
    End Function


    ''' <summary>
    ''' index is a real slide index; GotoSlide acts on the first show window. Errors are swallowed.
    ''' </summary>
    Function gotoPresentationSlideAtIndex(ByVal index As Integer) As String

        If USE_SCRIPTING Then
            Dim scriptCommand As String
            scriptCommand = "Dim myObj" & vbNewLine & "set myObj = CreateObject(""Powerpoint.Application"")" & vbNewLine & "myObj.SlideShowWindows(1).View.GotoSlide(" & index & ")"
            runScriptWithOutput(scriptCommand, True, False)

        Else
            Try
                Dim myObj As Object
                myObj = createPowerpointObject()
                myObj.SlideShowWindows(1).View.GotoSlide(index)
                myObj = Nothing
            Catch ex As Exception
                reportError(ex.Message)
            End Try
        End If
        Return True

    End Function
    ''' <summary>
    ''' Ends the first show window; if the COM call fails, it asks the key handler for Escape
    ''' instead.
    ''' </summary>
    Function exitPresentationSlideshow() As String

        If USE_SCRIPTING Then
            Dim scriptCommand As String
            scriptCommand = "Dim myObj" & vbNewLine & "set myObj = CreateObject(""Powerpoint.Application"")" & vbNewLine & "myObj.SlideShowWindows(1).View.exit()"
            runScriptWithOutput(scriptCommand, True, False)

        Else
            Dim myObj As Object
            Try
                myObj = createPowerpointObject()

                myObj.SlideShowWindows(1).View.exit()

            Catch ex As Exception
                RaiseEvent SendKey("ESCAPE", "")
                reportError(ex.Message)
            End Try
            myObj = Nothing
        End If
        Return True

    End Function

    ''' <summary>
    ''' Steps the first show window forward with View.Next; errors are swallowed and True is
    ''' returned regardless.
    ''' </summary>
    Function goNextPresentationSlide() As String

        If False Then
            Dim scriptCommand As String
            scriptCommand = "Dim myObj" & vbNewLine & "set myObj = CreateObject(""Powerpoint.Application"")" & vbNewLine & "myObj.SlideShowWindows(1).View.next()"
            runScriptWithOutput(scriptCommand, True, False)
        Else

            Dim myObj As Object
            Try
                myObj = createPowerpointObject()

                myObj.SlideShowWindows(1).View.Next()
            Catch ex As Exception
                reportError(ex.Message)
            End Try
            myObj = Nothing
        End If

        Return True

    End Function

    ''' <summary>
    ''' Steps the first show window back with View.Previous; errors are swallowed and True is
    ''' returned regardless.
    ''' </summary>
    Function goPrevPresentationSlide() As String
        If False Then

            Dim scriptCommand As String
            scriptCommand = "Dim myObj" & vbNewLine & "set myObj = CreateObject(""Powerpoint.Application"")" & vbNewLine & "myObj.SlideShowWindows(1).View.Previous()"

            runScriptWithOutput(scriptCommand, True, False)
        Else

            Dim myObj As Object
            Try
                myObj = createPowerpointObject()

                myObj.SlideShowWindows(1).View.Previous()
            Catch ex As Exception
                reportError(ex.Message)
            End Try
            myObj = Nothing
        End If

        Return True

    End Function
    ''' <summary>
    ''' Exports one real slide to the named file as PNG. A width and height of 0 select the default
    ''' export size; otherwise the given pixel size is used. Returns False when the COM call throws.
    ''' </summary>
    Function exportPresentationSlide(ByVal index As Integer, ByVal name As String, ByVal type As String, Optional ByVal width As Single = 0, Optional ByVal height As Single = 0) As String

        If USE_SCRIPTING Then
            Dim scriptCommand As String
            scriptCommand = "Dim myObj" & vbNewLine & "set myObj = CreateObject(""Powerpoint.Application"")" & vbNewLine
            If width = 0 And height = 0 Then
                scriptCommand = scriptCommand & "myObj.ActivePresentation.Slides(" & index & ").export """ & name & """, ""png"""
            Else
                scriptCommand = scriptCommand & "myObj.ActivePresentation.Slides(" & index & ").export """ & name & """, ""png"", " & width & ", " & height & ""

            End If

            runScriptWithOutput(scriptCommand, True, False)
        Else

            Dim myObj As Object
            Try
                myObj = createPowerpointObject()

                If width = 0 And height = 0 Then
                    myObj.ActivePresentation.Slides(index).export(name, "png")

                Else
                    myObj.ActivePresentation.Slides(index).export(name, "png", width, height)

                End If

            Catch ex As Exception
                reportError(ex.Message)
                Return False
            End Try
            myObj = Nothing
        End If

        Return True

    End Function

    Private Sub reportError(ByVal msg As String)

    End Sub
    ''' <summary>
    ''' Creates a late-bound PowerPoint.Application reference on every call. On failure it returns
    ''' Nothing, so the caller's next member access throws.
    ''' </summary>
    Private Function createPowerpointObject() As Object
        Try
            Return CreateObject("PowerPoint.Application")
 
        Catch ex As Exception

        End Try

    End Function


End Class
