''' <summary>
''' Checks startup: Iniciar returns the main window, sets the current user to the Windows user name
''' and leaves a working connection. Clicking each Cadastros item then opens one owned screen.
''' </summary>
Public Class InicioTest

    <Fact>
    Public Sub J0_Inicio_Abre_Conexao_Usuario_E_Menu_Das_Telas()
        Tela.Na_Tela(Sub()
            Dim lPrincipal As Form = modPrincipal.Iniciar()
            lPrincipal.Show()

            Assert.Equal(Environment.UserName, Clas_Main.Usuario.Name)
            Assert.Equal(1, Tela.Valor("SELECT 1"))
            Dim lMenu As ToolStripMenuItem = lPrincipal.MainMenuStrip.Items(0)
            For Each lItem As ToolStripItem In lMenu.DropDownItems
                lItem.PerformClick()
            Next
            ' Each screen opens once per click and in menu order.
            Assert.Equal({"frm_Cadastro_TUC", "frm_Cadastro_Tipo_Bem", "frm_Cadastro_Tabela_MCPSE"}, lPrincipal.OwnedForms.Select(Function(f) f.GetType.Name))
            lPrincipal.Close()
        End Sub)
    End Sub

End Class
