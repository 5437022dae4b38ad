''' <summary>
''' An object of the project: its unique name ("Форма.Объект"), its control, timer or Nothing
''' (a sound object, a message object), and its properties.
''' </summary>
Public Class RunObj
    Public UniqName As String
    Public ReadOnly Control As Object
    Public ReadOnly Props As Props

    Public Sub New(ByVal control As Object)
        Me.Control = control
        Props = New Props(Me)
    End Sub
End Class

''' <summary>
''' The running project: the registry of its objects by unique name.
''' </summary>
Public Class RunProj
    ''' <summary>True while the start builds the forms; every handler exits then.</summary>
    Public Shared isINITIALIZATED As Boolean
    Private Shared ReadOnly Objects As New Dictionary(Of String, RunObj)
    ''' <summary>Set once the main form is gone, so that no other form cancels the exit.</summary>
    Public isCLOSING As Boolean

    Public Shared Sub Register(ByVal uniqName As String, ByVal obj As RunObj)
        obj.UniqName = uniqName
        Objects(uniqName) = obj
    End Sub

    Public Shared Function GetObjFromUniqName(ByVal uniqName As String) As RunObj
        Return Objects(uniqName)
    End Function
End Class

''' <summary>
''' The event under way: opened at the start of a handler with the object it belongs to, ended by
''' Zavershit at its end.
''' </summary>
Public Class PropertysSobyt
    Public ReadOnly Obj As RunObj, Args As EventArgs, Name As String
    Public Zavershen As Boolean

    Public Sub New(ByVal obj As RunObj, ByVal e As EventArgs, ByVal extra As Object, ByVal name As String)
        Me.Obj = obj
        Args = e
        Me.Name = name
    End Sub

    Public Sub Zavershit()
        Zavershen = True
    End Sub
End Class

Public Class runF
    Inherits Form
    Public ReadOnly MyObj As New RunObj(Me)
    Public ReadOnly Props As Props = MyObj.Props
    Private inClosing As Boolean

    ''' <summary>
    ''' Application.Exit raises FormClosing again on each open form; a handler that calls it would
    ''' call itself, so the closing already under way is not raised a second time.
    ''' </summary>
    Protected Overrides Sub OnFormClosing(ByVal e As FormClosingEventArgs)
        If inClosing Then Exit Sub
        inClosing = True
        Try
            MyBase.OnFormClosing(e)
        Finally
            inClosing = False
        End Try
    End Sub
End Class

Public Class runB
    Inherits Button
    Public ReadOnly MyObj As New RunObj(Me)
    Public ReadOnly Props As Props = MyObj.Props
End Class

Public Class runT
    Inherits TextBox
    Public ReadOnly MyObj As New RunObj(Me)
    Public ReadOnly Props As Props = MyObj.Props
End Class

Public Class runPb
    Inherits PictureBox
    Public ReadOnly MyObj As New RunObj(Me)
    Public ReadOnly Props As Props = MyObj.Props
End Class

Public Class runCB
    Inherits CheckBox
    Public ReadOnly MyObj As New RunObj(Me)
    Public ReadOnly Props As Props = MyObj.Props
End Class

Public Class runTm
    Inherits Timer
    Public ReadOnly MyObj As New RunObj(Me)
    Public ReadOnly Props As Props = MyObj.Props
End Class
