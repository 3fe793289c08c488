''' <summary>
''' Drives the shared cadastro rules through real forms and the test database. Each UI test runs on
''' the single window thread through Tela.Na_Tela and gets its form from Tela.Abrir, which first
''' builds a fresh main window over emptied MCPSE tables. The button test calls
''' modPrincipal.Regras_Botoes_Cadastro_Padrao directly to check the Novo/Cancelar toggle and what a
''' Pesquisar with a given id enables. The other tests cover the missing-field message from
''' Clas_Main.TestarCampos, Clas_Main.Verifica_Registro_Em_Uso following foreign keys, quotes and
''' LIKE-style characters being stored and filtered as plain text, and a server error being reported
''' without leaving a row or an open transaction.
''' </summary>
Public Class RegrasTest

    <Fact>
    Public Sub Regras_Botoes_Novo_Cancelar_Excluir_E_Pesquisar()
        Tela.Na_Tela(Sub()
            Dim lTela = Tela.Abrir(Of frm_Cadastro_TUC)(Function(p) p.mnu_Cadastro_TUC)
            ' Enabled flags in a fixed order (Novo, Salvar, Excluir, Pesquisar, Fechar, txt_Id);
            ' every expected array below follows this six-element order.
            Dim lEstado = Function() {lTela.tsb_Novo.Enabled, lTela.tsb_Salvar.Enabled, lTela.tsb_Excluir.Enabled, lTela.tsb_Pesquisar.Enabled, lTela.tsb_Fechar.Enabled, lTela.txt_Id.Enabled}
            ' Sets the id box, then applies the shared rule for the Pesquisar action; the expected
            ' states below follow from the id text: 5 enables everything, 0 returns to the opening
            ' state.
            Dim lPesquisar = Sub(pId As String)
                                 lTela.txt_Id.Text = pId
                                 modPrincipal.Regras_Botoes_Cadastro_Padrao(lTela, "Pesquisar", lTela.tsb_Novo, lTela.tsb_Salvar, lTela.tsb_Excluir, lTela.tsb_Pesquisar, lTela.tsb_Fechar, lTela.txt_Id, lTela.chk_Ativo)
                             End Sub

            ' Ao abrir, como depois de excluir: nada a salvar nem a excluir.
            Assert.Equal({True, False, False, True, True, True}, lEstado())
            ' Leftover description text and an unchecked Ativo let the first Novo click prove that
            ' it clears the description and re-checks Ativo.
            lTela.txt_Descricao.Text = "resto"
            lTela.chk_Ativo.Checked = False
            ' The first click enters insert mode: only Novo (relabelled Cancelar) and Salvar stay
            ' enabled, and the id is reset to 0.
            lTela.tsb_Novo.PerformClick()
            Assert.Equal({True, True, False, False, False, False}, lEstado())
            Assert.Equal({"&Cancelar", "0", ""}, {lTela.tsb_Novo.Text, lTela.txt_Id.Text, lTela.txt_Descricao.Text})
            Assert.True(lTela.chk_Ativo.Checked)
            ' The second click acts as Cancelar and must restore exactly the opening state and the
            ' Novo caption.
            lTela.tsb_Novo.PerformClick()
            Assert.Equal({True, False, False, True, True, True}, lEstado())
            Assert.Equal("&Novo", lTela.tsb_Novo.Text)

            lPesquisar("5")
            Assert.Equal({True, True, True, True, True, True}, lEstado())
            lPesquisar("0")
            Assert.Equal({True, False, False, True, True, True}, lEstado())
            ' An empty id keeps the opening button states but also disables txt_Id itself, unlike
            ' id 0.
            lPesquisar("")
            Assert.Equal({True, False, False, True, True, False}, lEstado())
        End Sub)
    End Sub

    <Fact>
    Public Sub TestarCampos_Nomeia_Cada_Campo_Vazio()
        ' AccessibleDescription supplies the field name used in the message; the second box holds
        ' only spaces, so blank text counts as empty, and the third has no text at all.
        Dim lCaixas = {New TextBox With {.AccessibleDescription = "Código", .Text = "1"}, New TextBox With {.AccessibleDescription = "Sigla", .Text = "  "}, New TextBox With {.AccessibleDescription = "Descrição"}}

        ' Names come out in array order, each on its own CRLF-prefixed line after the heading; the
        ' filled first box is skipped.
        Assert.Equal("Preencha o(s) campo(s) obrigatório(s):" & vbCrLf & "- Sigla" & vbCrLf & "- Descrição", Clas_Main.TestarCampos(lCaixas))
        lCaixas(1).Text = "S"
        lCaixas(2).Text = "D"
        ' With every box filled the result is the empty string, meaning no field is missing.
        Assert.Equal("", Clas_Main.TestarCampos(lCaixas))
    End Sub

    <Fact>
    Public Sub Em_Uso_Segue_As_Chaves_Estrangeiras()
        Tela.Na_Tela(Sub()
            ' No form is opened by menu here, so Principal is called directly to get the emptied
            ' tables.
            Tela.Principal()
            Dim lUsada = Tela.Tuc("U", "Usada")
            Dim lLivre = Tela.Tuc("L", "Livre")
            ' This tipo_bem row references lUsada through id_tuc, which is what makes that TUC
            ' count as in use.
            Dim lBem = Tela.Inserir("INSERT INTO mcpse_nss.tipo_bem (id_aneel, descricao, id_tuc, id_aneel_tuc, ds_tuc) VALUES ('B', 'Bem', " & lUsada & ", 'U', 'Usada')")

            Assert.True(Clas_Main.Verifica_Registro_Em_Uso("mcpse_nss", "tuc", lUsada, Nothing))
            Assert.False(Clas_Main.Verifica_Registro_Em_Uso("mcpse_nss", "tuc", lLivre, Nothing))
            Assert.False(Clas_Main.Verifica_Registro_Em_Uso("mcpse_nss", "tuc", 0, Nothing))
            ' Nenhuma tabela aponta para tipo_bem.
            Assert.False(Clas_Main.Verifica_Registro_Em_Uso("mcpse_nss", "tipo_bem", lBem, Nothing))
        End Sub)
    End Sub

    <Fact>
    Public Sub Aspas_Gravam_Como_Digitadas_E_Filtram_Como_Texto()
        Tela.Na_Tela(Sub()
            Dim lTela = Tela.Abrir(Of frm_Cadastro_TUC)(Function(p) p.mnu_Cadastro_TUC)
            Tela.Tuc("P", "Poste")
            lTela.tsb_Novo.PerformClick()
            ' The apostrophe, backslash and percent sign are all characters with special meaning
            ' in SQL string literals or LIKE patterns.
            lTela.txt_Id_Aneel.Text = "d'"
            lTela.txt_Descricao.Text = "Caixa d'Água \ 50%"
            Tela.Responder(DialogResult.OK, Sub() lTela.tsb_Salvar.PerformClick())
            ' Both values must come back exactly as typed, except that the code is stored
            ' upper-cased.
            Assert.Equal({"D'", "Caixa d'Água \ 50%"}, {Tela.Valor("SELECT id_aneel FROM mcpse_nss.tuc WHERE id = " & lTela.txt_Id.Text), Tela.Valor("SELECT descricao FROM mcpse_nss.tuc WHERE id = " & lTela.txt_Id.Text)})

            lTela.tsb_Pesquisar.PerformClick()
            Dim lPesquisa = Tela.Aberto(Of Frm_Pesquisa_Simples)(lTela)
            Dim lFiltro = lPesquisa.Controls.OfType(Of TextBox).Single
            Dim lGrid = lPesquisa.Controls.OfType(Of DataGridView).Single
            ' Lower-case 'á' finds 'Água', so the filter ignores case; the apostrophe must not
            ' break the query.
            lFiltro.Text = "d'á"
            Assert.Equal(1, lGrid.Rows.Count)
            ' A quote-and-OR string must be matched as literal text, finding no rows rather than
            ' both TUCs.
            lFiltro.Text = "' OR '1'='1"
            Assert.Equal(0, lGrid.Rows.Count)
        End Sub)
    End Sub

    <Fact>
    Public Sub Erro_Do_Servidor_Mostra_A_Mensagem_E_Desfaz()
        Tela.Na_Tela(Sub()
            Dim lTela = Tela.Abrir(Of frm_Cadastro_Tipo_Bem)(Function(p) p.mnu_Cadastro_Tipo_Bem)
            lTela.tsb_Novo.PerformClick()
            lTela.txt_Id_Aneel.Text = "B"
            lTela.txt_Descricao.Text = "Bem"
            ' An id_tuc with no matching TUC row makes the insert fail on the server's foreign
            ' key.
            lTela.txt_Id_Tuc.Text = "999999"
            lTela.txt_Id_Aneel_Tuc.Text = "X"
            lTela.txt_Ds_Tuc.Text = "Sem TUC"

            ' Exactly one message box is expected; its text is the server error prefixed with
            ' 'Erro: '.
            Dim lMensagem = Tela.Responder(DialogResult.OK, Sub() lTela.tsb_Salvar.PerformClick()).Single
            Assert.StartsWith("Erro: ", lMensagem)
            Assert.Contains("foreign key", lMensagem)
            ' The form stays on id 0 and no tipo_bem row is left behind.
            Assert.Equal("0", lTela.txt_Id.Text)
            Assert.Equal(0L, Tela.Valor("SELECT COUNT(*) FROM mcpse_nss.tipo_bem"))
            ' @@in_transaction at 0 shows that no transaction is left open on the shared
            ' connection.
            Assert.Equal(0L, CLng(Tela.Valor("SELECT @@in_transaction")))
        End Sub)
    End Sub

End Class
