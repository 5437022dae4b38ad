' Handles events from the Окно10 controls by reading and setting properties of objects that
' RunProj.GetObjFromUniqName finds by their "Окно1.…" unique names. Every handler returns at once
' while RunProj.isINITIALIZATED is true. Each then builds a PropertysSobyt for its own object with
' an event label, does its work, and calls Zavershit last. The text handlers overwrite a field's
' text once its Charslength reaches a fixed count. The picture, stopwatch and checkbox handlers
' set colours, visibility or an audio file, and can start playback, all through string-valued
' properties.
Partial Module CodeAlg
    Public WithEvents Окно10Текст70 As runT
    Public WithEvents Окно10Текст100 As runT
    Public WithEvents Окно10Текст110 As runT
    Public WithEvents Окно10Текст130 As runT
    Public WithEvents Окно10Рисунок60 As runPb
    Public WithEvents Окно10Галочка10 As runCB

    Public Sub Окно10Текст70_Textchanged(ByVal sender As Object, ByVal e As EventArgs) Handles Окно10Текст70.TextChanged
        If RunProj.isINITIALIZATED Then Exit Sub
        Dim PS As New PropertysSobyt(Окно10Текст70.MyObj, e, Nothing, "Изменение текста")
        ' UCase turns both sides into strings, so 5 is compared as the text "5".
        If returnBoolean(UCase(RunProj.GetObjFromUniqName("Окно1.Текст7").Props.Charslength) = UCase(5)) Then
            RunProj.GetObjFromUniqName("Окно1.Текст7").Props.Text = "9999"
        End If
        PS.Zavershit()
    End Sub

    Public Sub Окно10Текст100_Textchanged(ByVal sender As Object, ByVal e As EventArgs) Handles Окно10Текст100.TextChanged
        If RunProj.isINITIALIZATED Then Exit Sub
        Dim PS As New PropertysSobyt(Окно10Текст100.MyObj, e, Nothing, "Изменение текста")
        ' Same text-for-string comparison as above: when Окно1.Текст10 has 3 characters, its text
        ' is replaced by the 2-character "12".
        If returnBoolean(UCase(RunProj.GetObjFromUniqName("Окно1.Текст10").Props.Charslength) = UCase(3)) Then
            RunProj.GetObjFromUniqName("Окно1.Текст10").Props.Text = "12"
        End If
        PS.Zavershit()
    End Sub

    ''' <summary>
    ''' Same as the Текст100 handler, but it watches Окно1.Текст11.
    ''' </summary>
    Public Sub Окно10Текст110_Textchanged(ByVal sender As Object, ByVal e As EventArgs) Handles Окно10Текст110.TextChanged
        If RunProj.isINITIALIZATED Then Exit Sub
        Dim PS As New PropertysSobyt(Окно10Текст110.MyObj, e, Nothing, "Изменение текста")
        If returnBoolean(UCase(RunProj.GetObjFromUniqName("Окно1.Текст11").Props.Charslength) = UCase(3)) Then
            RunProj.GetObjFromUniqName("Окно1.Текст11").Props.Text = "12"
        End If
        PS.Zavershit()
    End Sub

    Public Sub Окно10Текст130_Textchanged(ByVal sender As Object, ByVal e As EventArgs) Handles Окно10Текст130.TextChanged
        If RunProj.isINITIALIZATED Then Exit Sub
        Dim PS As New PropertysSobyt(Окно10Текст130.MyObj, e, Nothing, "Изменение текста")
        ' When Окно1.Текст13 has 5 characters, its text becomes "9999", which has only 4.
        If returnBoolean(UCase(RunProj.GetObjFromUniqName("Окно1.Текст13").Props.Charslength) = UCase(5)) Then
            RunProj.GetObjFromUniqName("Окно1.Текст13").Props.Text = "9999"
        End If
        PS.Zavershit()
    End Sub

    Public Sub Окно10Рисунок60_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Окно10Рисунок60.Click
        If RunProj.isINITIALIZATED Then Exit Sub
        Dim PS As New PropertysSobyt(Окно10Рисунок60.MyObj, e, Nothing, "Клик")
        RunProj.GetObjFromUniqName("Окно1.Надпись2").Props.Backcolor = "21; 21; 21;"
        RunProj.GetObjFromUniqName("Окно1.Рисунок6").Props.Visible = "Нет"
        ' The file name is set before Playmovie, so playback uses this sound rather than whatever
        ' Аудио2 held before.
        RunProj.GetObjFromUniqName("Окно1.Аудио2").Props.Filenameplayed = "System\Refuel_bttf1.mp3"
        RunProj.GetObjFromUniqName("Окно1.Аудио2").Props.Playmovie()
        PS.Zavershit()
    End Sub

    Public Sub Окно10Секундомер10_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Окно10Секундомер10.Tick
        If RunProj.isINITIALIZATED Then Exit Sub
        Dim PS As New PropertysSobyt(Окно10Секундомер10.MyObj, e, Nothing, "Тикнул")
        RunProj.GetObjFromUniqName("Окно1.Надпись2").Props.Backcolor = "255; 128; 0;"
        ' Stops Окно1.Секундомер1 after recolouring Надпись2, so further ticks from it stop once
        ' this runs.
        RunProj.GetObjFromUniqName("Окно1.Секундомер1").Props.Stop()
        ' Points Аудио2 at a different file and plays it, replacing the refuel sound set by the
        ' picture click.
        RunProj.GetObjFromUniqName("Окно1.Аудио2").Props.Filenameplayed = "System\empty.mp3"
        RunProj.GetObjFromUniqName("Окно1.Аудио2").Props.Playmovie()
        PS.Zavershit()
    End Sub

    Public Sub Окно10Галочка10_Checkedchanged(ByVal sender As Object, ByVal e As EventArgs) Handles Окно10Галочка10.CheckedChanged
        If RunProj.isINITIALIZATED Then Exit Sub
        Dim PS As New PropertysSobyt(Окно10Галочка10.MyObj, e, Nothing, "Изменение отметки")
        ' Checked is compared case-insensitively with "Да". A value that is neither "Да" nor "Нет"
        ' leaves Forecolor unchanged.
        If returnBoolean(UCase(RunProj.GetObjFromUniqName("Окно1.Галочка1").Props.Checked) = UCase("Да")) Then
            RunProj.GetObjFromUniqName("Окно1.Надпись1").Props.Forecolor = "желтый"
        End If
        ' This is a separate test, not an Else. Both tests read Checked afresh from the lookup.
        If returnBoolean(UCase(RunProj.GetObjFromUniqName("Окно1.Галочка1").Props.Checked) = UCase("Нет")) Then
            RunProj.GetObjFromUniqName("Окно1.Надпись1").Props.Forecolor = "174; 0; 0;"
        End If
        PS.Zavershit()
    End Sub

    Public Sub Окно10Галочка10_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Окно10Галочка10.Click
        If RunProj.isINITIALIZATED Then Exit Sub
        Dim PS As New PropertysSobyt(Окно10Галочка10.MyObj, e, Nothing, "Клик")
        RunProj.GetObjFromUniqName("Окно1.Аудио2").Props.Filenameplayed = "System\gas-brake.mp3"
        RunProj.GetObjFromUniqName("Окно1.Аудио2").Props.Playmovie()
        PS.Zavershit()
    End Sub
End Module

''' <summary>
''' Holds parallel string and index arrays. Each constructor fills only some fields, and any field
''' it skips stays Nothing.
''' </summary>
Public Structure MySplitStruct
    Dim splity As String()
    Dim texty As String()
    Dim indexy As Integer()
    Public Sub New(ByVal splits As String(), ByVal texts As String())
        Me.splity = splits
        Me.texty = texts
    End Sub
    ''' <summary>
    ''' The Boolean is never read; it only tells this overload apart from the two-array one. splity
    ''' stays Nothing, and indexy becomes the one-element array {0}.
    ''' </summary>
    Public Sub New(ByVal nennuzhnaya_peremennaya As Boolean, ByVal ParamArray texts As String())
        Me.texty = texts
        ReDim Me.indexy(0)
        Me.indexy(0) = 0
    End Sub
    Public Sub New(ByVal splits As String(), ByVal texts As String(), ByVal indexs As Integer())
        Me.splity = splits
        Me.texty = texts
        Me.indexy = indexs
    End Sub
    Public Sub New(ByVal texts As String)
        ReDim Me.splity(0)
        ' The Integer 0 is converted to the string "0", so splity becomes {"0"} next to the single
        ' text.
        Me.splity(0) = 0
        ReDim Me.texty(0)
        Me.texty(0) = texts
        ReDim Me.indexy(0)
        Me.indexy(0) = 0
    End Sub
End Structure
