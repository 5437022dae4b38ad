''' <summary>
''' The properties of one object, in the program's own words: "Да"/"Нет" for yes and no, colours
''' as "R; G; B;", pictures as paths in the program's folder.
''' </summary>
Public Class Props
    Private ReadOnly Obj As RunObj
    Private imagePath, backgroundPath As String
    ''' <summary>
    ''' No member of Props changes this count; the tick handlers compare it as text with 5, 8 or 10
    ''' and set it back to 0.
    ''' </summary>
    Public IntervalCount As Integer
    Public MainForm, ForbidClose As String
    Public Filenameplayed As String
    ''' <summary>
    ''' Only Playmovie and Stopmovie keep this in step with the sound; assigning it directly starts
    ''' or stops nothing.
    ''' </summary>
    Public Played As String = "Нет"

    Public Sub New(ByVal obj As RunObj)
        Me.Obj = obj
    End Sub

    Private ReadOnly Property Control As Control
        Get
            Return Obj.Control
        End Get
    End Property

    ''' <summary>
    ''' Handlers assign a Double here, which VB rounds to Integer, so 100 minus 6 gives 94.
    ''' </summary>
    Public Property X As Integer
        Get
            Return Control.Left
        End Get
        Set(ByVal value As Integer)
            Control.Left = value
        End Set
    End Property

    Public Property Text As String
        Get
            Return Control.Text
        End Get
        Set(ByVal value As String)
            ' Setting a TextBox's Text raises TextChanged again, so a handler writing "9999" runs
            ' once more and stops because the length is then 4.
            Control.Text = value
        End Set
    End Property

    Public ReadOnly Property Charslength As Integer
        Get
            ' Len of Nothing gives 0, so an empty control reads 0.
            Return Len(Text)
        End Get
    End Property

    Public Property Image As String
        Get
            Return imagePath
        End Get
        Set(ByVal value As String)
            ' The path is stored before loading, so if loading throws, the getter already returns
            ' the new path.
            imagePath = value
            CType(Control, PictureBox).Image = LoadPicture(value)
        End Set
    End Property

    Public Property Backgroundimage As String
        Get
            Return backgroundPath
        End Get
        Set(ByVal value As String)
            backgroundPath = value
            Control.BackgroundImage = LoadPicture(value)
        End Set
    End Property

    Public Property Visible As String
        Get
            Return DaNet(Control.Visible)
        End Get
        Set(ByVal value As String)
            ' Any value other than "Да", in any letter case, hides the control.
            Control.Visible = DaOrNet(value)
        End Set
    End Property

    Public Property Enabled As String
        Get
            Return DaNet(Control.Enabled)
        End Get
        Set(ByVal value As String)
            Control.Enabled = DaOrNet(value)
        End Set
    End Property

    Public Property Checked As String
        Get
            Return DaNet(CType(Control, CheckBox).Checked)
        End Get
        Set(ByVal value As String)
            CType(Control, CheckBox).Checked = DaOrNet(value)
        End Set
    End Property

    Public Property Backcolor As String
        Get
            ' Alpha is dropped, so a colour set from "21; 21; 21;" reads back as that same text.
            Return ColorText(Control.BackColor)
        End Get
        Set(ByVal value As String)
            Control.BackColor = TextColor(value)
        End Set
    End Property

    Public Property Forecolor As String
        Get
            Return ColorText(Control.ForeColor)
        End Get
        Set(ByVal value As String)
            Control.ForeColor = TextColor(value)
        End Set
    End Property

    Public Property Interval As Integer
        Get
            Return CType(Obj.Control, Timer).Interval
        End Get
        Set(ByVal value As Integer)
            CType(Obj.Control, Timer).Interval = value
        End Set
    End Property

    Public Sub Start()
        CType(Obj.Control, Timer).Start()
    End Sub

    Public Sub [Stop]()
        CType(Obj.Control, Timer).Stop()
    End Sub

    Public Sub Playmovie()
        ' Played becomes "Да" before Sound.Play runs, even if that call throws.
        Played = "Да"
        Sound.Play(Obj.UniqName, Filenameplayed)
    End Sub

    Public Sub Stopmovie()
        Played = "Нет"
        Sound.Stop(Obj.UniqName, Filenameplayed)
    End Sub

    ''' <summary>A message box; buttons "ок" gives OK, icon "информационное" the information icon.</summary>
    Public Sub Showmessage(ByVal text As String, ByVal buttons As String, ByVal icon As String, ByVal title As String)
        ' The buttons argument is not read; the box always shows OK.
        MessageBox.Show(text, title, MessageBoxButtons.OK, If(UCase(icon) = UCase("информационное"), MessageBoxIcon.Information, MessageBoxIcon.None))
    End Sub

    Private Shared Function DaNet(ByVal value As Boolean) As String
        Return If(value, "Да", "Нет")
    End Function

    ''' <summary>The picture in the file at path, a path in the program's folder written with backslashes.</summary>
    Private Shared Function LoadPicture(ByVal path As String) As Image
        ' Backslashes become the platform separator before the path is joined to the program's
        ' base folder.
        Return Drawing.Image.FromFile(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, path.Replace("\"c, IO.Path.DirectorySeparatorChar)))
    End Function

    Private Shared Function ColorText(ByVal c As Color) As String
        Return c.R & "; " & c.G & "; " & c.B & ";"
    End Function

    ''' <summary>"R; G; B;" or the word "желтый".</summary>
    Private Shared Function TextColor(ByVal text As String) As Color
        If UCase(text) = UCase("желтый") Then Return Color.Yellow
        ' "21; 21; 21;" splits into "21", " 21", " 21" and ""; CInt accepts the spaces, while
        ' fewer than three parts or a value above 255 throws.
        Dim parts = text.Split(";"c)
        Return Color.FromArgb(CInt(parts(0)), CInt(parts(1)), CInt(parts(2)))
    End Function
End Class
