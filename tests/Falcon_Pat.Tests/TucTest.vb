''' <summary>
''' Covers the TUC form's own behaviour: saving new and edited records with field checks and audit
''' columns, refusing edits to TUCs in use, reactivating and deactivating, locating by id,
''' navigation, the search window, the status-bar audit, shortcuts and a digits-only id box. Each
''' test runs on the window thread through Tela.Na_Tela and opens the form from the main menu, which
''' empties the tables, so rows inserted afterwards with Tela.Tuc are the only TUCs. Em_Uso adds a
''' tipo_bem pointing at a TUC, which the form then reports as existing movement. Message boxes are
''' answered by Tela.Responder, and their texts are asserted in order.
''' </summary>
Public Class TucTest

    ''' <summary>
    ''' Success text of a save, compared by several tests.
    ''' </summary>
    Private Const Salvo As String = "Registro salvo com sucesso."

    ''' <summary>
    ''' Makes the TUC referenced by a tipo_bem, so edits to it are refused and deleting it turns
    ''' into deactivating.
    ''' </summary>
    Private Sub Em_Uso(pId_Tuc As Integer)
        Tela.Inserir("INSERT INTO mcpse_nss.tipo_bem (id_aneel, descricao, id_tuc, id_aneel_tuc, ds_tuc) VALUES ('B', 'Bem', " & pId_Tuc & ", 'T', 'Tuc')")
    End Sub

    <Fact>
    Public Sub J1_Novo_Avisa_Campo_Vazio_E_Grava_Com_Auditoria()
        Tela.Na_Tela(Sub()
            Dim lTela = Tela.Abrir(Of frm_Cadastro_TUC)(Function(p) p.mnu_Cadastro_TUC)
            lTela.tsb_Novo.PerformClick()
            ' Only the code is filled, so the save must name the missing description and write
            ' nothing.
            lTela.txt_Id_Aneel.Text = "ab"

            Assert.Equal({"Preencha o(s) campo(s) obrigatório(s):" & vbCrLf & "- Descrição da altura"}, Tela.Responder(DialogResult.OK, Sub() lTela.tsb_Salvar.PerformClick()))
            Assert.Equal(0L, Tela.Valor("SELECT COUNT(*) FROM mcpse_nss.tuc"))

            lTela.txt_Descricao.Text = "Poste"
            Assert.Equal({Salvo}, Tela.Responder(DialogResult.OK, Sub() lTela.tsb_Salvar.PerformClick()))
            ' After a save the form shows the new id; since the tables start empty, MAX(id) is
            ' that row.
            Assert.Equal(Tela.Valor("SELECT MAX(id) FROM mcpse_nss.tuc").ToString, lTela.txt_Id.Text)
            ' Checks the code upper-cased to AB, ativo defaulting to 1, both audit timestamps set
            ' and the user name filled in.
            Assert.Equal(1L, Tela.Valor("SELECT COUNT(*) FROM mcpse_nss.tuc WHERE id_aneel = 'AB' AND descricao = 'Poste' AND ativo = 1 AND dt_cadastro IS NOT NULL AND data_hora_usuario IS NOT NULL AND ds_usuario = '" & Environment.UserName & "'"))
        End Sub)
    End Sub

    <Fact>
    Public Sub J2_Editar_Grava_Bloqueia_Em_Uso_E_Reativa_Inativo()
        Tela.Na_Tela(Sub()
            Dim lTela = Tela.Abrir(Of frm_Cadastro_TUC)(Function(p) p.mnu_Cadastro_TUC)
            Dim lId = Tela.Tuc("A1", "Antes")
            Dim lInativo = Tela.Tuc("A2", "Inativo", 0)

            ' LostFocus loads the record, so the following save is an edit of lId.
            Tela.Digitar(lTela.txt_Id, lId)
            lTela.txt_Descricao.Text = "Depois"
            Assert.Equal({Salvo}, Tela.Responder(DialogResult.OK, Sub() lTela.tsb_Salvar.PerformClick()))
            Assert.Equal("Depois", Tela.Valor("SELECT descricao FROM mcpse_nss.tuc WHERE id = " & lId))

            ' Once a tipo_bem references the TUC, the edit is refused with a message and the
            ' stored description stays Depois.
            Em_Uso(lId)
            lTela.txt_Descricao.Text = "Bloqueado"
            Assert.Equal({"Não será possível alterar este registro, pois existe movimentação!"}, Tela.Responder(DialogResult.OK, Sub() lTela.tsb_Salvar.PerformClick()))
            Assert.Equal("Depois", Tela.Valor("SELECT descricao FROM mcpse_nss.tuc WHERE id = " & lId))

            Tela.Digitar(lTela.txt_Id, lInativo)
            ' Saving an inactive TUC first asks whether to reactivate; Yes answers both boxes and
            ' leaves ativo at 1.
            Dim lMensagens = Tela.Responder(DialogResult.Yes, Sub() lTela.tsb_Salvar.PerformClick())
            Assert.Equal({"Este registro está desativado." & vbCrLf & "Deseja reativar este registro?", "Registro reativado com sucesso!"}, lMensagens)
            Assert.Equal(1L, Tela.Valor("SELECT COUNT(*) FROM mcpse_nss.tuc WHERE ativo = 1 AND id = " & lInativo))
        End Sub)
    End Sub

    <Fact>
    Public Sub J3_Localizar_Pelo_Id_E_Navegar()
        Tela.Na_Tela(Sub()
            Dim lTela = Tela.Abrir(Of frm_Cadastro_TUC)(Function(p) p.mnu_Cadastro_TUC)
            ' Inserted in this order, giving ascending ids, so navigation runs Primeiro, Meio,
            ' Ultimo.
            Dim lIds = {Tela.Tuc("A", "Primeiro"), Tela.Tuc("B", "Meio"), Tela.Tuc("C", "Ultimo")}

            Tela.Digitar(lTela.txt_Id, lIds(1))
            Assert.Equal("Meio", lTela.txt_Descricao.Text)
            ' Rows from Tela.Tuc carry no dt_cadastro, so the fallback date is shown.
            Assert.Equal("Cadastrado em: 01/01/1900", lTela.tssl_Data_Cadastro.Text)
            ' Ten past the highest id is taken as unused; after the warning the id is 0 and the
            ' description is cleared.
            Assert.Equal({"Registro inválido, tente outro!"}, Tela.Responder(DialogResult.OK, Sub() Tela.Digitar(lTela.txt_Id, lIds(2) + 10)))
            Assert.Equal("0", lTela.txt_Id.Text)
            Assert.Equal("", lTela.txt_Descricao.Text)

            lTela.tsb_Pesquisar_Ultimo.PerformClick()
            Assert.Equal("Ultimo", lTela.txt_Descricao.Text)
            ' Passar do fim não acha vizinho: a tela fica no registro, sem mensagem.
            Assert.Empty(Tela.Responder(DialogResult.OK, Sub() lTela.tsb_Pesquisar_Proximo.PerformClick()))
            Assert.Equal("Ultimo", lTela.txt_Descricao.Text)
            lTela.tsb_Pesquisar_Anterior.PerformClick()
            Assert.Equal("Meio", lTela.txt_Descricao.Text)
            lTela.tsb_Pesquisar_Primeiro.PerformClick()
            Assert.Equal("Primeiro", lTela.txt_Descricao.Text)
            ' From the first row, Próximo lands on the middle id, so it moves by exactly one.
            lTela.tsb_Pesquisar_Proximo.PerformClick()
            Assert.Equal(lIds(1).ToString, lTela.txt_Id.Text)
        End Sub)
    End Sub

    <Fact>
    Public Sub J4_Pesquisa_Filtra_E_Carrega_A_Escolha()
        Tela.Na_Tela(Sub()
            Dim lTela = Tela.Abrir(Of frm_Cadastro_TUC)(Function(p) p.mnu_Cadastro_TUC)
            Tela.Tuc("P1", "Poste")
            Dim lId = Tela.Tuc("C1", "Cruzeta")

            ' Ctrl+L opens the search, and the empty filter lists both TUCs.
            Tela.Tecla(lTela, Keys.Control Or Keys.L)
            Dim lPesquisa = Tela.Aberto(Of Frm_Pesquisa_Simples)(lTela)
            Dim lGrid = lPesquisa.Controls.OfType(Of DataGridView).Single
            Assert.Equal("Tipo de Unidade de Cadastro", lPesquisa.Text)
            Assert.Equal(2, lGrid.Rows.Count)
            ' Lower-case cruz matches Cruzeta only.
            lPesquisa.Controls.OfType(Of TextBox).Single.Text = "cruz"
            Assert.Equal(1, lGrid.Rows.Count)

            ' Double-clicking the only filtered row loads it into the form and closes the search.
            Tela.Escolher(lTela, 0)
            Assert.Equal(lId.ToString, lTela.txt_Id.Text)
            Assert.Equal("Cruzeta", lTela.txt_Descricao.Text)
            Assert.Empty(lTela.OwnedForms.OfType(Of Frm_Pesquisa_Simples))

            Tela.Tecla(lTela.txt_Id, Keys.F3)
            Assert.Single(lTela.OwnedForms.OfType(Of Frm_Pesquisa_Simples))
            ' The toolbar search opens a second window beside the one from F3 instead of reusing
            ' it.
            lTela.tsb_Pesquisar.PerformClick()
            Assert.Equal(2, lTela.OwnedForms.OfType(Of Frm_Pesquisa_Simples).Count)
        End Sub)
    End Sub

    <Fact>
    Public Sub J5_Excluir_Apaga_Desativa_Em_Uso_E_Avisa_Inativo()
        Tela.Na_Tela(Sub()
            Dim lTela = Tela.Abrir(Of frm_Cadastro_TUC)(Function(p) p.mnu_Cadastro_TUC)
            Dim lLivre = Tela.Tuc("L", "Livre")
            Dim lUsado = Tela.Tuc("U", "Usado")
            Em_Uso(lUsado)

            ' A TUC that no tipo_bem uses is deleted outright, and Excluir is then disabled.
            Tela.Digitar(lTela.txt_Id, lLivre)
            Assert.Equal({"Deseja excluir o registro selecionado?", "Registro excluído com sucesso!"}, Tela.Responder(DialogResult.Yes, Sub() lTela.tsb_Excluir.PerformClick()))
            Assert.Equal(0L, Tela.Valor("SELECT COUNT(*) FROM mcpse_nss.tuc WHERE id = " & lLivre))
            Assert.False(lTela.tsb_Excluir.Enabled)

            Tela.Digitar(lTela.txt_Id, lUsado)
            ' A TUC in use cannot be deleted; answering Yes deactivates it instead, setting ativo
            ' to 0.
            Assert.Equal({"Não será possível excluir este registro, pois existe movimentação." & vbCrLf & "Deseja desativar este registro?", "Registro desativado com sucesso!"}, Tela.Responder(DialogResult.Yes, Sub() lTela.tsb_Excluir.PerformClick()))
            Assert.Equal(0L, CLng(Tela.Valor("SELECT ativo FROM mcpse_nss.tuc WHERE id = " & lUsado)))

            ' Reloading the TUC and deleting again only reports that it is already inactive.
            Tela.Digitar(lTela.txt_Id, lUsado)
            Assert.Equal({"Este Registro já está desativado!"}, Tela.Responder(DialogResult.Yes, Sub() lTela.tsb_Excluir.PerformClick()))
        End Sub)
    End Sub

    <Fact>
    Public Sub J6_Duplo_Clique_Na_Barra_Mostra_A_Auditoria()
        Tela.Na_Tela(Sub()
            Dim lTela = Tela.Abrir(Of frm_Cadastro_TUC)(Function(p) p.mnu_Cadastro_TUC)
            lTela.tsb_Novo.PerformClick()
            lTela.txt_Id_Aneel.Text = "AU"
            lTela.txt_Descricao.Text = "Auditada"
            Tela.Responder(DialogResult.OK, Sub() lTela.tsb_Salvar.PerformClick())

            ' The audit box lists the code, today's date, and the user as 0 followed by the
            ' Windows user name.
            Dim lAuditoria = Tela.Responder(DialogResult.OK, Sub() Tela.Disparar(lTela.ss_Barra_Situacao, "DoubleClick")).Single
            Assert.Contains("Código: " & lTela.txt_Id.Text, lAuditoria)
            Assert.Contains("Cadastrado em: " & Format(Now, "dd/MM/yyyy"), lAuditoria)
            Assert.Contains("Usuário: 0 - " & Environment.UserName, lAuditoria)

            ' Uma linha gravada fora da tela, sem datas.
            Tela.Digitar(lTela.txt_Id, Tela.Tuc("SD", "Sem datas"))
            ' For a row without dates, the box shows the 1900 fallback and a no-movement note.
            lAuditoria = Tela.Responder(DialogResult.OK, Sub() Tela.Disparar(lTela.ss_Barra_Situacao, "DoubleClick")).Single
            Assert.Contains("Cadastrado em: 01/01/1900", lAuditoria)
            Assert.Contains("Última movimentação: Não houve movimentação", lAuditoria)
        End Sub)
    End Sub

    <Fact>
    Public Sub J7_Teclas_De_Atalho_E_Codigo_So_Numerico()
        Tela.Na_Tela(Sub()
            Dim lTela = Tela.Abrir(Of frm_Cadastro_TUC)(Function(p) p.mnu_Cadastro_TUC)
            ' The id box's KeyPress handler is expected to blank a letter to NullChar and leave a
            ' digit untouched.
            Dim lLetra As New KeyPressEventArgs("x"c)
            Dim lDigito As New KeyPressEventArgs("7"c)
            Tela.Disparar(lTela.txt_Id, "KeyPress", lLetra)
            Tela.Disparar(lTela.txt_Id, "KeyPress", lDigito)
            Assert.Equal(ControlChars.NullChar, lLetra.KeyChar)
            Assert.Equal("7"c, lDigito.KeyChar)

            Tela.Tecla(lTela, Keys.Control Or Keys.N)
            Assert.Equal("&Cancelar", lTela.tsb_Novo.Text)
            ' Enter moves focus from the code box to the description, as Tab would.
            lTela.ActiveControl = lTela.txt_Id_Aneel
            Tela.Tecla(lTela, Keys.Enter)
            Assert.Same(lTela.txt_Descricao, lTela.ActiveControl)

            lTela.txt_Id_Aneel.Text = "K"
            lTela.txt_Descricao.Text = "Teclas"
            ' Ctrl+S saves and returns the button to its Novo caption.
            Assert.Equal({Salvo}, Tela.Responder(DialogResult.OK, Sub() Tela.Tecla(lTela, Keys.Control Or Keys.S)))
            Assert.Equal("&Novo", lTela.tsb_Novo.Text)
            ' Ctrl+E deletes; Yes answers both prompts, and the count confirms the row is gone.
            Tela.Responder(DialogResult.Yes, Sub() Tela.Tecla(lTela, Keys.Control Or Keys.E))
            Assert.Equal(0L, Tela.Valor("SELECT COUNT(*) FROM mcpse_nss.tuc"))

            ' Escape closes the form, which leaves it disposed.
            Tela.Tecla(lTela, Keys.Escape)
            Assert.True(lTela.IsDisposed)
        End Sub)
    End Sub

End Class
