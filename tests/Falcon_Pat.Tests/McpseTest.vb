''' <summary>
''' Runs the MCPSE screens against the real database. The list screen opens a dynamic screen for the
''' chosen table, and on the fases table a full cycle of save, edit, reload, search, audit and
''' delete is run. The checks read the tables directly.
''' </summary>
Public Class McpseTest

    <Fact>
    Public Sub J13_Lista_As_Tabelas_E_Abre_A_Escolhida()
        Tela.Na_Tela(Sub()
            Dim lTela = Tela.Abrir(Of frm_Cadastro_Tabela_MCPSE)(Function(p) p.mnu_Cadastro_Tabela_MCPSE)
            Dim lGrid = lTela.dwg_Tabelas

            ' Sorting the "table=description" pairs makes the check independent of the grid's row
            ' order.
            Assert.Equal({"fases=Número de Fases", "material=Material", "tensao=Tensão"}, lGrid.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells("Tabela").Value & "=" & r.Cells("Descrição").Value).OrderBy(Function(t) t))
            Dim lLinha = lGrid.Rows.Cast(Of DataGridViewRow).First(Function(r) r.Cells("Tabela").Value = "material")
            ' Setting both the current cell and the selection makes the double-click act on the
            ' material row.
            lGrid.CurrentCell = lLinha.Cells(0)
            lLinha.Selected = True
            Tela.Disparar(lGrid, "DoubleClick")
            Assert.Equal("Material", Tela.Aberto(Of frm_Cadastro_Dinamico)(lTela).Text)
        End Sub)
    End Sub

    <Fact>
    Public Sub J14_Cadastro_Dinamico_Grava_Localiza_E_Exclui_Na_Tabela()
        Tela.Na_Tela(Sub()
            Dim lPrincipal = Tela.Principal()
            ' The screen is built directly for the fases table, and its title comes from that
            ' table's comment.
            Dim lTela As New frm_Cadastro_Dinamico("", "fases")
            lTela.Show(lPrincipal)
            Assert.Equal("Número de Fases", lTela.Text)

            lTela.tsb_Novo.PerformClick()
            lTela.txt_Id_Aneel.Text = "tri"
            lTela.txt_Descricao.Text = "Trifásico"
            Assert.Equal({"Registro salvo com sucesso."}, Tela.Responder(DialogResult.OK, Sub() lTela.tsb_Salvar.PerformClick()))
            Dim lId = lTela.txt_Id.Text
            ' The text was typed as "tri" but is stored as "TRI". The save also fills dt_cadastro
            ' and ds_usuario with the current user.
            Assert.Equal(1L, Tela.Valor("SELECT COUNT(*) FROM mcpse_nss.fases WHERE id = " & lId & " AND id_aneel = 'TRI' AND descricao = 'Trifásico' AND dt_cadastro IS NOT NULL AND ds_usuario = '" & Environment.UserName & "'"))

            lTela.txt_Descricao.Text = "Três fases"
            Tela.Responder(DialogResult.OK, Sub() lTela.tsb_Salvar.PerformClick())
            ' Typing 0 first makes the id box change, so typing the id again reads the row back
            ' from the database and shows the edited description.
            Tela.Digitar(lTela.txt_Id, "0")
            Tela.Digitar(lTela.txt_Id, lId)
            Assert.Equal("Três fases", lTela.txt_Descricao.Text)

            ' F3 opens the search titled with the table comment, and choosing row 0 returns the
            ' saved id.
            Tela.Tecla(lTela.txt_Id, Keys.F3)
            Assert.Equal("Número de Fases", Tela.Aberto(Of Frm_Pesquisa_Simples)(lTela).Text)
            Tela.Escolher(lTela, 0)
            Assert.Equal(lId, lTela.txt_Id.Text)
            ' Exactly one dialog answers the status-bar double-click, and its text carries the
            ' record id.
            Assert.Contains("Código: " & lId, Tela.Responder(DialogResult.OK, Sub() Tela.Disparar(lTela.ss_Barra_Situacao, "DoubleClick")).Single)

            Tela.Responder(DialogResult.Yes, Sub() lTela.tsb_Excluir.PerformClick())
            ' After deleting the only row, the table is left empty.
            Assert.Equal(0L, Tela.Valor("SELECT COUNT(*) FROM mcpse_nss.fases"))
        End Sub)
    End Sub

End Class
