' Runs on each tick of the "смена карты и вормхол" timer and acts only when its Intervalcount
' reads 5 or 8, with all state read and written through controls looked up by unique name in
' RunProj. At count 5 it hides Рисунок1 and, if Галочка1 is "Нет", picks Панель 1's background
' image from the value in Текст1. At count 8 it shows the wormhole image, stops this timer and
' starts "смена тачки". With Галочка1 "Нет" it first shifts the Текст fields along a chain. With
' Галочка1 "Да" it acts only when Текст4 and Текст5 match Текст8 and Текст9.
Partial Module CodeAlg
#Region "СМЕНА КАРТЫ И ВОРМХОЛ"

    Sub Окно10смена_карты_и_вормхол0_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Окно10смена_карты_и_вормхол0.Tick
        ' While the project is still initializing, the tick does nothing, and no event object is
        ' created or finished.
        If RunProj.isINITIALIZATED Then
            Exit Sub
        End If

        ' The event object made here is finished by Zavershit at the end of the handler, on every
        ' path past the initialization check.
        Dim Sobyt As New PropertysSobyt(Окно10смена_карты_и_вормхол0.MyObj, e, Nothing, "Тикнул")

        ' Both sides go through UCase, so the number 8 becomes the string "8" and the comparison
        ' ignores letter case. The same holds for every comparison below.
        If returnBoolean(UCase(RunProj.GetObjFromUniqName("Окно1.смена карты и вормхол").Props.Intervalcount) = UCase(8)) Then
            If returnBoolean(UCase(RunProj.GetObjFromUniqName("Окно1.Галочка1").Props.Checked) = UCase("Нет")) Then
                RunProj.GetObjFromUniqName("Окно1.Рисунок1").Props.Visible = "Да"
                RunProj.GetObjFromUniqName("Окно1.Рисунок1").Props.Image = "System\Wormhole.png"
                RunProj.GetObjFromUniqName("Окно1.смена карты и вормхол").Props.Stop()
                RunProj.GetObjFromUniqName("Окно1.смена тачки").Props.Start()
                ' The order of these copies matters. Текст13, 14, 15, 12 and 11 take the old
                ' values of Текст7, 8, 9, 6 and 10 before those five are overwritten from Текст1
                ' to Текст5. Reversing the blocks would copy the new values into both rows and
                ' lose the old ones.
                RunProj.GetObjFromUniqName("Окно1.Текст13").Props.Text = RunProj.GetObjFromUniqName("Окно1.Текст7").Props.Text
                RunProj.GetObjFromUniqName("Окно1.Текст14").Props.Text = RunProj.GetObjFromUniqName("Окно1.Текст8").Props.Text
                RunProj.GetObjFromUniqName("Окно1.Текст15").Props.Text = RunProj.GetObjFromUniqName("Окно1.Текст9").Props.Text
                RunProj.GetObjFromUniqName("Окно1.Текст12").Props.Text = RunProj.GetObjFromUniqName("Окно1.Текст6").Props.Text
                RunProj.GetObjFromUniqName("Окно1.Текст11").Props.Text = RunProj.GetObjFromUniqName("Окно1.Текст10").Props.Text
                RunProj.GetObjFromUniqName("Окно1.Текст7").Props.Text = RunProj.GetObjFromUniqName("Окно1.Текст1").Props.Text
                RunProj.GetObjFromUniqName("Окно1.Текст6").Props.Text = RunProj.GetObjFromUniqName("Окно1.Текст3").Props.Text
                RunProj.GetObjFromUniqName("Окно1.Текст10").Props.Text = RunProj.GetObjFromUniqName("Окно1.Текст2").Props.Text
                RunProj.GetObjFromUniqName("Окно1.Текст8").Props.Text = RunProj.GetObjFromUniqName("Окно1.Текст4").Props.Text
                RunProj.GetObjFromUniqName("Окно1.Текст9").Props.Text = RunProj.GetObjFromUniqName("Окно1.Текст5").Props.Text
            End If
            If returnBoolean(UCase(RunProj.GetObjFromUniqName("Окно1.Галочка1").Props.Checked) = UCase("Да")) Then
                If returnBoolean(UCase(RunProj.GetObjFromUniqName("Окно1.Текст4").Props.Text) = UCase(RunProj.GetObjFromUniqName("Окно1.Текст8").Props.Text)) Then
                    If returnBoolean(UCase(RunProj.GetObjFromUniqName("Окно1.Текст5").Props.Text) = UCase(RunProj.GetObjFromUniqName("Окно1.Текст9").Props.Text)) Then
                        ' Resetting Intervalcount to 0 means the count-5 check below cannot match
                        ' on this same tick. The audio, label and both animations are also stopped
                        ' before control passes to "смена тачки".
                        RunProj.GetObjFromUniqName("Окно1.смена карты и вормхол").Props.Intervalcount = 0
                        RunProj.GetObjFromUniqName("Окно1.Аудио1").Props.Stopmovie()
                        RunProj.GetObjFromUniqName("Окно1.Аудио1").Props.Played = "Нет"
                        RunProj.GetObjFromUniqName("Окно1.Надпись1").Props.Text = "0"
                        RunProj.GetObjFromUniqName("Окно1.Рисунок1").Props.Image = "System\Wormhole.png"
                        RunProj.GetObjFromUniqName("Окно1.Рисунок1").Props.Visible = "Да"
                        RunProj.GetObjFromUniqName("Окно1.Анимация следов").Props.Stop()
                        RunProj.GetObjFromUniqName("Окно1.Анимация движения").Props.Stop()
                        RunProj.GetObjFromUniqName("Окно1.смена карты и вормхол").Props.Stop()
                        RunProj.GetObjFromUniqName("Окно1.смена тачки").Props.Start()
                    End If
                End If
            End If
        End If

        ' This check is independent of the count-8 block, so it runs on its own tick. Рисунок1 is
        ' hidden whichever way Галочка1 is set.
        If returnBoolean(UCase(RunProj.GetObjFromUniqName("Окно1.смена карты и вормхол").Props.Intervalcount) = UCase(5)) Then
            RunProj.GetObjFromUniqName("Окно1.Рисунок1").Props.Visible = "Нет"
            If returnBoolean(UCase(RunProj.GetObjFromUniqName("Окно1.Галочка1").Props.Checked) = UCase("Нет")) Then
                ' Each If compares Текст1 to one fixed value. At most one matches, and if none
                ' match, Панель 1 keeps its current background.
                If returnBoolean(UCase(RunProj.GetObjFromUniqName("Окно1.Текст1").Props.Text) = UCase(48)) Then
                    RunProj.GetObjFromUniqName("Окно1.Панель 1").Props.Backgroundimage = "System\vpeny.gov"
                End If
                If returnBoolean(UCase(RunProj.GetObjFromUniqName("Окно1.Текст1").Props.Text) = UCase(1885)) Then
                    RunProj.GetObjFromUniqName("Окно1.Панель 1").Props.Backgroundimage = "System\1885.png"
                End If
                If returnBoolean(UCase(RunProj.GetObjFromUniqName("Окно1.Текст1").Props.Text) = UCase(1955)) Then
                    RunProj.GetObjFromUniqName("Окно1.Панель 1").Props.Backgroundimage = "System\1955.png"
                End If
                If returnBoolean(UCase(RunProj.GetObjFromUniqName("Окно1.Текст1").Props.Text) = UCase(2015)) Then
                    RunProj.GetObjFromUniqName("Окно1.Панель 1").Props.Backgroundimage = "System\2015.png"
                End If
                If returnBoolean(UCase(RunProj.GetObjFromUniqName("Окно1.Текст1").Props.Text) = UCase(1985)) Then
                    RunProj.GetObjFromUniqName("Окно1.Панель 1").Props.Backgroundimage = "System\1985.png"
                End If
                ' A Текст1 value of 2012 selects the same image file as 2015.
                If returnBoolean(UCase(RunProj.GetObjFromUniqName("Окно1.Текст1").Props.Text) = UCase(2012)) Then
                    RunProj.GetObjFromUniqName("Окно1.Панель 1").Props.Backgroundimage = "System\2015.png"
                End If
            End If
            If returnBoolean(UCase(RunProj.GetObjFromUniqName("Окно1.Галочка1").Props.Checked) = UCase("Да")) Then RunProj.GetObjFromUniqName("Окно1.Панель 1").Props.Backgroundimage = RunProj.GetObjFromUniqName("Окно1.Панель 1").Props.Backgroundimage
        End If


        ' Closes the event object created at the start of the handler.
        Sobyt.Zavershit()
    End Sub

#End Region


End Module
