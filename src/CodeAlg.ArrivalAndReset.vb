' Event handlers for the timers, a button, a picture and two text boxes of window Окно1. Each
' handler first exits when RunProj.isINITIALIZATED is True. Otherwise it wraps its work in a
' PropertysSobyt event object that is closed with Zavershit, and it reaches the other controls
' through RunProj.GetObjFromUniqName by their "Окно1.name" strings. Flags are written as the
' strings "Да"/"Нет". The two movement timers shift Рисунок1 horizontally and share the Надпись1
' counter, which the Кнопка3 click and the смена тачки tick both reset to "0".
Partial Module CodeAlg

    ''' <summary>
    ''' WithEvents is required so the Handles clauses below can bind to these controls' events.
    ''' </summary>
    Public WithEvents Окно10Кнопка30 As runB
    Public WithEvents Окно10Рисунок30 As runPb
    Public WithEvents Окно10Текст10 As runT
    Public WithEvents Окно10Текст20 As runT

    Sub Окно10смена_тачки0_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Окно10смена_тачки0.Tick
        If RunProj.isINITIALIZATED = True Then Exit Sub
        Dim CurrentEvent As PropertysSobyt = New PropertysSobyt(Окно10смена_тачки0.MyObj, e, Nothing, "Тикнул")
        RunProj.GetObjFromUniqName("Окно1.Рисунок1").Props.Image = "System\41.png"
        RunProj.GetObjFromUniqName("Окно1.Рисунок1").Props.Image = "System\4.png"
        ' Every tick clears the counter that the задний ход tick increments.
        RunProj.GetObjFromUniqName("Окно1.Надпись1").Props.Text = "0"

        ' Each tick moves the picture 4 units left, so X 100 becomes 96.
        RunProj.GetObjFromUniqName("Окно1.Рисунок1").Props.X = ToDouble(RunProj.GetObjFromUniqName("Окно1.Рисунок1").Props.X) - (4)

        ' Кнопка1 stays disabled while this timer runs, and Кнопка2 is enabled again only when the
        ' count is reached.
        RunProj.GetObjFromUniqName("Окно1.Кнопка1").Props.Enabled = "Нет"


        ' Both sides go through UCase as strings, so only an exact count of 8 matches. Resetting
        ' Intervalcount to 0 after Stop lets a later start stop again at the same count.
        If returnBoolean(UCase(RunProj.GetObjFromUniqName("Окно1.смена тачки").Props.Intervalcount) = UCase(8)) Then
            RunProj.GetObjFromUniqName("Окно1.смена тачки").Props.Stop()
            RunProj.GetObjFromUniqName("Окно1.Кнопка2").Props.Enabled = "Да"
            RunProj.GetObjFromUniqName("Окно1.смена тачки").Props.Intervalcount = 0
        End If

        CurrentEvent.Zavershit()
    End Sub
    Sub Окно10задний_ход0_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Окно10задний_ход0.Tick
        If RunProj.isINITIALIZATED = True Then Exit Sub
        Dim CurrentEvent As PropertysSobyt = New PropertysSobyt(Окно10задний_ход0.MyObj, e, Nothing, "Тикнул")

        ' Each tick moves the picture 6 units right and adds 1 to the counter, so a Text of "5"
        ' becomes 6.
        RunProj.GetObjFromUniqName("Окно1.Рисунок1").Props.X = ToDouble(RunProj.GetObjFromUniqName("Окно1.Рисунок1").Props.X) + (6)
        RunProj.GetObjFromUniqName("Окно1.Надпись1").Props.Text = ToDouble(RunProj.GetObjFromUniqName("Окно1.Надпись1").Props.Text) + (1)

        ' This is a string comparison with "31" and only catches the exact value.
        If returnBoolean(UCase(RunProj.GetObjFromUniqName("Окно1.Надпись1").Props.Text) = UCase(31)) Then
            RunProj.GetObjFromUniqName("Окно1.Надпись1").Props.Text = 31  'костыль для таймера

        End If


        ' This numeric check catches values past 31, so a Text of 32 is set back to 31. Together
        ' the two checks hold the counter at 31 or below.
        If returnBoolean(ToDouble(RunProj.GetObjFromUniqName("Окно1.Надпись1").Props.Text) > 31) Then 'костыль для таймера
            RunProj.GetObjFromUniqName("Окно1.Надпись1").Props.Text = 31
        End If

        CurrentEvent.Zavershit()
    End Sub
    Sub Окно10Кнопка30_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Окно10Кнопка30.Click
        If RunProj.isINITIALIZATED = True Then Exit Sub
        Dim CurrentEvent As PropertysSobyt = New PropertysSobyt(Окно10Кнопка30.MyObj, e, Nothing, "Клик")


        ' Resetting the other timer's count lets its next run start from zero. Audio is stopped
        ' before Played is set to "Нет".
        RunProj.GetObjFromUniqName("Окно1.смена карты и вормхол").Props.Intervalcount = (0)
        RunProj.GetObjFromUniqName("Окно1.Аудио1").Props.Stopmovie()
        RunProj.GetObjFromUniqName("Окно1.Рисунок1").Props.Image = "System\4.png"
        RunProj.GetObjFromUniqName("Окно1.Аудио1").Props.Played = "Нет"
        RunProj.GetObjFromUniqName("Окно1.задний ход").Props.Stop()
        RunProj.GetObjFromUniqName("Окно1.Кнопка1").Props.Enabled = "Да"
        RunProj.GetObjFromUniqName("Окно1.Анимация движения").Props.Stop()
        RunProj.GetObjFromUniqName("Окно1.Анимация следов").Props.Stop()
        RunProj.GetObjFromUniqName("Окно1.Надпись1").Props.Text = "0"
        CurrentEvent.Zavershit()
    End Sub
    Sub Окно10Рисунок30_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Окно10Рисунок30.Click
        If RunProj.isINITIALIZATED = True Then Exit Sub
        Dim CurrentEvent As PropertysSobyt = New PropertysSobyt(Окно10Рисунок30.MyObj, e, Nothing, "Клик")
        ' Shows an informational message box with a single "ок" button.
        RunProj.GetObjFromUniqName("_Полезные объекты._Показать сообщение").Props.Showmessage("Delorean Time Machine EmUlAtOr version3 by SampleAuthor", "ок", "информационное", "DeLorean Time Machine")
        CurrentEvent.Zavershit()
    End Sub

    Sub Окно10Время_Текущее0_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Окно10Время_Текущее0.Tick
        If RunProj.isINITIALIZATED = True Then Exit Sub
        Dim CurrentEvent As PropertysSobyt = New PropertysSobyt(Окно10Время_Текущее0.MyObj, e, Nothing, "Тикнул")

        ' UCase makes the path match case-insensitive. This runs on every tick while the image
        ' stays the same, so playback and the stopwatch start are repeated each tick.
        If returnBoolean(UCase(RunProj.GetObjFromUniqName("Окно1.Рисунок1").Props.Image) = UCase("System\wormhole.png")) Then
            ' The file is set before Playmovie so that Playmovie plays this track.
            RunProj.GetObjFromUniqName("Окно1.Аудио1").Props.Filenameplayed = "System\reentry.mp3"
            RunProj.GetObjFromUniqName("Окно1.Секундомер1").Props.Start()
            RunProj.GetObjFromUniqName("Окно1.Аудио1").Props.Playmovie()
            RunProj.GetObjFromUniqName("Окно1.Рисунок6").Props.Enabled = "Да"
            RunProj.GetObjFromUniqName("Окно1.Рисунок6").Props.Visible = "Да"
        End If
        CurrentEvent.Zavershit()
    End Sub

    Sub Окно10Текст10_Textchanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Окно10Текст10.TextChanged
        If RunProj.isINITIALIZATED = True Then Exit Sub
        Dim CurrentEvent As PropertysSobyt = New PropertysSobyt(Окно10Текст10.MyObj, e, Nothing, "Изменение текста")

        ' Once a fifth character is typed, the text is replaced with "9999", keeping the box at
        ' four characters. The new length of 4 does not meet this condition again.
        If returnBoolean(UCase(RunProj.GetObjFromUniqName("Окно1.Текст1").Props.Charslength) = UCase(5)) Then
            RunProj.GetObjFromUniqName("Окно1.Текст1").Props.Text = "9999"
        End If

        CurrentEvent.Zavershit()
    End Sub
    Sub Окно10Текст20_Textchanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Окно10Текст20.TextChanged
        If RunProj.isINITIALIZATED = True Then Exit Sub
        Dim CurrentEvent As PropertysSobyt = New PropertysSobyt(Окно10Текст20.MyObj, e, Nothing, "Изменение текста")

        ' A third character replaces the text with "12", holding the box at two characters.
        If returnBoolean(UCase(RunProj.GetObjFromUniqName("Окно1.Текст2").Props.Charslength) = UCase(3)) Then
            RunProj.GetObjFromUniqName("Окно1.Текст2").Props.Text = "12"
        End If

        CurrentEvent.Zavershit()
    End Sub
End Module
