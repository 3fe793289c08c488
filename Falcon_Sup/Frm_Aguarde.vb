''' <summary>
''' Janela de espera, mostrada enquanto um registro carrega.
''' </summary>
Public Class Frm_Aguarde
    Inherits Form

    Friend WithEvents lbl_Mensagem As New Label With {.Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleCenter}

    Public Sub New(ByVal pstrMensagem As String)
        Me.FormBorderStyle = FormBorderStyle.FixedToolWindow
        Me.ShowInTaskbar = False
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.ClientSize = New Size(360, 80)
        Me.Text = Clas_Main.Default_MessageBox_System
        lbl_Mensagem.Text = pstrMensagem
        Me.Controls.Add(lbl_Mensagem)
    End Sub

    Private Sub Frm_Aguarde_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        ' Quem mostra a janela segue trabalhando sem voltar ao laço de mensagens; ela se pinta já.
        If Me.Visible Then Me.Refresh()
    End Sub

End Class
