''' <summary>
''' Places on-screen buttons at fixed positions and sizes, then asks send to create or delete them.
''' OutGauge, Driver, LapSplit and Gap each handle one group of BType values. Each sub first picks a
''' position and size for the given button, then creates or deletes it. The BType value itself is
''' the button id passed to both send.createButton and send.deleteButton, so the value that created
''' a button is what later removes it.
''' </summary>
Module Buttons
    ''' <summary>
    ''' Any Action value other than these two makes each sub skip both branches, so nothing is sent.
    ''' </summary>
    Public Enum Action
        create
        delete
    End Enum


    ''' <summary>
    ''' Each value is sent as the button id, so values must stay distinct. Changing a value changes
    ''' which button a later delete removes. In the timing blocks the ones digit marks the role: 0
    ''' current, 1 fastest, 2 difference, 3 front, 4 behind.
    ''' </summary>
    Public Enum BType
        Lap = 0
        Position = 1
        Speed = 2
        Gear = 3
        Fuel = 5
        schalten = 6
        RPM_Progress = 7

        TimeLap = 10
        TimeLapFastest = 11
        TimeLapFastestDiff = 12
        TimeLapFront = 13
        TimeLapBehind = 14

        TimeSplit1 = 20
        TimeSplit1Fastest = 21
        TimeSplit1FastestDiff = 22
        TimeSplit1Front = 23
        TimeSplit1Behind = 24

        TimeSplit2 = 30
        TimeSplit2Fastest = 31
        TimeSplit2FastestDiff = 32
        TimeSplit2Front = 33
        TimeSplit2Behind = 34

        TimeSplit3 = 40
        TimeSplit3Fastest = 41
        TimeSplit3FastestDiff = 42
        TimeSplit3Front = 43
        TimeSplit3Behind = 44

        DriverFront = 51
        DriverMe = 52
        DriverBehind = 53

        GapFrontText = 60
        GapFront = 61
        GapBehindText = 62
        GapBehind = 63

    End Enum

    ''' <summary>
    ''' Stacks the gauge buttons in a column at posX 0, starting at posY 120 and moving down. Gear
    ''' starts at 7 with width 5, so its right edge lands at 12, the same as the 12-wide buttons
    ''' beside it.
    ''' </summary>
    Public Sub OutGauge(ByVal Action As Action, ByVal ButtonType As BType, Optional ByVal Value As String = "")
        Dim posX = 0
        Dim posY = 0
        Dim width = 0
        Dim height = 0

        ' A BType not listed here leaves posX, posY, width and height at 0, and create still sends
        ' it with those zeros.
        Select Case ButtonType
            Case BType.Lap
                posX = 0
                posY = 120
                width = 12
                height = 7

            Case BType.Position
                posX = 0
                posY = 127
                width = 12
                height = 7

            Case BType.Speed
                posX = 0
                posY = 135
                width = 12
                height = 7

            Case BType.Gear
                posX = 7
                posY = 142
                width = 5
                height = 7

            Case BType.Fuel
                posX = 0
                posY = 160
                width = 12
                height = 7

            ' schalten sits apart from the column, at 100,100 in a 10 by 10 box.
            Case BType.schalten
                posX = 100
                posY = 100
                width = 10
                height = 10
        End Select

        ' On delete the computed geometry is ignored; only the id reaches send.deleteButton.
        Select Case Action
            Case Action.create
                send.createButton(Value, posX, posY, width, height, ButtonType, 0)

            Case Action.delete
                send.deleteButton(ButtonType)
        End Select
    End Sub
    ''' <summary>
    ''' Stacks three 20 by 10 boxes at posX 80, each 10 below the last (90, 100, 110), so DriverMe
    ''' sits between the front and behind drivers.
    ''' </summary>
    Public Sub Driver(ByVal Action As Action, ByVal ButtonType As BType, Optional ByVal Value As String = "")
        Dim posX = 0
        Dim posY = 0
        Dim width = 0
        Dim height = 0

        Select Case ButtonType
            Case BType.DriverFront
                posX = 80
                posY = 90
                width = 20
                height = 10

            Case BType.DriverMe
                posX = 80
                posY = 100
                width = 20
                height = 10

            Case BType.DriverBehind
                posX = 80
                posY = 110
                width = 20
                height = 10
        End Select

        Select Case Action
            Case Action.create
                send.createButton(Value, posX, posY, width, height, ButtonType, 0)

            Case Action.delete
                send.deleteButton(ButtonType)
        End Select
    End Sub
    ''' <summary>
    ''' Lays out a grid of 15 by 5 boxes. Columns at posX 0, 17 and 34 leave a gap of 2 between
    ''' boxes. For the lap and for each split, Front sits 5 above the main row and Behind 5 below
    ''' it, both in column 0.
    ''' </summary>
    Public Sub LapSplit(ByVal Action As Action, ByVal ButtonType As BType, Optional ByVal Value As String = "")
        Dim posX = 0
        Dim posY = 0
        Dim width = 0
        Dim height = 0

        Select Case ButtonType
            ' The lap row is at 100, with Front at 95 and Behind at 105.
            Case BType.TimeLap
                posX = 0
                posY = 100
                width = 15
                height = 5
            Case BType.TimeLapFastest
                posX = 17
                posY = 100
                width = 15
                height = 5
            Case BType.TimeLapFastestDiff
                posX = 34
                posY = 100
                width = 15
                height = 5
            Case BType.TimeLapFront
                posX = 0
                posY = 95
                width = 15
                height = 5
            Case BType.TimeLapBehind
                posX = 0
                posY = 105
                width = 15
                height = 5

            ' Split rows are 20 apart at 25, 45 and 65. For example, TimeSplit2 is at 45,
            ' TimeSplit2Front at 40 and TimeSplit2Behind at 50.
            Case BType.TimeSplit1
                posX = 0
                posY = 25
                width = 15
                height = 5
            Case BType.TimeSplit1Fastest
                posX = 17
                posY = 25
                width = 15
                height = 5
            Case BType.TimeSplit1FastestDiff
                posX = 34
                posY = 25
                width = 15
                height = 5
            Case BType.TimeSplit1Front
                posX = 0
                posY = 20
                width = 15
                height = 5
            Case BType.TimeSplit1Behind
                posX = 0
                posY = 30
                width = 15
                height = 5


            Case BType.TimeSplit2
                posX = 0
                posY = 45
                width = 15
                height = 5
            Case BType.TimeSplit2Fastest
                posX = 17
                posY = 45
                width = 15
                height = 5
            Case BType.TimeSplit2FastestDiff
                posX = 34
                posY = 45
                width = 15
                height = 5
            Case BType.TimeSplit2Front
                posX = 0
                posY = 40
                width = 15
                height = 5
            Case BType.TimeSplit2Behind
                posX = 0
                posY = 50
                width = 15
                height = 5

            Case BType.TimeSplit3
                posX = 0
                posY = 65
                width = 15
                height = 5
            Case BType.TimeSplit3Fastest
                posX = 17
                posY = 65
                width = 15
                height = 5
            Case BType.TimeSplit3FastestDiff
                posX = 34
                posY = 65
                width = 15
                height = 5
            Case BType.TimeSplit3Front
                posX = 0
                posY = 60
                width = 15
                height = 5
            Case BType.TimeSplit3Behind
                posX = 0
                posY = 70
                width = 15
                height = 5
        End Select

        Select Case Action
            Case Action.create
                send.createButton(Value, posX, posY, width, height, ButtonType, 0)

            Case Action.delete
                send.deleteButton(ButtonType)
        End Select
    End Sub
    ''' <summary>
    ''' Pairs a 30-wide label at posX 160 with its 10-wide value directly to the right at 190 (160 +
    ''' 30). The front pair is at posY 20 and the behind pair at 25.
    ''' </summary>
    Public Sub Gap(ByVal Action As Action, ByVal ButtonType As BType, Optional ByVal Value As String = "")
        Dim posX = 0
        Dim posY = 0
        Dim width = 0
        Dim height = 0

        Select Case ButtonType
            Case BType.GapFrontText
                posX = 160
                posY = 20
                width = 30
                height = 5
            Case BType.GapFront
                posX = 190
                posY = 20
                width = 10
                height = 5
            Case BType.GapBehindText
                posX = 160
                posY = 25
                width = 30
                height = 5
            Case BType.GapBehind
                posX = 190
                posY = 25
                width = 10
                height = 5
        End Select

        Select Case Action
            Case Action.create
                ' Unlike the other three subs, this one passes 99 instead of 0 as the last
                ' createButton argument.
                send.createButton(Value, posX, posY, width, height, ButtonType, 99)

            Case Action.delete
                send.deleteButton(ButtonType)
        End Select
    End Sub

End Module
