' Holds program-wide state and helpers for a client that reads race packets: two listener threads,
' current driver, car and race status fields, a track-code lookup, a text unescaper, a track
' outline painter and a packet-type dispatcher. PACKETTYPES is the entry point for incoming
' packets: it turns the type byte into a readable label and, for selected types, passes the whole
' packet to a handler in receive or triggers a request in send. All fields are module-level, so
' one copy is shared by every caller and thread that touches them.
Partial Module modFunction
    ''' <summary>
    ''' Both threads are built when the module is first used but are not started here; a Thread
    ''' object can be started only once, so a restart needs a new instance.
    ''' </summary>
    Public trdListenerTCP As New Threading.Thread(AddressOf modListen.listenTCP)
    Public trdListenerUDP As New Threading.Thread(AddressOf modListen.ListenUDP)
    ''' <summary>
    ''' These three start as empty or zero, so code that reads them before any packet arrives sees
    ''' defined values rather than Nothing.
    ''' </summary>
    Public AktDriverCar As String = ""
    Public AktDriverNode As Integer = 0
    Public AktDriverSpeed As Integer = 0
    Public NodeSplit1 As Integer = 0
    Public NodeSplit2 As Integer = 0
    Public NodeSplit3 As Integer = 0
    Public NodeLap As Integer = 0
    ''' <summary>
    ''' Starts as a one-element 2-D array, not Nothing, so indexing (0, 0) works before the array is
    ''' resized elsewhere.
    ''' </summary>
    Public PitLaneTime(,) As Integer = New Integer(0, 0) {}
    ''' <summary>
    ''' Fields from here on have no initializer: the String ones start as Nothing and the Integer
    ''' ones start as 0.
    ''' </summary>
    Public Speed As String
    Public RPM As Integer
    Public fuel As String
    Public MaxRPM As Integer
    Public Car As String
    Public DM1 As String
    Public DM2 As String
    Public Gear As String
    Public Drivers As Integer
    Public RaceLocation As String
    Public RaceLaps As Integer
    Public Weather As String
    Public Wind As String
    Public Position As String
    Public AktLap As Integer
    Public Pitstops As Integer
    Public FrontDriverName As String
    Public BehindDriverName As String
    Public BehindGap As String
    Public FrontGap As String

    ''' <summary>
    ''' ShortTrackName has no type, so it is an Object, and the lookup below uses it as the key as
    ''' given.
    ''' </summary>
    Public Function FullTrackName(ByVal ShortTrackName) As String
        ' The table is typed as Object, so the indexing on the last line is resolved at run time;
        ' it is rebuilt on every call, and 53 is only its starting capacity.
        Dim aTrack As Object = New Hashtable(53)

        ' Returned unchanged when ShortTrackName is Nothing.
        FullTrackName = ""
        ' Each key must appear only once, because Hashtable.Add throws on a duplicate key and
        ' would end the function with an exception.
        aTrack.Add("BL1", "Blackwood")
        aTrack.Add("BL1R", "Blackwood Rev")
        aTrack.Add("BL2", "Blackwood Rallyx")
        aTrack.Add("BL2R", "Blackwood Rallyx Rev")
        aTrack.Add("BL3", "Blackwood Car Park")
        '------------------------------------------------------------------------
        aTrack.Add("SO1", "South City Classic")
        aTrack.Add("SO1R", "South City Classic Rev")
        aTrack.Add("SO2", "South City Sprint 1")
        aTrack.Add("SO2R", "South City Sprint 1 Rev")
        aTrack.Add("SO3", "South City Sprint 2")
        aTrack.Add("SO3R", "South City Sprint 2 Rev")
        aTrack.Add("SO4", "South City Long")
        aTrack.Add("SO4R", "South City Long Rev")
        aTrack.Add("SO5", "South City Town")
        aTrack.Add("SO5R", "South City Town Rev")
        '------------------------------------------------------------------------
        aTrack.Add("FE1", "Fern Bay Club")
        aTrack.Add("FE1R", "Fern Bay Club Rev")
        aTrack.Add("FE2", "Fern Bay Green")
        aTrack.Add("FE2R", "Fern Bay Green Rev")
        aTrack.Add("FE3", "Fern Bay Gold")
        aTrack.Add("FE3R", "Fern Bay Gold Rev")
        aTrack.Add("FE4", "Fern Bay Black")
        aTrack.Add("FE4R", "Fern Bay Black Rev")
        aTrack.Add("FE5", "Fern Bay Rally Cross")
        aTrack.Add("FE5R", "Fern Bay Rally Cross Rev")
        aTrack.Add("FE6", "Fern Bay Rallyx Green")
        aTrack.Add("FE6R", "Fern Bay Rallyx Green Rev")

        aTrack.Add("AU1", "Autocross")
        aTrack.Add("AU2", "Skid Pad")
        aTrack.Add("AU3", "Drag Strip")
        aTrack.Add("AU4", "Drag Strip 8 plyr")

        aTrack.Add("KY1", "Kyoto Oval")
        aTrack.Add("KY1R", "Kyoto Oval Rev")
        aTrack.Add("KY2", "Kyoto National")
        aTrack.Add("KY2R", "Kyoto National Rev")
        aTrack.Add("KY3", "Kyoto GP Long")
        aTrack.Add("KY3R", "Kyoto GP Long Rev")

        aTrack.Add("WE1", "Westhill International")
        aTrack.Add("WE1R", "Westhill International Rev")

        aTrack.Add("AS1", "Aston Cadet")
        aTrack.Add("AS1R", "Aston Cadet Rev")
        aTrack.Add("AS2", "Aston Club")
        aTrack.Add("AS2R", "Aston Club Rev")
        aTrack.Add("AS3", "Aston National")
        aTrack.Add("AS3R", "Aston National Rev")
        aTrack.Add("AS4", "Aston Historic")
        aTrack.Add("AS4R", "Aston Historic Rev")
        aTrack.Add("AS5", "Aston Grand Prix")
        aTrack.Add("AS5R", "Aston Grand Prix Rev")
        aTrack.Add("AS6", "Aston Grand Touring")
        aTrack.Add("AS6R", "Aston Grand Touring Rev")
        aTrack.Add("AS7", "Aston North")
        aTrack.Add("AS7R", "Aston North Rev")

        ' Hashtable keys are case-sensitive by default, so "bl1" finds nothing. A code not in the
        ' table makes the lookup return Nothing, so the result is then Nothing rather than the
        ' empty string.
        If ShortTrackName IsNot Nothing Then FullTrackName = aTrack(ShortTrackName)
    End Function


    ''' <summary>
    ''' Turns caret escape codes in Meldung back into the characters they stand for and drops the
    ''' ten ^digit codes. The replacements run one after another on the result of the previous step,
    ''' so their order decides the output.
    ''' </summary>
    Public Function Clean(ByVal Meldung As String) As String
        Dim strStr As String

        strStr = Meldung
        strStr = Replace(strStr, "^a", "*")
        strStr = Replace(strStr, "^c", ":")
        strStr = Replace(strStr, "^d", "\")
        strStr = Replace(strStr, "^l", "<")
        ' A bare "?" becomes "ö" before "^q" is turned into "?". In the other order the question
        ' marks made by "^q" would also become "ö". Example: "a^qb?" first gives "a^qbö" and then
        ' "a?bö".
        strStr = Replace(strStr, "?", "ö")
        strStr = Replace(strStr, "^q", "?")
        strStr = Replace(strStr, "^r", ">")
        strStr = Replace(strStr, "^s", "/")
        strStr = Replace(strStr, "^t", Chr(34))
        strStr = Replace(strStr, "^v", "|")
        ' The ten codes ^0 to ^9 are removed with nothing put in their place.
        strStr = Replace(strStr, "^0", "")
        strStr = Replace(strStr, "^1", "")
        strStr = Replace(strStr, "^2", "")
        strStr = Replace(strStr, "^3", "")
        strStr = Replace(strStr, "^4", "")
        strStr = Replace(strStr, "^5", "")
        strStr = Replace(strStr, "^6", "")
        strStr = Replace(strStr, "^7", "")
        strStr = Replace(strStr, "^8", "")
        strStr = Replace(strStr, "^9", "")

        Clean = strStr
    End Function

    ''' <summary>
    ''' Clears the box and draws the outline of TrackNodes into it from the origin PosX, PosY: each
    ''' node centre divided by Zoom, X times Mirror and Y times -Mirror. Points takes the nodes' points.
    ''' </summary>
    Public Sub TrackOutline(ByVal Box As Control, ByVal Points() As Point, ByVal PosX As String, ByVal PosY As String, ByVal Zoom As String, ByVal Mirror As Integer)
        ' Draws straight onto the control's window, so nothing is kept: the outline is gone the
        ' next time the control repaints itself.
        Dim BoxGraphics As Graphics = Graphics.FromHwnd(Box.Handle)
        Dim i As Integer
        ' A PosX, PosY or Zoom string that cannot be converted, or a TrackNodes array shorter than
        ' Points, throws. The empty Catch swallows it and leaves whatever was drawn up to that
        ' point.
        Try
            BoxGraphics.Clear(Box.BackColor)
            ' Moves the drawing origin so that node (0, 0) lands at pixel (PosX, PosY) inside the
            ' box.
            BoxGraphics.TranslateTransform(CSng(PosX), CSng(PosY))
            ' The length of Points, not of TrackNodes, sets how many nodes are read. Points is an
            ' array, so the caller's own array receives the computed points.
            For i = 0 To UBound(Points)
                ' Example: CentreX 6553600, CentreY 3276800, Zoom "65536", Mirror 1 gives the
                ' point (100, -50). Y is negated because screen Y grows downward; Mirror -1 flips
                ' both axes.
                Points(i) = New Point(TrackNodes(i).CentreX / CDbl(Zoom) * Mirror, TrackNodes(i).CentreY / CDbl(Zoom) * -Mirror)
            Next i
            ' DrawPolygon joins the last point back to the first, so the outline comes out as a
            ' closed shape.
            BoxGraphics.DrawPolygon(Pens.Gray, Points)
        Catch
        End Try
        ' Runs after the Try, so the Graphics is released whether or not drawing failed.
        BoxGraphics.Dispose()
    End Sub

    ''' <summary>
    ''' DataByte2 is the packet type and DataByte4 the subtype, which is used only for type 3. The
    ''' return value is a label, and for the types listed, data is passed unchanged to a handler in
    ''' receive.
    ''' </summary>
    Public Function PACKETTYPES(ByVal data As Object, ByVal DataByte2 As Object, ByVal DataByte4 As Object) As String
        PACKETTYPES = ""
        ' The selector is an Object, so each Case is compared at run time after numeric
        ' conversion; a boxed byte 3 matches Case 3.
        Select Case DataByte2
            Case 0
                PACKETTYPES = "ISP_NONE: not used"
            Case 1
                PACKETTYPES = "ISP_ISI: insim initialise"

            Case 2
                PACKETTYPES = "ISP_VER: version info"
                receive.aVER(data) '02
            Case 3
                ' For type 3 the label depends on the subtype; only subtype 0 causes any action.
                Select Case DataByte4
                    Case 0
                        PACKETTYPES = "ISP_TINY: multi purpose TINY_NONE"

                        ' A type 3, subtype 0 packet is answered straight away with send.KeepAlive
                        ' before the function returns.
                        send.KeepAlive()

                    Case 1
                        PACKETTYPES = "ISP_TINY: multi purpose TINY_VER"
                    Case 2
                        PACKETTYPES = "ISP_TINY: multi purpose TINY_CLOSE"
                    Case 3
                        PACKETTYPES = "ISP_TINY: multi purpose TINY_PING"
                    Case 4
                        PACKETTYPES = "ISP_TINY: multi purpose TINY_REPLY"
                    Case 5
                        PACKETTYPES = "ISP_TINY: multi purpose TINY_VTC"
                    Case 6
                        PACKETTYPES = "ISP_TINY: multi purpose TINY_SCP"
                    Case 7
                        PACKETTYPES = "ISP_TINY: multi purpose TINY_SST"
                    Case 8
                        PACKETTYPES = "ISP_TINY: multi purpose TINY_GTH"
                    Case 9
                        PACKETTYPES = "ISP_TINY: multi purpose TINY_MPE"
                    Case 10
                        PACKETTYPES = "ISP_TINY: multi purpose TINY_ISM"
                    Case 11
                        PACKETTYPES = "ISP_TINY: multi purpose TINY_REN"
                    Case 12
                        PACKETTYPES = "ISP_TINY: multi purpose TINY_CLR"
                    Case 13
                        PACKETTYPES = "ISP_TINY: multi purpose TINY_NCN"
                    Case 14
                        PACKETTYPES = "ISP_TINY: multi purpose TINY_NPL"
                    Case 15
                        PACKETTYPES = "ISP_TINY: multi purpose TINY_RES"
                    Case 16
                        PACKETTYPES = "ISP_TINY: multi purpose TINY_NLP"
                    Case 17
                        PACKETTYPES = "ISP_TINY: multi purpose TINY_MCI"
                    Case 18
                        PACKETTYPES = "ISP_TINY: multi purpose TINY_REO"
                    Case 19
                        PACKETTYPES = "ISP_TINY: multi purpose TINY_RST"
                    ' An unknown type 3 subtype leaves the result as the empty string set at the
                    ' start.
                    Case Else

                End Select
            Case 4
                PACKETTYPES = "ISP_SMALL: multi purpose"
            Case 5
                PACKETTYPES = "ISP_STA: state info"
                receive.aSTA(data) '05
            Case 6
                PACKETTYPES = "ISP_SCH: single character"
            Case 7
                PACKETTYPES = "ISP_SFP: state flags pack"
            Case 8
                PACKETTYPES = "ISP_SCC: set car camera"
            Case 9
                PACKETTYPES = "ISP_CPP: cam pos pack"
            Case 10
                PACKETTYPES = "ISP_ISM: start multiplayer"
                receive.aISM(data) '0A
            Case 11
                PACKETTYPES = "ISP_MSO: message out"
            Case 12
                PACKETTYPES = "ISP_III: hidden /i message"
            Case 13
                PACKETTYPES = "ISP_MST: type message or /command"
            Case 14
                PACKETTYPES = "ISP_MTC: message to a connection"
            Case 15
                PACKETTYPES = "ISP_MOD: set screen mode"
            Case 16
                PACKETTYPES = "ISP_VTN: vote notification"
            Case 17
                PACKETTYPES = "ISP_RST: new connection"
                receive.aRST(data) '11h
            Case 18
                PACKETTYPES = "ISP_NCN: new connection"
            Case 19
                PACKETTYPES = "ISP_CNL: connection left"
            Case 20
                PACKETTYPES = "ISP_CPR: connection renamed"
            Case 21
                PACKETTYPES = "ISP_NPL: new player (joined race)"
                receive.aNPL(data) '15h
            Case 22
                PACKETTYPES = "ISP_PLP: player pit (keeps slot in race)"
            Case 23
                PACKETTYPES = "ISP_PLL: player leave (spectate - loses slot)"
                ' Unlike the other handled types, this one passes no packet data; it only starts
                ' send.FahrerAbfragen.
                send.FahrerAbfragen()
            Case 24
                PACKETTYPES = "ISP_LAP: lap time"
                receive.aLAP(data) '18h
            Case 25
                PACKETTYPES = "ISP_SPX: split x time"
                receive.aSPX(data) '19h
            Case 26
                PACKETTYPES = "ISP_PIT: pit stop start"
                receive.aPIT(data) '1A
            Case 27
                PACKETTYPES = "ISP_PSF: pit stop finish"
                receive.aPSF(data) '1Bh
            Case 28
                PACKETTYPES = "ISP_PLA: pit lane enter / leave"
                receive.aPLA(data) '1Ch


            Case 29
                PACKETTYPES = "ISP_CCH: camera changed"
            Case 30
                PACKETTYPES = "ISP_PEN: penalty given or cleared"
            Case 31
                PACKETTYPES = "ISP_TOC: take over car"
            Case 32
                PACKETTYPES = "ISP_FLG: flag (yellow or blue)"
            Case 33
                PACKETTYPES = "ISP_PFL: player flags (help flags)"
            Case 34
                PACKETTYPES = "ISP_FIN: finished race"
                receive.aFIN(data)
            Case 35
                PACKETTYPES = "ISP_RES: result confirmed"
            Case 36
                PACKETTYPES = "ISP_REO: reorder (info or instruction)"
            Case 37
                PACKETTYPES = "ISP_NLP: node and lap packet"
            Case 38
                PACKETTYPES = "ISP_MCI: multi car info"
                receive.aMCI(data)
            Case 39
                PACKETTYPES = "ISP_MSX: type message"
            Case 40
                PACKETTYPES = "ISP_MSL: message to local computer"
            Case 41
                PACKETTYPES = "ISP_CRS: car reset"
                receive.aCRS(data)
            Case 42
                PACKETTYPES = "ISP_BFN: delete buttons / receive button requests"
            Case 43
                PACKETTYPES = "ISP_43"
            Case 44
                PACKETTYPES = "ISP_44"
            Case 45
                PACKETTYPES = "ISP_BTN: show a button on local or remote screen"
            Case 46
                PACKETTYPES = "ISP_BTC: sent when a user clicks a button"
            Case 47
                PACKETTYPES = "ISP_BTT: sent after typing into a button"
            ' Any type outside 0 to 47 returns the empty string and calls no handler.
            Case Else
        End Select
    End Function

End Module
