''' <summary>
''' Exercises the tipo_bem form end to end: creating, editing, reloading and deleting a record,
''' loading the linked TUC by search, by id and by arrow buttons, and choosing attribute tables from
''' their search and add buttons. Each test runs on the window thread through Tela.Na_Tela and opens
''' the form from the main menu, which first empties the MCPSE tables. It then seeds TUC or tipo_bem
''' rows straight into the database with Tela.Tuc and Tela.Inserir. Finally it drives buttons, keys
''' and focus events and checks both the form's boxes and the stored columns.
''' </summary>
Public Class TipoBemTest

    ''' <summary>
    ''' Returns the three TUC boxes in a fixed order (id, code, description) so that tests can
    ''' compare them as one array.
    ''' </summary>
    Private Function Caixas_Tuc(pTela As frm_Cadastro_Tipo_Bem) As String()
        Return {pTela.txt_Id_Tuc.Text, pTela.txt_Id_Aneel_Tuc.Text, pTela.txt_Ds_Tuc.Text}
    End Function

    <Fact>
    Public Sub J8_Novo_Editar_Localizar_E_Excluir_Tipo_Do_Bem()
        Tela.Na_Tela(Sub()
            Dim lTela = Tela.Abrir(Of frm_Cadastro_Tipo_Bem)(Function(p) p.mnu_Cadastro_Tipo_Bem)
            ' Inserted after the form opens, because opening it empties the tables.
            Dim lTuc = Tela.Tuc("T1", "Poste")

            lTela.tsb_Novo.PerformClick()
            lTela.txt_Id_Aneel.Text = "tb"
            lTela.txt_Descricao.Text = "Bem"
            ' Digitar fires GotFocus and LostFocus, so the form loads the TUC's code and
            ' description from the id; the save below stores them as T1 and Poste.
            Tela.Digitar(lTela.txt_Id_Tuc, lTuc)
            lTela.txt_Nome_Tabela_A2.Text = "tensao"
            Assert.Equal({"Registro salvo com sucesso."}, Tela.Responder(DialogResult.OK, Sub() lTela.tsb_Salvar.PerformClick()))
            Dim lId = lTela.txt_Id.Text
            ' One query checks every column at once: code upper-cased to TB, TUC fields copied,
            ' only tb_a2 set, and audit columns filled with the current Windows user name.
            Assert.Equal(1L, Tela.Valor("SELECT COUNT(*) FROM mcpse_nss.tipo_bem WHERE id = " & lId & " AND id_aneel = 'TB' AND id_tuc = " & lTuc & " AND id_aneel_tuc = 'T1' AND ds_tuc = 'Poste' AND tb_a2 = 'tensao' AND tb_a3 IS NULL AND dt_cadastro IS NOT NULL AND ds_usuario = '" & Environment.UserName & "'"))

            lTela.txt_Descricao.Text = "Bem editado"
            ' Ctrl+S saves again while txt_Id holds the saved id, so the row is changed in place.
            Tela.Responder(DialogResult.OK, Sub() Tela.Tecla(lTela, Keys.Control Or Keys.S))
            Assert.Equal("Bem editado", Tela.Valor("SELECT descricao FROM mcpse_nss.tipo_bem WHERE id = " & lId))

            ' Ctrl+N clears the form, so Pesquisar_Ultimo has to reload every box, the TUC ones
            ' included, from the database.
            Tela.Tecla(lTela, Keys.Control Or Keys.N)
            lTela.tsb_Pesquisar_Ultimo.PerformClick()
            Assert.Equal({lId, "TB", "Bem editado"}, {lTela.txt_Id.Text, lTela.txt_Id_Aneel.Text, lTela.txt_Descricao.Text})
            Assert.Equal({lTuc.ToString, "T1", "Poste"}, Caixas_Tuc(lTela))
            ' Double-clicking the status bar shows one audit box whose text includes the table
            ' name and the id.
            Assert.Contains("tipo_bem - Código: " & lId, Tela.Responder(DialogResult.OK, Sub() Tela.Disparar(lTela.ss_Barra_Situacao, "DoubleClick")).Single)

            ' Yes answers both the confirmation and the success box; with nothing referencing a
            ' tipo_bem, the row is deleted outright.
            Assert.Equal({"Deseja excluir o registro selecionado?", "Registro excluído com sucesso!"}, Tela.Responder(DialogResult.Yes, Sub() lTela.tsb_Excluir.PerformClick()))
            Assert.Equal(0L, Tela.Valor("SELECT COUNT(*) FROM mcpse_nss.tipo_bem"))

            ' A row inserted without dt_cadastro shows the fallback date 01/01/1900 in the status
            ' bar.
            Tela.Digitar(lTela.txt_Id, Tela.Inserir("INSERT INTO mcpse_nss.tipo_bem (id_aneel, descricao, id_tuc, id_aneel_tuc, ds_tuc) VALUES ('SD', 'Sem data', " & lTuc & ", 'T1', 'Poste')"))
            Assert.Equal("Cadastrado em: 01/01/1900", lTela.tssl_Data_Cadastro.Text)
        End Sub)
    End Sub

    <Fact>
    Public Sub J9_Tuc_Pela_Pesquisa_Pelo_Id_E_Pelas_Setas()
        Tela.Na_Tela(Sub()
            Dim lTela = Tela.Abrir(Of frm_Cadastro_Tipo_Bem)(Function(p) p.mnu_Cadastro_Tipo_Bem)
            Dim lPoste = Tela.Tuc("P", "Poste")
            Dim lCruzeta = Tela.Tuc("C", "Cruzeta")

            lTela.btn_Localiza_Tuc.PerformClick()
            ' Row 1 of the search grid is expected to be Cruzeta, the second TUC inserted.
            Tela.Escolher(lTela, 1)
            Assert.Equal({lCruzeta.ToString, "C", "Cruzeta"}, Caixas_Tuc(lTela))

            ' Exactly one search remains afterwards, so the earlier one was closed when its row
            ' was chosen.
            Tela.Tecla(lTela.txt_Id_Tuc, Keys.F3)
            Assert.Single(lTela.OwnedForms.OfType(Of Frm_Pesquisa_Simples))

            Tela.Digitar(lTela.txt_Id_Tuc, lPoste)
            Assert.Equal({lPoste.ToString, "P", "Poste"}, Caixas_Tuc(lTela))
            ' An id 10 past the last TUC is taken as absent: the form warns and resets the boxes
            ' to 0 and empty strings.
            Assert.Equal({"Registro inválido, tente outro!"}, Tela.Responder(DialogResult.OK, Sub() Tela.Digitar(lTela.txt_Id_Tuc, lCruzeta + 10)))
            Assert.Equal({"0", "", ""}, Caixas_Tuc(lTela))

            ' Starting from TUC id 0, Próximo lands on Poste; Último, Anterior and Primeiro then
            ' walk the two rows.
            lTela.btn_Reg_Prox_Tuc.PerformClick()
            Assert.Equal("Poste", lTela.txt_Ds_Tuc.Text)
            lTela.btn_Reg_Ult_Tuc.PerformClick()
            Assert.Equal("Cruzeta", lTela.txt_Ds_Tuc.Text)
            lTela.btn_Reg_Ant_Tuc.PerformClick()
            Assert.Equal("Poste", lTela.txt_Ds_Tuc.Text)
            lTela.btn_Reg_Pri_Tuc.PerformClick()
            Assert.Equal(lPoste.ToString, lTela.txt_Id_Tuc.Text)
        End Sub)
    End Sub

    <Fact>
    Public Sub J10_Mais_Da_Tuc_Abre_O_Cadastro_De_Tuc()
        Tela.Na_Tela(Sub()
            Dim lTela = Tela.Abrir(Of frm_Cadastro_Tipo_Bem)(Function(p) p.mnu_Cadastro_Tipo_Bem)

            ' The TUC add button opens the TUC form owned by this one.
            lTela.btn_Cadastro_Tuc.PerformClick()
            Assert.True(Tela.Aberto(Of frm_Cadastro_TUC)(lTela).Visible)
        End Sub)
    End Sub

    <Fact>
    Public Sub J11_Tabelas_De_Atributos_Pela_Pesquisa_E_Ao_Carregar()
        Tela.Na_Tela(Sub()
            Dim lTela = Tela.Abrir(Of frm_Cadastro_Tipo_Bem)(Function(p) p.mnu_Cadastro_Tipo_Bem)
            Dim lTuc = Tela.Tuc("T", "Tuc")
            ' A stored record with only tb_a2 and tb_a6 set, which Pesquisar_Primeiro loads below.
            Tela.Inserir("INSERT INTO mcpse_nss.tipo_bem (id_aneel, descricao, id_tuc, id_aneel_tuc, ds_tuc, tb_a2, tb_a6) VALUES ('B', 'Bem', " & lTuc & ", 'T', 'Tuc', 'fases', 'material')")

            lTela.btn_Localiza_Tabela_A3.PerformClick()
            Dim lPesquisa = Tela.Aberto(Of Frm_Pesquisa_Simples)(lTela)
            Dim lGrid = lPesquisa.Controls.OfType(Of DataGridView).Single
            ' Rows are sorted here because the grid's order is not asserted; each entry pairs a
            ' table name with its description.
            Dim lTabelas = lGrid.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells(0).Value & "=" & r.Cells(1).Value).OrderBy(Function(t) t)
            Assert.Equal({"fases=Número de Fases", "material=Material", "tensao=Tensão"}, lTabelas)
            ' Finds tensao's row index instead of assuming its position.
            Tela.Escolher(lTela, lGrid.Rows.Cast(Of DataGridViewRow).First(Function(r) r.Cells(0).Value = "tensao").Index)
            Assert.Equal({"tensao", "Tensão"}, {lTela.txt_Nome_Tabela_A3.Text, lTela.txt_Descritivo_Tabela_A3.Text})

            lTela.tsb_Pesquisar_Primeiro.PerformClick()
            ' Loading the record fills only the A2 and A6 descriptions and clears A3, which the
            ' search had set to Tensão.
            Assert.Equal({"Número de Fases", "", "", "", "Material"}, {lTela.txt_Descritivo_Tabela_A2.Text, lTela.txt_Descritivo_Tabela_A3.Text, lTela.txt_Descritivo_Tabela_A4.Text, lTela.txt_Descritivo_Tabela_A5.Text, lTela.txt_Descritivo_Tabela_A6.Text})
        End Sub)
    End Sub

    <Fact>
    Public Sub J12_Mais_Da_Tabela_Abre_O_Cadastro_Dinamico()
        Tela.Na_Tela(Sub()
            Dim lTela = Tela.Abrir(Of frm_Cadastro_Tipo_Bem)(Function(p) p.mnu_Cadastro_Tipo_Bem)

            ' With the A5 table name empty, the add button opens no form.
            lTela.btn_Cadastro_Tabela_A5.PerformClick()
            Assert.Empty(lTela.OwnedForms)
            lTela.txt_Nome_Tabela_A4.Text = "tensao"
            ' Once a table name is set, the dynamic form opens titled with that table's
            ' description.
            lTela.btn_Cadastro_Tabela_A4.PerformClick()
            Assert.Equal("Tensão", Tela.Aberto(Of frm_Cadastro_Dinamico)(lTela).Text)
        End Sub)
    End Sub

End Class
