''' <summary>
''' The start: builds both forms and every object, registers each under its unique name
''' ("Форма.Объект") and runs Окно1.
''' </summary>
Public Module Start
    ''' <summary>
    ''' Only the RunProj instance's isCLOSING lives here; the object registry and isINITIALIZATED
    ''' are Shared, so they belong to the class rather than to this instance.
    ''' </summary>
    Public ReadOnly proj As New RunProj
    Private панель As Panel

    ''' <summary>
    ''' Every object is built and registered before the message loop starts, so events arriving
    ''' later can find them by unique name. Application.Run returns once Окно1 closes.
    ''' </summary>
    Sub Main()
        BuildForms()
        Application.Run(Окно10Окно10)
    End Sub

    ''' <summary>Builds the forms with RunProj.isINITIALIZATED set, so that no handler acts meanwhile.</summary>
    Public Sub BuildForms()
        ' Setting properties during building can raise handlers. With this flag set they exit,
        ' until it is cleared as the last step of this Sub.
        RunProj.isINITIALIZATED = True
        Окно10Окно10 = New runF With {.Text = "Окно1", .ClientSize = New Size(800, 480)}
        ' Register stores the object under its name and also writes that name into obj.UniqName.
        ' An existing key is overwritten, so running BuildForms again replaces every entry with
        ' the new objects.
        RunProj.Register("Окно1.Окно1", Окно10Окно10.MyObj)
        Окно10Окно10.Props.MainForm = "Да"
        Окно10Окно10.Props.ForbidClose = "Нет"
        панель = New Panel With {.Dock = DockStyle.Fill, .BackgroundImageLayout = ImageLayout.Tile}
        Окно10Окно10.Controls.Add(панель)
        ' A plain Panel carries no RunObj of its own, so it gets a fresh one here. The next line
        ' reaches that object through the registry.
        RunProj.Register("Окно1.Панель 1", New RunObj(панель))
        ' Props take string values throughout: file paths here, "Да"/"Нет" below, and colours as
        ' three semicolon-separated numbers. A lookup of an unregistered name throws from the
        ' Dictionary indexer.
        RunProj.GetObjFromUniqName("Окно1.Панель 1").Props.Backgroundimage = "System\1985.png"

        ' Three rows of time circuits, each year, month, day, hour, minute: destination, present, last departed.
        Окно10Текст10 = Put(New runT, "Текст1", 10, 10, 50, 25)
        Окно10Текст20 = Put(New runT, "Текст2", 65, 10, 50, 25)
        Окно10Текст30 = Put(New runT, "Текст3", 120, 10, 50, 25)
        Окно10Текст40 = Put(New runT, "Текст4", 175, 10, 50, 25)
        Окно10Текст50 = Put(New runT, "Текст5", 230, 10, 50, 25)
        Окно10Текст70 = Put(New runT, "Текст7", 10, 40, 50, 25)
        Окно10Текст100 = Put(New runT, "Текст10", 65, 40, 50, 25)
        Окно10Текст60 = Put(New runT, "Текст6", 120, 40, 50, 25)
        Окно10Текст80 = Put(New runT, "Текст8", 175, 40, 50, 25)
        Окно10Текст90 = Put(New runT, "Текст9", 230, 40, 50, 25)
        Окно10Текст130 = Put(New runT, "Текст13", 10, 70, 50, 25)
        Окно10Текст110 = Put(New runT, "Текст11", 65, 70, 50, 25)
        Окно10Текст120 = Put(New runT, "Текст12", 120, 70, 50, 25)
        Окно10Текст140 = Put(New runT, "Текст14", 175, 70, 50, 25)
        Окно10Текст150 = Put(New runT, "Текст15", 230, 70, 50, 25)

        ' Put returns the control typed as Label, so its Font can be set directly. Its registered
        ' RunObj is reachable only through the registry.
        Put(New Label, "Надпись1", 300, 10, 80, 30).Font = New Font(FontFamily.GenericSansSerif, 16)
        RunProj.GetObjFromUniqName("Окно1.Надпись1").Props.Text = "0"
        RunProj.GetObjFromUniqName("Окно1.Надпись1").Props.Forecolor = "174; 0; 0;"
        Put(New Label, "Надпись2", 390, 10, 30, 30)
        RunProj.GetObjFromUniqName("Окно1.Надпись2").Props.Backcolor = "21; 21; 21;"

        ' Рисунок1 is kept in no field. Code reaches it only as "Окно1.Рисунок1", and Put's runPb
        ' return type gives direct access to Props.
        Put(New runPb With {.SizeMode = PictureBoxSizeMode.StretchImage}, "Рисунок1", 680, 300, 100, 50).Props.Image = "System\4.png"
        Окно10Рисунок60 = Put(New runPb With {.BackColor = Color.SteelBlue}, "Рисунок6", 440, 10, 60, 30)
        Окно10Рисунок60.Props.Visible = "Нет"
        Окно10Рисунок60.Props.Enabled = "Нет"
        Окно10Рисунок30 = Put(New runPb With {.BackColor = Color.Silver}, "Рисунок3", 740, 10, 50, 30)

        Окно10Кнопка10 = Put(New runB With {.Text = "Вперёд"}, "Кнопка1", 10, 440, 90, 30)
        Окно10Кнопка20 = Put(New runB With {.Text = "Назад", .Enabled = False}, "Кнопка2", 110, 440, 90, 30)
        Окно10Кнопка30 = Put(New runB With {.Text = "Сброс"}, "Кнопка3", 210, 440, 90, 30)
        Окно10Галочка10 = Put(New runCB With {.Text = "Галочка1"}, "Галочка1", 310, 440, 120, 30)
        ' Sound objects have no control, only a RunObj whose Props the handlers read and write.
        RunProj.Register("Окно1.Аудио1", New RunObj(Nothing))
        RunProj.Register("Окно1.Аудио2", New RunObj(Nothing))

        Окно10Анимация_движения0 = Clock("Анимация движения", 50)
        Окно10Анимация_следов0 = Clock("Анимация следов", 100)
        Окно10смена_карты_и_вормхол0 = Clock("смена карты и вормхол", 300)
        Окно10смена_тачки0 = Clock("смена тачки", 100)
        Окно10задний_ход0 = Clock("задний ход", 50)
        Окно10Секундомер10 = Clock("Секундомер1", 3000)
        Окно10Время_Текущее0 = Clock("Время Текущее", 200)
        Окно10Время_Текущее0.Start()

        ' The second form is built but neither shown nor run. Its objects get its own name prefix
        ' instead of going through Put, which always uses "Окно1.".
        _Полезные_объекты0_Полезные_объекты0 = New runF With {.Text = "_Полезные объекты"}
        RunProj.Register("_Полезные объекты._Полезные объекты", _Полезные_объекты0_Полезные_объекты0.MyObj)
        _Полезные_объекты0_Полезные_объекты0.Props.MainForm = "Нет"
        _Полезные_объекты0_Полезные_объекты0.Props.ForbidClose = "Нет"
        RunProj.Register("_Полезные объекты._Показать сообщение", New RunObj(Nothing))
        ' Cleared only after the last Register, so no handler acts while an object it looks up may
        ' still be missing.
        RunProj.isINITIALIZATED = False
    End Sub

    ''' <summary>Places a control on Панель 1 and registers it as "Окно1." and its name.</summary>
    Private Function Put(Of T As Control)(ByVal c As T, ByVal name As String, ByVal x As Integer, ByVal y As Integer, ByVal w As Integer, ByVal h As Integer) As T
        ' Position and size are set before the control joins the panel.
        c.SetBounds(x, y, w, h)
        панель.Controls.Add(c)
        ' A label has no object of its own; each run class carries its object as MyObj.
        RunProj.Register("Окно1." & name, If(TypeOf c Is Label, New RunObj(c), CObj(c).MyObj))
        ' The same instance is returned with its own type, so callers can store it in a typed
        ' field or chain a member onto it.
        Return c
    End Function

    ''' <summary>
    ''' Timers are not controls, so nothing is added to the panel. WinForms timers start disabled,
    ''' which is why only Время Текущее is started above.
    ''' </summary>
    Private Function Clock(ByVal name As String, ByVal interval As Integer) As runTm
        ' Assigning to the function name sets the result, and the next line reads it back through
        ' that name.
        Clock = New runTm With {.Interval = interval}
        RunProj.Register("Окно1." & name, Clock.MyObj)
    End Function
End Module
