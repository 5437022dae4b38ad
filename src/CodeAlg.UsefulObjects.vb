' Applies the shared window rules to the Полезные_объекты form: it ends the application when
' flagged as the main form, and otherwise it is hidden rather than closed.
Partial Module CodeAlg
    ''' <summary>
    ''' Declared WithEvents so that the Handles clauses below attach to whatever runF is assigned
    ''' here.
    ''' </summary>
    Public WithEvents _Полезные_объекты0_Полезные_объекты0 As runF
    '--------------------------------------------------------------------
    Sub _Полезные_объекты0_Полезные_объекты0_DisposedEnd(ByVal sender As Object, ByVal e As System.EventArgs) Handles _Полезные_объекты0_Полезные_объекты0.Disposed
        ' isCLOSING is set before Application.Exit so that the FormClosing handlers of the other
        ' open forms let the exit through instead of cancelling it.
        If DaOrNet(_Полезные_объекты0_Полезные_объекты0.Props.MainForm) Then proj.isCLOSING = True : Application.Exit()
    End Sub
    '--------------------------------------------------------------------
    Sub _Полезные_объекты0_Полезные_объекты0_FormClosingNado(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles _Полезные_объекты0_Полезные_объекты0.FormClosing
        If DaOrNet(_Полезные_объекты0_Полезные_объекты0.Props.ForbidClose) Then
            e.Cancel = True
        Else
            ' The main form, or any form closing during an exit already under way, hides itself
            ' and ends the application.
            If UCase(_Полезные_объекты0_Полезные_объекты0.Props.MainForm) = UCase(trans("Да", False, False, False, False)) Or proj.isCLOSING Then
                _Полезные_объекты0_Полезные_объекты0.Hide()
                Application.Exit()
            Else
                ' Other forms cancel the close and only hide, so the runF object stays alive and
                ' can be shown again.
                e.Cancel = True
                _Полезные_объекты0_Полезные_объекты0.Hide()
            End If
        End If
    End Sub
    '--------------------------------------------------------------------
End Module
