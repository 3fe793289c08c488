' Opens a registration window, owned by the calling form, chosen by the clicked control's name.
Imports System.Windows.Forms

Module modPadPesq

    Public Sub btn_Cadastro_Sub_Tabelas_Click(ByRef pForm As Form, ByRef sender As Object)
        'Instancio a classe de cadastros
        Select Case sender.Name
            ' Any other control name opens nothing.
            Case "btn_Cadastro_Tuc"
                Dim frm As New frm_Cadastro_TUC("")
                frm.Show(pForm)
        End Select

    End Sub

End Module
