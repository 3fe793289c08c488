''' <summary>
''' Janela principal: o menu Cadastros abre as telas de cadastro, das quais ela é a dona.
''' </summary>
Public Class frm_Principal
    Inherits Form

    ''' <summary>
    ''' The main menu holds the single Cadastros drop-down.
    ''' </summary>
    Friend WithEvents mnu_Principal As New MenuStrip
    Friend WithEvents mnu_Cadastros As New ToolStripMenuItem("&Cadastros")
    Friend WithEvents mnu_Cadastro_TUC As New ToolStripMenuItem("&TUC")
    Friend WithEvents mnu_Cadastro_Tipo_Bem As New ToolStripMenuItem("Tipo do &Bem")
    Friend WithEvents mnu_Cadastro_Tabela_MCPSE As New ToolStripMenuItem("Tabelas &MCPSE")

    Public Sub New()
        Me.Text = "Falcon - Patrimônio"
        Me.ClientSize = New Size(800, 500)
        Me.StartPosition = FormStartPosition.CenterScreen
        ' The order here is the order of the drop-down, and the startup test expects the owned
        ' screens in this same order.
        mnu_Cadastros.DropDownItems.AddRange({mnu_Cadastro_TUC, mnu_Cadastro_Tipo_Bem, mnu_Cadastro_Tabela_MCPSE})
        mnu_Principal.Items.Add(mnu_Cadastros)
        ' This lets the startup test reach Cadastros as MainMenuStrip.Items(0).
        Me.MainMenuStrip = mnu_Principal
        Me.Controls.Add(mnu_Principal)
    End Sub

    Private Sub mnu_Cadastro_TUC_Click(sender As Object, e As EventArgs) Handles mnu_Cadastro_TUC.Click
        ' Each click builds a new screen, so two clicks open two copies. Show(Me) makes this
        ' window the owner, so the screen is listed in OwnedForms and closes with it.
        Call New frm_Cadastro_TUC().Show(Me)
    End Sub

    Private Sub mnu_Cadastro_Tipo_Bem_Click(sender As Object, e As EventArgs) Handles mnu_Cadastro_Tipo_Bem.Click
        Call New frm_Cadastro_Tipo_Bem().Show(Me)
    End Sub

    Private Sub mnu_Cadastro_Tabela_MCPSE_Click(sender As Object, e As EventArgs) Handles mnu_Cadastro_Tabela_MCPSE.Click
        Call New frm_Cadastro_Tabela_MCPSE().Show(Me)
    End Sub

End Class
