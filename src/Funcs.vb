''' <summary>
''' The helper functions that the event code calls.
''' </summary>
Public Module Funcs
    ''' <summary>The word in the program's language. The program is in Russian, so the word stays as it is.</summary>
    Public Function trans(ByVal word As String, ByVal b1 As Boolean, ByVal b2 As Boolean, ByVal b3 As Boolean, ByVal b4 As Boolean) As String
        Return word
    End Function

    ''' <summary>True for "Да" in any letter case.</summary>
    Public Function DaOrNet(ByVal text As String) As Boolean
        Return UCase(text) = UCase(trans("Да", False, False, False, False))
    End Function

    Public Function returnBoolean(ByVal value As Object) As Boolean
        Return CBool(value)
    End Function

    ''' <summary>The number in a text: "82" gives 82, "" gives 0.</summary>
    Public Function ToDouble(ByVal value As Object) As Double
        Return Val(value)
    End Function

    ''' <summary>True to refuse the key: the time-circuit boxes take digits and control keys only.</summary>
    Public Function TextBoxAllow(ByVal sender As Object, ByVal e As KeyPressEventArgs) As Boolean
        Return Not (Char.IsDigit(e.KeyChar) OrElse Char.IsControl(e.KeyChar))
    End Function
End Module
