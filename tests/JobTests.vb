<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The jobs, run as the program joins them: BuildForms, the Sub that Sub Main calls, then events
''' raised on the objects it built.
''' </summary>
Public Class JobTests
    ''' <summary>
    ''' xUnit makes a new instance for every test, so each test starts from freshly built and
    ''' re-registered objects. Show is needed because PerformClick does nothing on a control that
    ''' cannot be selected, as on a hidden form.
    ''' </summary>
    Public Sub New()
        BuildForms()
        Окно10Окно10.Show()
    End Sub

    ''' <summary>
    ''' A name without a dot gets the "Окно1." prefix, and a name with one is used whole. For
    ''' example, "Панель 1" becomes "Окно1.Панель 1", while "_Полезные объекты._Показать сообщение"
    ''' is kept as is.
    ''' </summary>
    Private Shared Function P(ByVal name As String) As Props
        Return RunProj.GetObjFromUniqName(If(name.Contains("."), name, "Окно1." & name)).Props
    End Function

    ''' <summary>Raises a protected On... method, as WinForms does for a click, a key or a tick.</summary>
    Private Shared Sub Raise(ByVal target As Object, ByVal method As String, ByVal e As EventArgs, Optional ByVal times As Integer = 1)
        ' With times at zero or below, nothing is raised.
        For i = 1 To times
            ' NonPublic plus Instance finds the protected On... methods inherited from the
            ' WinForms base classes. An exception from a handler surfaces wrapped in a
            ' TargetInvocationException.
            target.GetType().GetMethod(method, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(target, {e})
        Next
    End Sub

    ''' <summary>
    ''' OnTick is called directly, so handlers run whether or not the timer is enabled and without
    ''' waiting for its interval. This is why tests check Enabled separately.
    ''' </summary>
    Private Shared Sub Tick(ByVal timer As runTm, Optional ByVal times As Integer = 1)
        Raise(timer, "OnTick", EventArgs.Empty, times)
    End Sub

    <Fact>
    Public Sub StartBuildsAndRegistersEveryObject()
        Assert.False(RunProj.isINITIALIZATED)
        For Each name In {"Окно1.Окно1", "Панель 1", "Надпись1", "Надпись2", "Рисунок1", "Рисунок3", "Рисунок6", "Кнопка1",
                          "Кнопка2", "Кнопка3", "Галочка1", "Аудио1", "Аудио2", "Анимация движения", "Анимация следов",
                          "смена карты и вормхол", "смена тачки", "задний ход", "Секундомер1", "Время Текущее",
                          "_Полезные объекты._Полезные объекты", "_Полезные объекты._Показать сообщение"}
            ' A missing name throws from the registry lookup before this assertion runs.
            Assert.NotNull(P(name))
        Next
        For i = 1 To 15
            Assert.Equal("", P("Текст" & i).Text)
        Next
        ' Текст10 is kept in the field Окно10Текст100, and both it and the registry hold the same
        ' RunObj.
        Assert.Same(Окно10Текст100.MyObj, RunProj.GetObjFromUniqName("Окно1.Текст10"))
        Assert.Same(Окно10смена_тачки0.Props, P("смена тачки"))
        Assert.Equal("Нет", P("Кнопка2").Enabled)
        Assert.True(Окно10Время_Текущее0.Enabled)
        ' Only Время Текущее was started while building.
        Assert.False(Окно10Секундомер10.Enabled)
    End Sub

    <Fact>
    Public Sub DriveCountsUpToEightyEightThenLeavesTracks()
        ' 81 ticks move the car 486 left, so 6 per tick, and the speed label shows the tick count.
        ' The 88th tick switches the car to tracks, stops this timer and starts Анимация следов.
        Dim x0 = P("Рисунок1").X
        Окно10Кнопка10.PerformClick()
        Assert.True(Окно10Анимация_движения0.Enabled)
        Tick(Окно10Анимация_движения0, 81)
        Assert.Equal(x0 - 486, P("Рисунок1").X)
        Assert.Equal("81", P("Надпись1").Text)
        Assert.Equal("System\41.png", P("Рисунок1").Image)
        Assert.Equal("System\sparks.mp3", P("Аудио1").Filenameplayed)
        Tick(Окно10Анимация_движения0, 7)
        Assert.Equal("System\Следы.png", P("Рисунок1").Image)
        Assert.False(Окно10Анимация_движения0.Enabled)
        Assert.True(Окно10Анимация_следов0.Enabled)
        Assert.Equal("System\Time Travel.mp3", P("Аудио1").Filenameplayed)
        Assert.Equal("Да", P("Аудио1").Played)
    End Sub

    <Fact>
    Public Sub WithoutFuelTheCarGoesOnPastEightyEight()
        ' This is the colour the Секундомер1 tick sets in the reentry test. With it, the 88th tick
        ' changes nothing and the car keeps going.
        P("Надпись2").Backcolor = "255; 128; 0;"
        Окно10Кнопка10.PerformClick()
        Tick(Окно10Анимация_движения0, 89)
        Assert.Equal("89", P("Надпись1").Text)
        Assert.True(Окно10Анимация_движения0.Enabled)
        Assert.False(Окно10Анимация_следов0.Enabled)
    End Sub

    <Fact>
    Public Sub TracksStartTheJumpAtTheTenthTick()
        ' Nine ticks leave the jump unstarted. The tenth moves the car 50 left, starts смена карты
        ' и вормхол, stops this timer and resets its IntervalCount to 0.
        Dim x0 = P("Рисунок1").X
        P("Анимация следов").Start()
        Tick(Окно10Анимация_следов0, 9)
        Assert.False(Окно10смена_карты_и_вормхол0.Enabled)
        Tick(Окно10Анимация_следов0)
        Assert.Equal(x0 - 50, P("Рисунок1").X)
        Assert.True(Окно10смена_карты_и_вормхол0.Enabled)
        Assert.False(Окно10Анимация_следов0.Enabled)
        Assert.Equal(0, P("Анимация следов").IntervalCount)
    End Sub

    <Fact>
    Public Sub JumpShowsTheYearAndShiftsTheReadouts()
        ' The rows are destination (Текст1–5), present (Текст7, 10, 6, 8, 9) and last departed
        ' (Текст13, 11, 12, 14, 15).
        Dim values = {"1885", "9", "2", "8", "15"}
        For i = 1 To 5
            P("Текст" & i).Text = values(i - 1)
        Next
        P("Текст7").Text = "1985"
        P("Текст8").Text = "1"
        ' After four ticks the car is still visible. The fifth hides it and shows the destination
        ' year's picture. Ticks six to eight show the wormhole and copy present into last departed
        ' and destination into present, then hand over to смена тачки.
        Tick(Окно10смена_карты_и_вормхол0, 4)
        Assert.Equal("Да", P("Рисунок1").Visible)
        Tick(Окно10смена_карты_и_вормхол0)
        Assert.Equal("Нет", P("Рисунок1").Visible)
        Assert.Equal("System\1885.png", P("Панель 1").Backgroundimage)
        Tick(Окно10смена_карты_и_вормхол0, 3)
        Assert.Equal("System\Wormhole.png", P("Рисунок1").Image)
        Assert.Equal("1985", P("Текст13").Text)
        Assert.Equal("1", P("Текст14").Text)
        Assert.Equal({"1885", "9", "2", "8", "15"}, {P("Текст7").Text, P("Текст10").Text, P("Текст6").Text, P("Текст8").Text, P("Текст9").Text})
        Assert.False(Окно10смена_карты_и_вормхол0.Enabled)
        Assert.True(Окно10смена_тачки0.Enabled)
    End Sub

    <Fact>
    Public Sub EachYearTakesItsPicture()
        ' Each entry is a year and the expected background, split at the space. 1955, 2015 and
        ' 1985 get their own picture, 2012 gets the 2015 one, and 48 and 1999 get vpeny.gov.
        For Each yearPicture In {"1955 System\1955.png", "2015 System\2015.png", "1985 System\1985.png", "2012 System\2015.png", "48 System\vpeny.gov", "1999 System\vpeny.gov"}
            Dim parts = yearPicture.Split(" "c)
            P("Текст1").Text = parts(0)
            ' Setting the counter to 4 makes this single tick the fifth, the one that sets the
            ' background.
            P("смена карты и вормхол").IntervalCount = 4
            Tick(Окно10смена_карты_и_вормхол0)
            Assert.Equal(parts(1), P("Панель 1").Backgroundimage)
        Next
    End Sub

    <Fact>
    Public Sub CheckedJumpStaysAndEndsOnlyWhenHourAndMinuteMatch()
        ' With the box checked and the present minute empty, the hour matches but the minute does
        ' not. Eight ticks then keep the 1985 picture and shift nothing.
        P("Галочка1").Checked = "Да"
        P("Текст1").Text = "1885"
        P("Текст7").Text = "1985"
        P("Текст4").Text = "8"
        P("Текст5").Text = "15"
        P("Текст8").Text = "8"
        Tick(Окно10смена_карты_и_вормхол0, 8)
        Assert.Equal("System\1985.png", P("Панель 1").Backgroundimage)
        Assert.Equal("1985", P("Текст7").Text)
        Assert.Equal("", P("Текст13").Text)
        Assert.False(Окно10смена_тачки0.Enabled)
        P("Текст9").Text = "15"
        ' Once the minute matches, a count of 7 makes the next tick the eighth, which completes
        ' the jump.
        P("смена карты и вормхол").IntervalCount = 7
        P("смена карты и вормхол").Start()
        Tick(Окно10смена_карты_и_вормхол0)
        Assert.Equal(0, P("смена карты и вормхол").IntervalCount)
        Assert.Equal("System\Wormhole.png", P("Рисунок1").Image)
        Assert.Equal("0", P("Надпись1").Text)
        Assert.False(Окно10смена_карты_и_вормхол0.Enabled)
        Assert.True(Окно10смена_тачки0.Enabled)
    End Sub

    <Fact>
    Public Sub ArrivalStopsAtTheEighthTickAndEnablesReverse()
        ' Seven ticks restore the car and speed and disable Вперёд while the timer keeps running.
        ' The eighth moves the car 32 left, stops the timer and enables Назад.
        Dim x0 = P("Рисунок1").X
        P("Надпись1").Text = "88"
        P("смена тачки").Start()
        Tick(Окно10смена_тачки0, 7)
        Assert.Equal("System\4.png", P("Рисунок1").Image)
        Assert.Equal("0", P("Надпись1").Text)
        Assert.Equal("Нет", P("Кнопка1").Enabled)
        Assert.True(Окно10смена_тачки0.Enabled)
        Tick(Окно10смена_тачки0)
        Assert.Equal(x0 - 32, P("Рисунок1").X)
        Assert.False(Окно10смена_тачки0.Enabled)
        Assert.Equal("Да", P("Кнопка2").Enabled)
        Assert.Equal(0, P("смена тачки").IntervalCount)
    End Sub

    <Fact>
    Public Sub ReentryWhileTheWormholeShowsThenOutOfFuelThenRefuel()
        ' The Время Текущее tick starts Секундомер1 only while the car shows the wormhole picture.
        Tick(Окно10Время_Текущее0)
        Assert.False(Окно10Секундомер10.Enabled)
        P("Рисунок1").Image = "System\Wormhole.png"
        Tick(Окно10Время_Текущее0)
        Assert.Equal("System\reentry.mp3", P("Аудио1").Filenameplayed)
        Assert.True(Окно10Секундомер10.Enabled)
        Assert.Equal({"Да", "Да"}, {P("Рисунок6").Visible, P("Рисунок6").Enabled})

        ' One tick sets the orange colour, stops the timer and plays empty.mp3 on Аудио2.
        Tick(Окно10Секундомер10)
        Assert.Equal("255; 128; 0;", P("Надпись2").Backcolor)
        Assert.False(Окно10Секундомер10.Enabled)
        Assert.Equal("System\empty.mp3", P("Аудио2").Filenameplayed)

        ' Clicking Рисунок6 restores the colour Надпись2 was built with and hides the picture.
        Raise(Окно10Рисунок60, "OnClick", EventArgs.Empty)
        Assert.Equal("21; 21; 21;", P("Надпись2").Backcolor)
        Assert.Equal("Нет", P("Рисунок6").Visible)
        Assert.Equal("System\Refuel_bttf1.mp3", P("Аудио2").Filenameplayed)
        Assert.Equal("Да", P("Аудио2").Played)
    End Sub

    <Fact>
    Public Sub ReverseMovesRightAndNeverShowsMoreThanThirtyOne()
        Dim x0 = P("Рисунок1").X
        ' Назад is built disabled, and PerformClick ignores a disabled button.
        P("Кнопка2").Enabled = "Да"
        Окно10Кнопка20.PerformClick()
        Assert.True(Окно10задний_ход0.Enabled)
        For i = 1 To 33
            Tick(Окно10задний_ход0)
            Assert.Equal(CStr(Math.Min(i, 31)), P("Надпись1").Text)
        Next
        ' The car moves 6 on all 33 ticks, 33 × 6 = 198, though the label stops at 31.
        Assert.Equal(x0 + 198, P("Рисунок1").X)
    End Sub

    <Fact>
    Public Sub ResetStopsTheDrive()
        Окно10Кнопка10.PerformClick()
        Tick(Окно10Анимация_движения0, 81)
        P("Анимация следов").Start()
        P("задний ход").Start()
        P("Кнопка1").Enabled = "Нет"
        P("смена карты и вормхол").IntervalCount = 5
        Окно10Кнопка30.PerformClick()
        Assert.False(Окно10Анимация_движения0.Enabled Or Окно10Анимация_следов0.Enabled Or Окно10задний_ход0.Enabled)
        Assert.Equal("System\4.png", P("Рисунок1").Image)
        Assert.Equal("0", P("Надпись1").Text)
        Assert.Equal("Да", P("Кнопка1").Enabled)
        Assert.Equal("Нет", P("Аудио1").Played)
        Assert.Equal(0, P("смена карты и вормхол").IntervalCount)
    End Sub

    <Fact>
    Public Sub AboutShowsTheMessage()
        Dim title As String = Nothing
        ' The click opens a modal form that blocks Raise. A WinForms timer still ticks in its
        ' message loop, so this handler records the form's title and closes it, letting Raise
        ' return.
        Dim closer As New Timer With {.Interval = 300}
        AddHandler closer.Tick, Sub()
                                    ' Stopped first so the handler runs only once.
                                    closer.Stop()
                                    For Each f As Form In Application.OpenForms
                                        If f.Modal Then title = f.Text : f.Close() : Exit For
                                    Next
                                End Sub
        closer.Start()
        Raise(Окно10Рисунок30, "OnClick", EventArgs.Empty)
        ' If no modal form was found, title stays Nothing and the assertion fails.
        Assert.Equal("DeLorean Time Machine", title)
    End Sub

    <Fact>
    Public Sub CheckBoxPlaysAndColoursTheSpeed()
        ' CheckBox.OnClick toggles Checked, so a second click unchecks the box and restores the
        ' built colour.
        Raise(Окно10Галочка10, "OnClick", EventArgs.Empty)
        Assert.Equal("Да", P("Галочка1").Checked)
        Assert.Equal("System\gas-brake.mp3", P("Аудио2").Filenameplayed)
        Assert.Equal("255; 255; 0;", P("Надпись1").Forecolor)
        Raise(Окно10Галочка10, "OnClick", EventArgs.Empty)
        Assert.Equal("174; 0; 0;", P("Надпись1").Forecolor)
    End Sub

    <Fact>
    Public Sub TimeCircuitsTakeDigitsAndClampTheYear()
        ' The handler sets Handled for a non-digit key, which keeps the character out of the box.
        Dim digit As New KeyPressEventArgs("5"c), letter As New KeyPressEventArgs("a"c)
        Raise(Окно10Текст40, "OnKeyPress", digit)
        Raise(Окно10Текст40, "OnKeyPress", letter)
        Assert.False(digit.Handled)
        Assert.True(letter.Handled)
        ' A year over four digits becomes 9999. A three-digit month is cut to two, while a
        ' three-digit year stays.
        P("Текст1").Text = "12345"
        Assert.Equal("9999", P("Текст1").Text)
        P("Текст1").Text = "123"
        P("Текст2").Text = "123"
        P("Текст7").Text = "12345"
        Assert.Equal({"123", "12", "9999"}, {P("Текст1").Text, P("Текст2").Text, P("Текст7").Text})
    End Sub

    <Fact>
    Public Sub CloseHidesOrKeepsOrEndsTheProgram()
        ' Closing the helper form leaves it hidden but not disposed.
        _Полезные_объекты0_Полезные_объекты0.Show()
        _Полезные_объекты0_Полезные_объекты0.Close()
        Assert.False(_Полезные_объекты0_Полезные_объекты0.Visible Or _Полезные_объекты0_Полезные_объекты0.IsDisposed)
        P("Окно1.Окно1").ForbidClose = "Да"
        Окно10Окно10.Close()
        Assert.True(Окно10Окно10.Visible)
        P("Окно1.Окно1").ForbidClose = "Нет"
        ' Application.Run blocks, so the close is scheduled from a timer inside its loop. With
        ' ForbidClose "Нет", the main form closes, Run returns and the form is disposed.
        Dim closer As New Timer With {.Interval = 100}
        AddHandler closer.Tick, Sub()
                                    closer.Stop()
                                    Окно10Окно10.Close()
                                End Sub
        closer.Start()
        Application.Run(Окно10Окно10)
        Assert.True(Окно10Окно10.IsDisposed)
    End Sub
End Class
