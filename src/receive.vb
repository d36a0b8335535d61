Imports System.Runtime.InteropServices
''' <summary>
''' Each public Sub copies a raw packet byte array into unmanaged memory, marshals it back as a
''' fixed-layout structure and copies its fields into module-level state held elsewhere. aRST and
''' aSTA size the per-driver arrays from the player count, aNPL fills their rows in arrival order,
''' and the later handlers find a driver's row by matching the ID in column 0. aMCI logs each car's
''' lap/node position with the current Racetime into the TrackList ring, and Abstand searches that
''' log to turn positions into time gaps. Racetime itself is only updated by aOG, so gap and pit
''' timings depend on aOG packets arriving too. Time, AddZeroes, Abstand and DriverName are shared
''' helpers for formatting times and looking up names.
''' </summary>
Module receive

    Public Sub aVER(ByVal Bytes As Byte())

        ' Marshal.SizeOf gives the structure's unmanaged size, and Copy reads exactly that many
        ' bytes, so Bytes must be at least that long or Copy throws before the buffer is freed.
        Dim intByteSize As Integer = Marshal.SizeOf(sVer)
        Dim hBuffer As IntPtr = Marshal.AllocHGlobal(intByteSize)
        Marshal.Copy(Bytes, 0, hBuffer, intByteSize)

        sVer = DirectCast(Marshal.PtrToStructure(hBuffer, sVer.GetType), PacketReceive.IS_VER)

        Marshal.FreeHGlobal(hBuffer)

        Console.WriteLine("Size = " & sVer.Size)
        Console.WriteLine("Product = " & sVer.Product)
        Console.WriteLine("Version = " & sVer.Version)
        Console.WriteLine("InSim Version = " & sVer.InSimVer)

    End Sub
    Public Sub aRST(ByVal Bytes As Byte())
        Dim intByteSize As Integer = Marshal.SizeOf(sRst)
        Dim hBuffer As IntPtr = Marshal.AllocHGlobal(intByteSize)
        Marshal.Copy(Bytes, 0, hBuffer, intByteSize)
        sRst = DirectCast(Marshal.PtrToStructure(hBuffer, sRst.GetType), PacketReceive.IS_RST)
        Marshal.FreeHGlobal(hBuffer)
        NodeSplit1 = sRst.NodeSplit1
        NodeSplit2 = sRst.NodeSplit2
        NodeSplit3 = sRst.NodeSplit3
        NodeLap = sRst.NodeFinish
        RaceLaps = sRst.RaceLaps
        FahrerAnzahl = sRst.NumP
        ' ReDim without Preserve clears both tables; DriverList columns used in this module are 0
        ' ID, 1 name, 3 position, 4 lap, 5 stops, 6 status text, 7 and 8 X and Y; PitLaneTime row
        ' 0 holds the ID and row 1 the pit entry time.
        ReDim PitLaneTime(1, FahrerAnzahl - 1)
        ReDim DriverList(8, FahrerAnzahl - 1)
        RaceLocation = sRst.Track
        ' A large starting value makes the first split or lap time received always count as the
        ' new best.
        BestSplit1 = 100000000
        BestSplit2 = 100000000
        BestSplit3 = 100000000
        BestLap = 100000000
    End Sub
    Public Sub aSTA(ByVal Bytes As Byte())
        Dim intByteSize As Integer = Marshal.SizeOf(sSTA)
        Dim hBuffer As IntPtr = Marshal.AllocHGlobal(intByteSize)
        Marshal.Copy(Bytes, 0, hBuffer, intByteSize)
        sSTA = DirectCast(Marshal.PtrToStructure(hBuffer, sSTA.GetType), PacketReceive.IS_STA)
        Marshal.FreeHGlobal(hBuffer)
        RaceLocation = sSTA.Track
        AktPlayerID = sSTA.ViewPLID
        Weather = sSTA.Weather
        Wind = sSTA.Wind
        RaceLaps = sSTA.RaceLaps
        FahrerAnzahl = sSTA.NumP
        ReDim PitLaneTime(1, FahrerAnzahl - 1)
        ReDim DriverList(8, FahrerAnzahl - 1)
        ' RaceInProg values outside 0 to 2 leave FahrModus unchanged.
        Select Case sSTA.RaceInProg
            Case 0 : FahrModus = "Kein Rennen"
            Case 1 : FahrModus = "Race"
            Case 2 : FahrModus = "Quali"
        End Select

        ' FahrerAbfragen is called only after the driver arrays have been resized for the new
        ' player count.
        Call FahrerAbfragen()

    End Sub
    Public Sub aLAP(ByVal Bytes As Byte())
        Dim i As Integer

        Dim intByteSize As Integer = Marshal.SizeOf(sLap)
        Dim hBuffer As IntPtr = Marshal.AllocHGlobal(intByteSize)
        Marshal.Copy(Bytes, 0, hBuffer, intByteSize)
        sLap = DirectCast(Marshal.PtrToStructure(hBuffer, sLap.GetType), PacketReceive.IS_LAP)
        Marshal.FreeHGlobal(hBuffer)

        ' Times are compared in the same thousandths-of-a-second unit that Time formats.
        If sLap.LTime < BestLap Then
            BestLap = sLap.LTime
            BestLapDriver = DriverName(sLap.PLID)
        End If

        ' Linear search on the ID in column 0; only the first matching row is updated.
        For i = 0 To FahrerAnzahl - 1
            If DriverList(0, i) = sLap.PLID Then
                DriverList(5, i) = sLap.NumStops
                Exit For
            End If
        Next i

    End Sub
    Public Sub aSPX(ByVal Bytes As Byte())
        Dim intByteSize As Integer = Marshal.SizeOf(sSPX)
        Dim hBuffer As IntPtr = Marshal.AllocHGlobal(intByteSize)
        Marshal.Copy(Bytes, 0, hBuffer, intByteSize)
        sSPX = DirectCast(Marshal.PtrToStructure(hBuffer, sSPX.GetType), PacketReceive.IS_SPX)
        Marshal.FreeHGlobal(hBuffer)
        Dim splitTime As String = Time(sSPX.STime)
        Dim K As Integer

        ' Stop counts and best splits are only tracked while FahrModus is "Race".
        If FahrModus = "Race" Then
            For K = 0 To FahrerAnzahl - 1
                If DriverList(0, K) = sSPX.PLID Then
                    DriverList(5, K) = sSPX.NumStops
                    Exit For
                End If
            Next K

            Select Case sSPX.Split
                Case 1
                    If sSPX.STime < BestSplit1 Then
                        BestSplit1 = sSPX.STime
                        BestSplit1Driver = DriverName(sSPX.PLID)
                    End If
                Case 2
                    If sSPX.STime < BestSplit2 Then
                        BestSplit2 = sSPX.STime
                        BestSplit2Driver = DriverName(sSPX.PLID)
                    End If
                Case 3
                    If sSPX.STime < BestSplit3 Then
                        BestSplit3 = sSPX.STime
                        BestSplit3Driver = DriverName(sSPX.PLID)
                    End If
            End Select
        End If
    End Sub

    Public Sub aMCI(ByVal Bytes As Byte())
        Dim intByteSize As Integer = Marshal.SizeOf(sMCI)
        ' Copying at most the structure size means a packet shorter than the structure does not
        ' make Copy throw; the loop below reads only the first NumC car entries.
        Dim byteSize As Integer = Math.Min(Bytes.Length, intByteSize)
        Dim hBuffer As IntPtr = Marshal.AllocHGlobal(intByteSize)
        Marshal.Copy(Bytes, 0, hBuffer, byteSize)

        sMCI = DirectCast(Marshal.PtrToStructure(hBuffer, sMCI.GetType), PacketReceive.IS_MCI)
        Marshal.FreeHGlobal(hBuffer)
        ' The eight fixed structure fields are gathered into an array so the loop can index them
        ' by c.
        Dim Info(7) As PacketReceive.CompCar

        Info(0) = sMCI.Info1 : Info(1) = sMCI.Info2
        Info(2) = sMCI.Info3 : Info(3) = sMCI.Info4
        Info(4) = sMCI.Info5 : Info(5) = sMCI.Info6
        Info(6) = sMCI.Info7 : Info(7) = sMCI.Info8
        Dim c, i As Integer
        Dim strPos As String
        For c = 0 To sMCI.NumC - 1
            ' TrackList is used as a ring of 10000 entries; after the last slot the counter wraps
            ' to 0 and overwrites the oldest entries.
            If TrackCounter = 10000 Then
                TrackCounter = 0
            End If

            TrackList(0, TrackCounter) = Info(c).UniqueId
            ' The position key is Lap * 1000 + Node, e.g. lap 3 at node 250 gives 3250; Abstand
            ' matches rows on this key.
            TrackList(1, TrackCounter) = Info(c).Lap * 1000 + Info(c).Node
            TrackList(2, TrackCounter) = Racetime

            TrackCounter += 1

            ' Errors here, such as DriverList not yet being sized, are swallowed so the tracking
            ' and gap code below still runs.
            Try
                For i = 0 To UBound(DriverList, 2)
                    If DriverList(0, i) = Info(c).UniqueId Then
                        strPos = Info(c).Position.ToString
                        ' Position 0 is stored as "99", and single digits get a leading zero (7
                        ' becomes "07"), so these strings compare in the same order as the
                        ' numbers.
                        If strPos = 0 Then strPos = 99
                        If strPos.Length = 1 Then
                            strPos = "0" & strPos
                        End If
                        DriverList(3, i) = strPos
                        DriverList(4, i) = CStr(Info(c).Lap)
                        DriverList(7, i) = Info(c).x
                        DriverList(8, i) = Info(c).Y
                        Exit For
                    End If
                Next i
            Catch

            End Try
            ' Neighbours are found relative to AktPosition as it stands when this car is examined;
            ' with AktPosition 5 the car in 4th becomes IDVor and the car in 6th becomes IDHinter.
            If Info(c).Position = AktPosition - 1 Then
                IDVor = Info(c).UniqueId
                AktLap = Info(c).Lap
            End If
            If Info(c).Position = AktPosition + 1 Then
                IDHinter = Info(c).UniqueId
                BehindDriverName = DriverName(IDHinter)
                ' The gap behind is the time since the own car passed the point the following car
                ' is at now; e.g. own car logged at key 3250 at Racetime 61000 and Racetime now
                ' 62500 gives 1500, formatted as "0:01.50".
                BehindGap = Time(Abstand(AktPlayerID, CInt(Info(c).Lap * 1000 + Info(c).Node), CInt(Racetime)))
            End If

            If Info(c).UniqueId = AktPlayerID Then
                AktDriverNode = Info(c).Node
                ' The factor 3.6 is the metres-per-second to km/h conversion.
                AktDriverSpeed = CInt(Info(c).Speed * 3.6)
                AktPosition = Info(c).Position
                ActDriverX = Info(c).X
                ActDriverY = Info(c).Y
                FrontDriverName = DriverName(IDVor)
                ' The gap ahead is the time since the car in front passed the point where the own
                ' car is now.
                FrontGap = Time(Abstand(IDVor, CInt(Info(c).Lap * 1000 + Info(c).Node), CInt(Racetime)))

            End If
        Next c
    End Sub
    Public Sub aNPL(ByVal Bytes As Byte())
        Dim intByteSize As Integer = Marshal.SizeOf(sNPL)
        Dim hBuffer As IntPtr = Marshal.AllocHGlobal(intByteSize)
        Marshal.Copy(Bytes, 0, hBuffer, intByteSize)
        sNPL = DirectCast(Marshal.PtrToStructure(hBuffer, sNPL.GetType), PacketReceive.IS_NPL)
        Marshal.FreeHGlobal(hBuffer)
        Try
            ' FahrerZähler is the next row to fill; it wraps to 0 at FahrerAnzahl, and the Try
            ' swallows an index error if the arrays are smaller than expected.
            DriverList(0, FahrerZähler) = sNPL.PLID
            DriverList(1, FahrerZähler) = Clean(sNPL.PName)
            PitLaneTime(0, FahrerZähler) = sNPL.PLID
            FahrerZähler += 1
            If FahrerZähler = FahrerAnzahl Then FahrerZähler = 0
        Catch

        End Try

    End Sub
    ''' <summary>
    ''' Takes no packet data and only calls FahrerAbfragen again.
    ''' </summary>
    Public Sub aPLL()
        Call FahrerAbfragen()
    End Sub
    Public Sub aCRS(ByVal Bytes As Byte())
        Dim intByteSize As Integer = Marshal.SizeOf(sCRS)
        Dim hBuffer As IntPtr = Marshal.AllocHGlobal(intByteSize)
        Marshal.Copy(Bytes, 0, hBuffer, intByteSize)
        sCRS = DirectCast(Marshal.PtrToStructure(hBuffer, sCRS.GetType), PacketReceive.IS_CRS)
        Marshal.FreeHGlobal(hBuffer)
        Dim i As Integer
        For i = 0 To FahrerAnzahl - 1
            If DriverList(0, i) = sCRS.PLID Then
                DriverList(6, i) = "Car Reset !!"
                Exit For
            End If
        Next i
    End Sub
    Public Sub aFIN(ByVal Bytes As Byte())
        Dim intByteSize As Integer = Marshal.SizeOf(sFIN)
        Dim hBuffer As IntPtr = Marshal.AllocHGlobal(intByteSize)
        Marshal.Copy(Bytes, 0, hBuffer, intByteSize)
        sFIN = DirectCast(Marshal.PtrToStructure(hBuffer, sFIN.GetType), PacketReceive.IS_FIN)
        Marshal.FreeHGlobal(hBuffer)
        Call FahrerAbfragen()
    End Sub
    Public Sub aPIT(ByVal Bytes As Byte())
        Dim intByteSize As Integer = Marshal.SizeOf(sPIT)
        Dim hBuffer As IntPtr = Marshal.AllocHGlobal(intByteSize)
        Marshal.Copy(Bytes, 0, hBuffer, intByteSize)
        sPIT = DirectCast(Marshal.PtrToStructure(hBuffer, sPIT.GetType), PacketReceive.IS_PIT)
        Marshal.FreeHGlobal(hBuffer)
        Dim i As Integer
        For i = 0 To FahrerAnzahl - 1
            If DriverList(0, i) = sPIT.PLID Then
                ' Flags is appended as its plain number.
                DriverList(6, i) = "Driver Pits - " & sPIT.Flags
                Exit For
            End If
        Next i
    End Sub
    Public Sub aPSF(ByVal Bytes As Byte())
        Dim intByteSize As Integer = Marshal.SizeOf(sPSF)
        Dim hBuffer As IntPtr = Marshal.AllocHGlobal(intByteSize)
        Marshal.Copy(Bytes, 0, hBuffer, intByteSize)
        sPSF = DirectCast(Marshal.PtrToStructure(hBuffer, sPSF.GetType), PacketReceive.IS_PSF)
        Marshal.FreeHGlobal(hBuffer)
        Dim i As Integer
        For i = 0 To FahrerAnzahl - 1
            If DriverList(0, i) = sPSF.PLID Then
                DriverList(6, i) = "Pitstop finished in " & Time(sPSF.STime)
                Exit For
            End If
        Next i
    End Sub
    Public Sub aPLA(ByVal Bytes As Byte())
        Dim intByteSize As Integer = Marshal.SizeOf(sPLA)
        Dim hBuffer As IntPtr = Marshal.AllocHGlobal(intByteSize)
        Marshal.Copy(Bytes, 0, hBuffer, intByteSize)

        sPLA = DirectCast(Marshal.PtrToStructure(hBuffer, sPLA.GetType), PacketReceive.IS_PLA)
        Marshal.FreeHGlobal(hBuffer)
        Dim i As Integer
        For i = 0 To FahrerAnzahl - 1
            If DriverList(0, i) = sPLA.PLID Then
                ' PitLaneTime is indexed by the same row as DriverList, which relies on aNPL
                ' filling both at the same index; other Fact values leave the status unchanged.
                Select Case sPLA.Fact
                    Case 0
                        ' Elapsed pit lane time is now minus the stored entry time, e.g. entry at
                        ' 120000 and exit at 150500 gives "0:30.50".
                        DriverList(6, i) = "Driver left Pitlane after " & Time(Racetime - PitLaneTime(1, i))
                    Case 1
                        DriverList(6, i) = "Driver enter Pitlane"
                        PitLaneTime(1, i) = Racetime
                End Select

                Exit For
            End If
        Next i
    End Sub
    Public Sub aISM(ByVal Bytes As Byte())
        Dim intByteSize As Integer = Marshal.SizeOf(sISM)
        Dim hBuffer As IntPtr = Marshal.AllocHGlobal(intByteSize)
        Marshal.Copy(Bytes, 0, hBuffer, intByteSize)
        sISM = DirectCast(Marshal.PtrToStructure(hBuffer, sISM.GetType), PacketReceive.IS_ISM)
        Marshal.FreeHGlobal(hBuffer)
        SendMSG("Du bist auf " & sISM.HName)
        ' Best split and lap records are reset here as well as in aRST.
        BestSplit1 = 100000000
        BestSplit2 = 100000000
        BestSplit3 = 100000000
        BestLap = 100000000
    End Sub
    Public Sub aOG(ByVal Bytes As Byte())
        Dim intByteSize As Integer = Marshal.SizeOf(og)
        Dim hBuffer As IntPtr = Marshal.AllocHGlobal(intByteSize)
        Marshal.Copy(Bytes, 0, hBuffer, intByteSize)
        og = DirectCast(Marshal.PtrToStructure(hBuffer, og.GetType), PacketReceive.OutGaugePack)
        Marshal.FreeHGlobal(hBuffer)
        AktDriverCar = og.Car
        AktDriverSpeed = CInt(og.Speed * 3.6)
        ' The "###000" format pads to at least three digits, e.g. 45.7 becomes "046".
        Speed = Format(og.Speed * 3.6, "###000")
        RPM = CInt(Format(og.RPM, "###0000"))
        ' Fuel is multiplied by 100 and shown with two decimals and a percent sign.
        fuel = Format(og.Fuel * 100, "##0.00") & " %"
        ' Gear 0 is reverse, 1 is neutral and 2 to 9 map to gears 1 to 8; any other value leaves
        ' Gear unchanged.
        Select Case og.Gear
            Case 0
                Gear = "R"
            Case 1
                Gear = "N"
            Case 2 To 9
                Gear = og.Gear - 1
        End Select
        DM1 = og.Display1
        DM2 = og.Display2
        ' Racetime is read by aMCI, aPLA and Abstand, so their timings only advance when this
        ' handler runs.
        Racetime = og.Time
    End Sub
    ''' <summary>
    ''' Only strings of length 1 are padded; empty or longer strings are returned unchanged.
    ''' </summary>
    Public Function AddZeroes(ByVal strAdd As String) As String
        If Len(strAdd) = 1 Then
            Return "0" & strAdd
        Else
            Return strAdd
        End If
    End Function
    ''' <summary>
    ''' Wert is in thousandths of a second; e.g. 83456 gives 83 seconds, 1 minute, 23 remaining
    ''' seconds and (83456 - 83000) \ 10 = 45 hundredths, so "1:23.45". Str adds a leading space for
    ''' positive numbers, hence each Trim.
    ''' </summary>
    Public Function Time(ByVal Wert As Object) As String
        Dim Sekunden, Minuten, RestSekunden, Hundertstel As String
        Dim strZeit As String = ""
        Sekunden = Wert \ 1000
        Minuten = Trim(Str(Sekunden \ 60))
        RestSekunden = AddZeroes(Trim(Str(Sekunden - 60 * (Sekunden \ 60))))
        Hundertstel = AddZeroes(Trim(Str((Wert - Sekunden * 1000) \ 10)))
        strZeit = Minuten & ":" & RestSekunden & "." & Hundertstel
        Return strZeit
    End Function
    ''' <summary>
    ''' Returns the time elapsed since the car IDFront was logged at the given position key,
    ''' measured against the current Racetime; "0" if no matching entry is found.
    ''' </summary>
    Public Function Abstand(ByVal IDFront As Integer, ByVal Node As String, ByVal RTime As Integer) As String
        Dim strAbstand As String = 0
        Dim Differenz As Double
        Dim i As Integer
        For i = 0 To UBound(TrackList, 2) - 1
            If TrackList(1, i) = Node Then
                If TrackList(0, i) = IDFront Then
                    Differenz = Racetime - TrackList(2, i)
                    strAbstand = Differenz
                    Exit For
                End If
            End If
        Next i
        Return strAbstand
    End Function
    ''' <summary>
    ''' Returns an empty string when no row matches the ID or when DriverList is not yet sized.
    ''' </summary>
    Public Function DriverName(ByVal id As Object) As String
        Dim strName As String = ""
        Try
            Dim i As Integer
            For i = 0 To UBound(DriverList, 2)
                If DriverList(0, i) = id Then
                    strName = DriverList(1, i)
                    Exit For
                End If
            Next i
        Catch

        End Try
        Return strName
    End Function
End Module
