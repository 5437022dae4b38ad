' Runs the scripted scene on the first window. The two buttons start the timers named
' "Окно1.Анимация движения" and "Окно1.задний ход". The movement timer moves Рисунок1 left and
' keeps a tick count in Надпись1, switching images, sounds and timers at set counts. The trail
' timer then hands over to the timer named "Окно1.смена карты и вормхол" once its counter reaches
' 10. Each handler is skipped while RunProj.isINITIALIZATED is true, and it wraps its work between
' a new PropertysSobyt and that object's Zavershit call.
Partial Module CodeAlg
    '--------------------------------------------------------------------
    Sub Окно10Кнопка10_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Окно10Кнопка10.Click
        ' A click that arrives while RunProj.isINITIALIZATED is true does nothing at all, and no
        ' PropertysSobyt is created for it.
        If RunProj.isINITIALIZATED Then Exit Sub
        ' The PropertysSobyt made here is closed by Zavershit as the last step, so any new action
        ' belongs between the two.
        Dim Окно10Кнопка10Click As New PropertysSobyt(Окно10Кнопка10.MyObj, e, Nothing, "Клик")
        ' Each object is looked up by its unique name on every call, so this string must match
        ' that name exactly.
        RunProj.GetObjFromUniqName("Окно1.Анимация движения").Props.Start()
        Окно10Кнопка10Click.Zavershit()
    End Sub
    '--------------------------------------------------------------------
    Sub Окно10Кнопка20_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Окно10Кнопка20.Click
        If RunProj.isINITIALIZATED Then Exit Sub
        Dim Окно10Кнопка20Click As New PropertysSobyt(Окно10Кнопка20.MyObj, e, Nothing, "Клик")
        ' Follows the same pattern as the first button, but it starts the timer named
        ' "Окно1.задний ход".
        RunProj.GetObjFromUniqName("Окно1.задний ход").Props.Start()
        Окно10Кнопка20Click.Zavershit()
    End Sub
    '--------------------------------------------------------------------
    Sub Окно10Анимация_движения0_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Окно10Анимация_движения0.Tick
        If RunProj.isINITIALIZATED Then Exit Sub
        Dim Окно10Анимация_движения0Tick As New PropertysSobyt(Окно10Анимация_движения0.MyObj, e, Nothing, "Тикнул")
        RunProj.GetObjFromUniqName("Окно1.Рисунок1").Props.X = ToDouble(RunProj.GetObjFromUniqName("Окно1.Рисунок1").Props.X) - 6
        ' Надпись1 stores the tick count as text: it is parsed, incremented and written back, and
        ' the checks below test that text.
        RunProj.GetObjFromUniqName("Окно1.Надпись1").Props.Text = ToDouble(RunProj.GetObjFromUniqName("Окно1.Надпись1").Props.Text) + 1
        ' Both sides go through UCase, so the number 81 becomes the string "81" and this is a text
        ' match; Text must read exactly 81.
        If returnBoolean(UCase(RunProj.GetObjFromUniqName("Окно1.Надпись1").Props.Text) = UCase(81)) Then
            RunProj.GetObjFromUniqName("Окно1.Рисунок1").Props.Image = "System\41.png"
            RunProj.GetObjFromUniqName("Окно1.Аудио1").Props.Filenameplayed = "System\sparks.mp3"
            RunProj.GetObjFromUniqName("Окно1.Аудио1").Props.Playmovie()
        End If
        ' At 88 the handoff happens only when Надпись2's Backcolor reads "21; 21; 21;". Otherwise
        ' nothing changes, and the count keeps rising past 88 with this timer still running.
        If returnBoolean(UCase(RunProj.GetObjFromUniqName("Окно1.Надпись1").Props.Text) = UCase(88)) Then
            If returnBoolean(UCase(RunProj.GetObjFromUniqName("Окно1.Надпись2").Props.Backcolor) = UCase("21; 21; 21;")) Then
                RunProj.GetObjFromUniqName("Окно1.Рисунок1").Props.Image = "System\Следы.png"
                ' Stopping this timer before the trail timer starts leaves only the trail handler
                ' moving the picture, now by 5 per tick.
                RunProj.GetObjFromUniqName("Окно1.Анимация движения").Props.Stop()
                RunProj.GetObjFromUniqName("Окно1.Анимация следов").Props.Start()
                RunProj.GetObjFromUniqName("Окно1.Аудио1").Props.Filenameplayed = "System\Time Travel.mp3"
                RunProj.GetObjFromUniqName("Окно1.Аудио1").Props.Playmovie()
            End If
        End If
        ' Fires whenever the count text reads 0, silencing Аудио1 and restoring the starting
        ' image.
        If returnBoolean(UCase(RunProj.GetObjFromUniqName("Окно1.Надпись1").Props.Text) = UCase(0)) Then
            RunProj.GetObjFromUniqName("Окно1.Аудио1").Props.Stopmovie()
            RunProj.GetObjFromUniqName("Окно1.Рисунок1").Props.Image = "System\4.png"
        End If
        Окно10Анимация_движения0Tick.Zavershit()
    End Sub
    '--------------------------------------------------------------------
    Sub Окно10Анимация_следов0_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Окно10Анимация_следов0.Tick
        If RunProj.isINITIALIZATED Then Exit Sub
        Dim Окно10Анимация_следов0Tick As New PropertysSobyt(Окно10Анимация_следов0.MyObj, e, Nothing, "Тикнул")
        RunProj.GetObjFromUniqName("Окно1.Рисунок1").Props.X = ToDouble(RunProj.GetObjFromUniqName("Окно1.Рисунок1").Props.X) - 5
        ' Intervalcount is raised by this timer's separate TickNado handler. When it equals 10,
        ' the map-change timer takes over and this timer stops.
        If returnBoolean(UCase(RunProj.GetObjFromUniqName("Окно1.Анимация следов").Props.Intervalcount) = UCase(10)) Then
            RunProj.GetObjFromUniqName("Окно1.смена карты и вормхол").Props.Start()
            RunProj.GetObjFromUniqName("Окно1.Анимация следов").Props.Stop()
            ' Resetting Interval and Intervalcount leaves the timer ready to count ten fresh ticks
            ' if it is started again.
            RunProj.GetObjFromUniqName("Окно1.Анимация следов").Props.Interval = 100
            RunProj.GetObjFromUniqName("Окно1.Анимация следов").Props.Intervalcount = 0
        End If
        Окно10Анимация_следов0Tick.Zavershit()
    End Sub
    '--------------------------------------------------------------------
End Module
