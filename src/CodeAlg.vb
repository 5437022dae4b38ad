' Declares the first window, its two buttons and its timers, and adds the handlers that sit beside
' the scripted ones. These cover the window's close and dispose rules, an IntervalCount increment
' on every timer Tick, and a TextBoxAllow filter on each text box's KeyPress. The scripted Tick
' handlers read these counters: the trail timer, for example, hands over when its count equals 10,
' so it depends on the increment made here. The close logic, shared with the other forms, keeps
' only a main form able to end the application.
Partial Module CodeAlg
    ''' <summary>
    ''' The window itself; its MainForm and ForbidClose properties decide what closing or disposing
    ''' it does.
    ''' </summary>
    Public WithEvents Окно10Окно10 As runF
    ''' <summary>
    ''' Both buttons have Click handlers that start a named timer.
    ''' </summary>
    Public WithEvents Окно10Кнопка10 As runB
    Public WithEvents Окно10Кнопка20 As runB
    ''' <summary>
    ''' Each timer declared from here on has a Tick handler in this module that adds one to its
    ''' IntervalCount. The counter only grows until a script resets it, as the trail timer's handler
    ''' does when it sets it back to 0.
    ''' </summary>
    Public WithEvents Окно10Анимация_движения0 As runTm
    Public WithEvents Окно10Анимация_следов0 As runTm
    ''' <summary>
    ''' Started by the trail timer's handler once that timer's count equals 10.
    ''' </summary>
    Public WithEvents Окно10смена_карты_и_вормхол0 As runTm
    Public WithEvents Окно10смена_тачки0 As runTm
    Public WithEvents Окно10задний_ход0 As runTm
    Public WithEvents Окно10Время_Текущее0 As runTm
    ''' <summary>
    ''' Like the timers above, this one counts its ticks in IntervalCount.
    ''' </summary>
    Public WithEvents Окно10Секундомер10 As runTm
    '--------------------------------------------------------------------
    Sub Окно10Окно10_DisposedEnd(ByVal sender As Object, ByVal e As System.EventArgs) Handles Окно10Окно10.Disposed
        ' If MainForm is set, disposing this window raises isCLOSING first, so the other forms'
        ' FormClosing handlers allow the exit.
        If DaOrNet(Окно10Окно10.Props.MainForm) Then proj.isCLOSING = True : Application.Exit()
    End Sub
    '--------------------------------------------------------------------
    Sub Окно10Окно10_FormClosingNado(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Окно10Окно10.FormClosing
        ' ForbidClose takes precedence: while it holds, every close request is cancelled and the
        ' window stays visible.
        If DaOrNet(Окно10Окно10.Props.ForbidClose) Then
            e.Cancel = True
        Else
            ' Here MainForm is compared as text against trans("Да", …) ignoring case, while the
            ' Disposed handler passes it to DaOrNet.
            If UCase(Окно10Окно10.Props.MainForm) = UCase(trans("Да", False, False, False, False)) Or proj.isCLOSING Then
                Окно10Окно10.Hide()
                ' Application.Exit raises FormClosing on every open form, which is why isCLOSING
                ' must already be true for the others to close.
                Application.Exit()
            Else
                ' Cancelling and hiding keeps the window object and its state, so it can be shown
                ' again later.
                e.Cancel = True
                Окно10Окно10.Hide()
            End If
        End If
    End Sub
    '--------------------------------------------------------------------
    Sub Окно10Анимация_движения0_TickNado(ByVal sender As Object, ByVal e As System.EventArgs) Handles Окно10Анимация_движения0.Tick
        Окно10Анимация_движения0.Props.IntervalCount += 1
    End Sub
    '--------------------------------------------------------------------
    Sub Окно10Анимация_следов0_TickNado(ByVal sender As Object, ByVal e As System.EventArgs) Handles Окно10Анимация_следов0.Tick
        Окно10Анимация_следов0.Props.IntervalCount += 1
    End Sub
    '--------------------------------------------------------------------
    Sub Окно10смена_карты_и_вормхол0_TickNado(ByVal sender As Object, ByVal e As System.EventArgs) Handles Окно10смена_карты_и_вормхол0.Tick
        Окно10смена_карты_и_вормхол0.Props.IntervalCount += 1
    End Sub
    '--------------------------------------------------------------------
    Sub Окно10смена_тачки0_TickNado(ByVal sender As Object, ByVal e As System.EventArgs) Handles Окно10смена_тачки0.Tick
        Окно10смена_тачки0.Props.IntervalCount += 1
    End Sub
    '--------------------------------------------------------------------
    Sub Окно10задний_ход0_TickNado(ByVal sender As Object, ByVal e As System.EventArgs) Handles Окно10задний_ход0.Tick
        Окно10задний_ход0.Props.IntervalCount += 1
    End Sub
    '--------------------------------------------------------------------
    Sub Окно10Время_Текущее0_TickNado(ByVal sender As Object, ByVal e As System.EventArgs) Handles Окно10Время_Текущее0.Tick
        Окно10Время_Текущее0.Props.IntervalCount += 1
    End Sub
    '--------------------------------------------------------------------
    Sub Окно10Текст10_KeyPressNado(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Окно10Текст10.KeyPress
        ' TextBoxAllow decides for each keystroke; when it returns True, Handled suppresses that
        ' character so it never reaches the text box.
        e.Handled = TextBoxAllow(sender, e)
    End Sub
    '--------------------------------------------------------------------
    Sub Окно10Текст20_KeyPressNado(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Окно10Текст20.KeyPress
        ' Same filter as the first text box; each text box gets its own handler, but all share
        ' TextBoxAllow.
        e.Handled = TextBoxAllow(sender, e)
    End Sub
    '--------------------------------------------------------------------
    Sub Окно10Текст30_KeyPressNado(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Окно10Текст30.KeyPress
        e.Handled = TextBoxAllow(sender, e)
    End Sub
    '--------------------------------------------------------------------
    Sub Окно10Текст40_KeyPressNado(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Окно10Текст40.KeyPress
        e.Handled = TextBoxAllow(sender, e)
    End Sub
    '--------------------------------------------------------------------
    Sub Окно10Текст50_KeyPressNado(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Окно10Текст50.KeyPress
        e.Handled = TextBoxAllow(sender, e)
    End Sub
    '--------------------------------------------------------------------
    Sub Окно10Текст60_KeyPressNado(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Окно10Текст60.KeyPress
        e.Handled = TextBoxAllow(sender, e)
    End Sub
    '--------------------------------------------------------------------
    Sub Окно10Текст70_KeyPressNado(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Окно10Текст70.KeyPress
        e.Handled = TextBoxAllow(sender, e)
    End Sub
    '--------------------------------------------------------------------
    Sub Окно10Текст80_KeyPressNado(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Окно10Текст80.KeyPress
        e.Handled = TextBoxAllow(sender, e)
    End Sub
    '--------------------------------------------------------------------
    Sub Окно10Текст90_KeyPressNado(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Окно10Текст90.KeyPress
        e.Handled = TextBoxAllow(sender, e)
    End Sub
    '--------------------------------------------------------------------
    Sub Окно10Текст100_KeyPressNado(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Окно10Текст100.KeyPress
        e.Handled = TextBoxAllow(sender, e)
    End Sub
    '--------------------------------------------------------------------
    Sub Окно10Текст110_KeyPressNado(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Окно10Текст110.KeyPress
        e.Handled = TextBoxAllow(sender, e)
    End Sub
    '--------------------------------------------------------------------
    Sub Окно10Текст120_KeyPressNado(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Окно10Текст120.KeyPress
        e.Handled = TextBoxAllow(sender, e)
    End Sub
    '--------------------------------------------------------------------
    Sub Окно10Текст130_KeyPressNado(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Окно10Текст130.KeyPress
        e.Handled = TextBoxAllow(sender, e)
    End Sub
    '--------------------------------------------------------------------
    Sub Окно10Текст140_KeyPressNado(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Окно10Текст140.KeyPress
        e.Handled = TextBoxAllow(sender, e)
    End Sub
    '--------------------------------------------------------------------
    Sub Окно10Текст150_KeyPressNado(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Окно10Текст150.KeyPress
        ' The last text box, using the same TextBoxAllow filter as the others.
        e.Handled = TextBoxAllow(sender, e)
    End Sub
    '--------------------------------------------------------------------
    Sub Окно10Секундомер10_TickNado(ByVal sender As Object, ByVal e As System.EventArgs) Handles Окно10Секундомер10.Tick
        Окно10Секундомер10.Props.IntervalCount += 1
    End Sub
    '--------------------------------------------------------------------
End Module
