''' <summary>
''' Rotinas comuns dos formulários.
''' </summary>
Public Module Mod_Head

    ''' <summary>
    ''' Esvazia as caixas de texto do controle e dos controles dentro dele, e desmarca as caixas de
    ''' seleção.
    ''' </summary>
    Public Sub Form_Clear(ByVal pControle As Control)
        For Each lControle As Control In pControle.Controls
            If TypeOf lControle Is TextBox Then lControle.Text = ""
            If TypeOf lControle Is CheckBox Then DirectCast(lControle, CheckBox).Checked = False
            Form_Clear(lControle)
        Next
    End Sub

    ''' <summary>
    ''' Deixa passar dígitos, teclas de controle e os caracteres de pstrPermitidos; qualquer outra
    ''' tecla vira o caractere nulo.
    ''' </summary>
    Public Sub Integer_Only(ByRef pKeyChar As Char, ByVal pstrPermitidos As String)
        If Not (Char.IsDigit(pKeyChar) OrElse Char.IsControl(pKeyChar) OrElse pstrPermitidos.Contains(pKeyChar)) Then pKeyChar = ControlChars.NullChar
    End Sub

End Module
