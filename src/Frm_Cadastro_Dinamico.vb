' A generic register form that reads and writes rows of one table in the BD_Mcpse_Nss schema,
' named by the constructor argument, using the columns id, id_aneel, descricao, ativo and
' dt_cadastro. Toolbar buttons and keyboard shortcuts route to Salvar, Excluir and Localizar,
' which build SQL by concatenating the table name in istrTabela and the current txt_Id value.
' Salvar inserts or updates, or offers to reactivate a row; Excluir deletes, or offers to
' deactivate a row that Verifica_Registro_Em_Uso reports as in use. After each action,
' modPrincipal.Regras_Botoes_Cadastro_Padrao is called with an action name to reset the buttons.
' On closing, the owner form can be notified through a method named at construction.
Imports Falcon_Sup
Imports Falcon_Dic
Imports ADODB
Public Class frm_Cadastro_Dinamico
    ''' <summary>
    ''' Id that txt_Id held when it gained focus; txt_Id_LostFocus compares against it so leaving
    ''' the box without changing the id does not reload the row.
    ''' </summary>
    Dim idbl_Ctrl_Ids As Double = 0
    ''' <summary>
    ''' Name of a method on the owner form, invoked late-bound by CallByName during FormClosing with
    ''' this form as its argument; blank means no call.
    ''' </summary>
    Dim istrMetodo_Elimina_Form_Lista As String = ""
    ''' <summary>
    ''' Table name inside the BD_Mcpse_Nss schema; it is set only in the constructor and
    ''' concatenated into every SELECT, INSERT, UPDATE and DELETE below.
    ''' </summary>
    Dim istrTabela As String = ""
    ''' <summary>
    ''' Both arguments are optional; the title comes from Get_Table_Comment only when a non-blank
    ''' table name is given, otherwise the designer title stays.
    ''' </summary>
    Public Sub New(Optional pMetodo_Elimina_Form_Lista As String = "", Optional pTabela As String = "")
        ' Chamada necessária ao Designer.
        InitializeComponent()
        ' Adicione qualquer inicialização depois da chamada InitializeComponent() de um formulário.
        istrMetodo_Elimina_Form_Lista = pMetodo_Elimina_Form_Lista
        istrTabela = pTabela
        If istrTabela.Trim <> "" Then Me.Text = Clas_Main.Get_Table_Comment(istrTabela, Clas_Main.Integracao.BD_Mcpse_Nss)
    End Sub
    Private Sub frm_Cadastro_Dinamico_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' The icon is copied from the owner when there is one, and the buttons start in the same
        ' "Excluir" state used after a delete.
        If Me.Owner IsNot Nothing Then Me.Icon = Me.Owner.Icon
        modPrincipal.Regras_Botoes_Cadastro_Padrao(Me, "Excluir", Me.tsb_Novo, Me.tsb_Salvar, Me.tsb_Excluir, Me.tsb_Pesquisar, Me.tsb_Fechar, Me.txt_Id, Me.chk_Ativo)
    End Sub
    Private Sub frm_Cadastro_Dinamico_FormClosed(sender As System.Object, e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        ' FormClosing has already run by now, so the owner's callback saw the form before this
        ' final bring-to-front and Dispose.
        If Me.Owner IsNot Nothing Then Me.Owner.BringToFront()
        Dispose()
    End Sub
    Private Sub frm_Cadastro_Dinamico_FormClosing(sender As System.Object, e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        If Me.Owner IsNot Nothing Then
            ' CallByName resolves the method by name at run time, so the string must match a
            ' public method on the owner that accepts this form as its argument.
            If istrMetodo_Elimina_Form_Lista.Trim <> "" Then
                CallByName(Me.Owner, istrMetodo_Elimina_Form_Lista, CallType.Method, Me)
            End If
        End If
    End Sub
    Private Sub tsb_Fechar_Click(sender As Object, e As EventArgs) Handles tsb_Fechar.Click
        Me.Close()
    End Sub
    Private Sub tsb_Novo_Click(sender As Object, e As EventArgs) Handles tsb_Novo.Click
        ' The button rules run first, so the Enabled checks below see the state they leave.
        modPrincipal.Regras_Botoes_Cadastro_Padrao(Me, "Novo", Me.tsb_Novo, Me.tsb_Salvar, Me.tsb_Excluir, Me.tsb_Pesquisar, Me.tsb_Fechar, Me.txt_Id, Me.chk_Ativo)
        ' The sender's caption, with mnemonic ampersands removed, chooses the focus target: any
        ' caption other than "Novo" sends focus to txt_Id_Aneel, the caption "Novo" sends it to
        ' txt_Id, each only when that box is enabled.
        If sender.Text.replace("&", "") <> "Novo" Then
            If txt_Id_Aneel.Enabled = True Then
                txt_Id_Aneel.Focus()
            End If
        Else
            If txt_Id.Enabled = True Then
                txt_Id.Focus()
            End If
        End If
    End Sub
    Private Sub tsb_Salvar_Click(sender As Object, e As EventArgs) Handles tsb_Salvar.Click
        Salvar()
    End Sub
    Private Sub tsb_Excluir_Click(sender As Object, e As EventArgs) Handles tsb_Excluir.Click
        Excluir()
    End Sub
    ''' <summary>
    ''' One handler serves five buttons and dispatches on the control's Name.
    ''' </summary>
    Private Sub tsb_Pesquisar_Click(sender As Object, e As EventArgs) Handles tsb_Pesquisar.Click, tsb_Pesquisar_Anterior.Click, tsb_Pesquisar_Primeiro.Click, tsb_Pesquisar_Proximo.Click, tsb_Pesquisar_Ultimo.Click
        Select Case sender.Name
            Case "tsb_Pesquisar"
                ' The string "Localizar" matches the name of this form's public Localizar method
                ' below.
                Clas_Pesquisa.Pesquisar_Tabela_Dinamico(Me, "Localizar", Clas_Main.Integracao.BD_Falcon, Clas_Main.Integracao.BD_Mcpse_Nss, istrTabela, "", "", Nothing)
            Case "tsb_Pesquisar_Proximo"
                ' With a non-numeric id, Next searches from 0 and so returns the lowest positive
                ' id, while Previous searches from 1, i.e. for an id below 1; First and Last
                ' ignore the 0 because they add no WHERE clause.
                Localizar(IIf(IsNumeric(txt_Id.Text), txt_Id.Text, 0), "Next")
            Case "tsb_Pesquisar_Anterior"
                Localizar(IIf(IsNumeric(txt_Id.Text), txt_Id.Text, 1), "Previous")
            Case "tsb_Pesquisar_Primeiro"
                Localizar(0, "First")
            Case "tsb_Pesquisar_Ultimo"
                Localizar(0, "Last")
        End Select
    End Sub
    Private Sub ss_Barra_Situacao_DoubleClick(sender As Object, e As EventArgs) Handles ss_Barra_Situacao.DoubleClick
        ' Opens the audit viewer for this table and the current id, or 0 when the id is not
        ' numeric; Dispose follows ShowDialog because a form shown modally is only hidden when it
        ' closes.
        Dim frm As New Frm_Visualiza_Auditoria(Clas_Main.Integracao.BD_Mcpse_Nss, istrTabela, IIf(IsNumeric(txt_Id.Text), txt_Id.Text, 0))
        frm.ShowDialog(Me)
        frm.Dispose()
    End Sub
    Private Sub frm_Cadastro_Dinamico_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        ' Ctrl+N, Ctrl+S, Ctrl+E and Ctrl+L click the matching toolbar buttons, and
        ' SuppressKeyPress keeps the key from reaching the focused control.
        If e.Control Then
            Select Case e.KeyCode
                Case Keys.N
                    e.SuppressKeyPress = True
                    Me.tsb_Novo.PerformClick()
                Case Keys.S
                    e.SuppressKeyPress = True
                    Me.tsb_Salvar.PerformClick()
                Case Keys.E
                    e.SuppressKeyPress = True
                    Me.tsb_Excluir.PerformClick()
                Case Keys.L
                    e.SuppressKeyPress = True
                    Me.tsb_Pesquisar.PerformClick()
                Case Else
            End Select
        Else
            Select Case e.KeyCode
                Case Keys.Escape
                    e.SuppressKeyPress = True
                    Me.tsb_Fechar.PerformClick()
                Case Keys.Enter
                    ' Enter moves forward through tab-stop controls, including nested ones,
                    ' without wrapping, so it stays put on the last control.
                    Me.SelectNextControl(Me.ActiveControl, True, True, True, False)
                Case Else
            End Select
        End If

    End Sub
    Private Sub Salvar()
        ' Any non-empty text returned by TestarCampos for these three controls is shown as the
        ' warning and stops the save before the database is touched.
        Dim Obrigatorios() As System.Windows.Forms.Control = {txt_Id, txt_Id_Aneel, txt_Descricao}
        Dim Campos_Invalidos As String = Clas_Main.TestarCampos(Obrigatorios)
        Dim Sql As String = ""
        ' Validacao dos dados obrigatórios
        If Campos_Invalidos.Length > 0 Then
            MessageBox.Show(Campos_Invalidos, "Atenção", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        Try
            ' Only an id of 0 (a new row) or an id with an active row goes on to write. Any other
            ' id, whether inactive or absent, takes the reactivation prompt. CDbl(txt_Id.Text)
            ' runs before the Or, so a non-numeric id throws and ends up in the Catch.
            If Clas_Main.VerificaRegistroTabela("`id`", Clas_Main.Integracao.BD_Mcpse_Nss & "." & istrTabela, "`id` = " & CDbl(txt_Id.Text) & " AND `ativo` = 1") Or IIf(IsNumeric(txt_Id.Text), txt_Id.Text, 0) = 0 Then
                ' A row reported as in use is not written at all; only the warning is shown.
                If Clas_Main.Verifica_Registro_Em_Uso(Clas_Main.Integracao.BD_Mcpse_Nss, istrTabela, CDbl(txt_Id.Text), Nothing) = False Then
                    ' The write, the read of the new id and the COMMIT share one transaction on
                    ' the same connection.
                    Clas_MySQL.Adodb_Connection.Execute("START TRANSACTION")

                    ' An id above 0 produces an UPDATE; otherwise a MySQL INSERT ... SET that also
                    ' stamps dt_cadastro.
                    If IIf(IsNumeric(txt_Id.Text), txt_Id.Text, 0) > 0 Then
                        Sql = "UPDATE " & Clas_Main.Integracao.BD_Mcpse_Nss & "." & istrTabela & " SET "
                    Else
                        Sql = "INSERT INTO " & Clas_Main.Integracao.BD_Mcpse_Nss & "." & istrTabela & " SET "
                        Sql = Sql & "  `dt_cadastro` = CURRENT_TIMESTAMP(),"
                    End If
                    ' id_aneel is stored upper-cased. For id 5 the statement reads UPDATE
                    ' schema.table SET `id_aneel` = 'X', `descricao` = 'Y', `ativo` = 1 followed
                    ' by the Usuario_Seta_Tabela text and WHERE `id` = 5.
                    Sql = Sql & "  `id_aneel` = '" & Clas_Main.Set_String_MySql(Me.txt_Id_Aneel.Text.ToUpper, False) & "'"
                    Sql = Sql & ", `descricao` = '" & Clas_Main.Set_String_MySql(Me.txt_Descricao.Text, False) & "'"
                    Sql = Sql & ", `ativo` = " & IIf(chk_Ativo.Checked = True, 1, 0) & " "
                    Sql = Sql & modPrincipal.Usuario_Seta_Tabela()

                    If IIf(IsNumeric(txt_Id.Text), txt_Id.Text, 0) > 0 Then
                        '- WHERE
                        Sql = Sql & "WHERE `id` = " & CDbl(Me.txt_Id.Text)
                    End If
                    Clas_MySQL.Adodb_Connection.Execute(Sql)

                    ' After an insert, txt_Id still reads 0, so the new id is fetched and shown
                    ' before COMMIT.
                    If IIf(IsNumeric(txt_Id.Text), txt_Id.Text, 0) = 0 Then
                        txt_Id.Text = Mod_Hand.Get_Last_Insert_ID(istrTabela, "")
                    End If

                    Clas_MySQL.Adodb_Connection.Execute("COMMIT")
                    MessageBox.Show("Registro salvo com sucesso.", Clas_Main.Default_MessageBox_System, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    modPrincipal.Regras_Botoes_Cadastro_Padrao(Me, "Salvar", Me.tsb_Novo, Me.tsb_Salvar, Me.tsb_Excluir, Me.tsb_Pesquisar, Me.tsb_Fechar, Me.txt_Id, Me.chk_Ativo)
                Else
                    MessageBox.Show("Não será possível alterar este registro, pois existe movimentação!", Clas_Main.Default_MessageBox_System, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
            Else
                ' The reactivation prompt defaults to No; answering No leaves the row and the form
                ' unchanged.
                If MessageBox.Show("Este registro está desativado." & vbNewLine & "Deseja reativar este registro?", Clas_Main.Default_MessageBox_System, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                    Clas_MySQL.Adodb_Connection.Execute("START TRANSACTION")
                    Sql = "UPDATE " & Clas_Main.Integracao.BD_Mcpse_Nss & "." & istrTabela & " SET `ativo` = 1 WHERE `id` = " & CDbl(Me.txt_Id.Text)
                    Clas_MySQL.Adodb_Connection.Execute(Sql)
                    Clas_MySQL.Adodb_Connection.Execute("COMMIT")
                    MessageBox.Show("Registro reativado com sucesso!", Clas_Main.Default_MessageBox_System, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    modPrincipal.Regras_Botoes_Cadastro_Padrao(Me, "Salvar", Me.tsb_Novo, Me.tsb_Salvar, Me.tsb_Excluir, Me.tsb_Pesquisar, Me.tsb_Fechar, Me.txt_Id, Me.chk_Ativo)
                End If
            End If
        Catch ex As Exception
            ' ROLLBACK is sent only when the ADODB connection holds errors, and the last error's
            ' description is shown. For other exceptions, such as a failed CDbl, only the message
            ' is shown.
            If Clas_MySQL.Adodb_Connection.Errors.Count > 0 Then
                MessageBox.Show("Erro: " & Clas_MySQL.Adodb_Connection.Errors.Item(Clas_MySQL.Adodb_Connection.Errors.Count - 1).Description.ToString, Clas_Main.Default_MessageBox_System, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Clas_MySQL.Adodb_Connection.Execute("ROLLBACK")
            Else
                MessageBox.Show("Erro: " & ex.Message, Clas_Main.Default_MessageBox_System, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Deletes the current row, or deactivates it when it is in use. Nothing happens when txt_Id is
    ''' not a positive number.
    ''' </summary>
    Private Sub Excluir()
        Dim Sql As String = ""
        Try
            If IIf(IsNumeric(txt_Id.Text), txt_Id.Text, 0) > 0 Then
                If Clas_Main.Verifica_Registro_Em_Uso(Clas_Main.Integracao.BD_Mcpse_Nss, istrTabela, CDbl(txt_Id.Text), Nothing) = False Then
                    ' The confirmation defaults to No. After a successful delete the form is
                    ' cleared and the buttons return to their initial "Excluir" state.
                    If MessageBox.Show("Deseja excluir o registro selecionado?", Clas_Main.Default_MessageBox_System, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                        Clas_MySQL.Adodb_Connection.Execute("START TRANSACTION")

                        Sql = "DELETE FROM " & Clas_Main.Integracao.BD_Mcpse_Nss & "." & istrTabela & " WHERE `id` = " & CDbl(Me.txt_Id.Text)
                        Clas_MySQL.Adodb_Connection.Execute(Sql)

                        Clas_MySQL.Adodb_Connection.Execute("COMMIT")
                        MessageBox.Show("Registro excluído com sucesso!", Clas_Main.Default_MessageBox_System, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Mod_Head.Form_Clear(Me)
                        modPrincipal.Regras_Botoes_Cadastro_Padrao(Me, "Excluir", Me.tsb_Novo, Me.tsb_Salvar, Me.tsb_Excluir, Me.tsb_Pesquisar, Me.tsb_Fechar, Me.txt_Id, Me.chk_Ativo)
                    End If
                Else
                    ' For a row in use, deactivation is offered only while ativo = 1; an inactive
                    ' or absent id gets the "already deactivated" message instead.
                    If Clas_Main.VerificaRegistroTabela("`id`", Clas_Main.Integracao.BD_Mcpse_Nss & "." & istrTabela, "`id` = " & CDbl(txt_Id.Text) & " AND `ativo` = 1") Then
                        If MessageBox.Show("Não será possível excluir este registro, pois existe movimentação." & vbNewLine & "Deseja desativar este registro?", Clas_Main.Default_MessageBox_System, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                            Clas_MySQL.Adodb_Connection.Execute("START TRANSACTION")
                            Sql = "UPDATE " & Clas_Main.Integracao.BD_Mcpse_Nss & "." & istrTabela & " SET `ativo` = 0 WHERE `id` = " & CDbl(Me.txt_Id.Text)
                            Clas_MySQL.Adodb_Connection.Execute(Sql)
                            Clas_MySQL.Adodb_Connection.Execute("COMMIT")
                            MessageBox.Show("Registro desativado com sucesso!", Clas_Main.Default_MessageBox_System, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            modPrincipal.Regras_Botoes_Cadastro_Padrao(Me, "Excluir", Me.tsb_Novo, Me.tsb_Salvar, Me.tsb_Excluir, Me.tsb_Pesquisar, Me.tsb_Fechar, Me.txt_Id, Me.chk_Ativo)
                        End If
                    Else
                        MessageBox.Show("Este Registro já está desativado!", Clas_Main.Default_MessageBox_System, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                End If
            End If
        Catch ex As Exception
            ' Same error handling as Salvar: ROLLBACK only when the connection reports ADODB
            ' errors.
            If Clas_MySQL.Adodb_Connection.Errors.Count > 0 Then
                MessageBox.Show("Erro: " & Clas_MySQL.Adodb_Connection.Errors.Item(Clas_MySQL.Adodb_Connection.Errors.Count - 1).Description.ToString, Clas_Main.Default_MessageBox_System, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Clas_MySQL.Adodb_Connection.Execute("ROLLBACK")
            Else
                MessageBox.Show("Erro: " & ex.Message, Clas_Main.Default_MessageBox_System, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End Try

    End Sub
    ''' <summary>
    ''' Loads one row into the form. "Geral" selects id = pId. "Previous" and "Next" select the
    ''' nearest id below or above pId. "First" and "Last" select the lowest or highest id. With ids
    ''' 3, 7 and 9 and pId 7, Next yields 9 and Previous yields 3. Any other mode selects the whole
    ''' table with no WHERE or ORDER BY.
    ''' </summary>
    Public Sub Localizar(pId As Double, Optional pstr_Navega As String = "Geral")
        Dim Sql As String = ""
        Dim Rst As New ADODB.Recordset
        ' The wait form is shown with this form as owner and closed in Finally, even on error.
        Dim Aguarde As New Frm_Aguarde("Aguarde! Carregando: " & Me.Text)
        Aguarde.Show(Me)
        Try
            Sql = "SELECT * FROM " & Clas_Main.Integracao.BD_Mcpse_Nss & "." & istrTabela
            If pstr_Navega = "Previous" Or pstr_Navega = "Geral" Or pstr_Navega = "Next" Then
                Sql = Sql & " WHERE `id` " & IIf(pstr_Navega = "Previous", " < ", IIf(pstr_Navega = "Next", " > ", " = ")) & pId
            End If
            If pstr_Navega = "Previous" Or pstr_Navega = "Last" Then
                Sql = Sql & " ORDER BY `id` DESC LIMIT 0, 1"
            End If
            If pstr_Navega = "Next" Or pstr_Navega = "First" Then
                Sql = Sql & " ORDER BY `id` ASC LIMIT 0, 1"
            End If
            ' Only an exact lookup clears the form first, so a failed "Geral" leaves it blank,
            ' while a navigation that finds nothing, such as Next at the highest id, keeps the
            ' current values.
            If pstr_Navega = "Geral" Then
                Mod_Head.Form_Clear(Me)
            End If

            If Clas_MySQL.Query_Consult(Sql, Rst, True, True) Then
                With Rst
                    ' State 1 is ADODB's open state; the fields are read only from an open
                    ' recordset with at least one row.
                    If .State = 1 Then
                        If .RecordCount > 0 Then
                            ' Null columns fall back to "0", "", unchecked and, for dt_cadastro,
                            ' 1900-01-01, which is shown as 01/01/1900.
                            Me.txt_Id.Text = IIf(IsDBNull(.Fields("id").Value), "0", .Fields("id").Value)
                            txt_Id_Aneel.Text = IIf(IsDBNull(.Fields("id_aneel").Value), "", .Fields("id_aneel").Value)
                            Me.txt_Descricao.Text = IIf(IsDBNull(.Fields("descricao").Value), "", .Fields("descricao").Value)
                            Me.chk_Ativo.Checked = IIf(IIf(IsDBNull(.Fields("ativo").Value), 0, .Fields("ativo").Value) = 0, False, True)

                            Me.tssl_Data_Cadastro.Text = "Cadastrado em: " & Format(IIf(IsDBNull(.Fields("dt_cadastro").Value), CDate("1900-01-01"), .Fields("dt_cadastro").Value), "dd/MM/yyyy")
                            modPrincipal.Usuario_Ultima_Movimentacao_Status_Label(Me.tssl_Usuario_Data, Rst)
                        Else
                            ' Only an exact lookup warns about a missing row. It then resets
                            ' txt_Id to 0 and refocuses it, and that focus records 0 in
                            ' idbl_Ctrl_Ids.
                            If pstr_Navega = "Geral" Then
                                MessageBox.Show("Registro inválido, tente outro!", Clas_Main.Default_MessageBox_System, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                If txt_Id.Enabled = True Then
                                    txt_Id.Text = 0
                                    txt_Id.Focus()
                                End If
                            End If
                        End If
                        ' Closed here after reading; the Finally block closes it again only if it
                        ' is still open.
                        .Close()
                    End If
                End With
            End If
            ' The buttons move to the "Pesquisar" state whether or not a row was found, but not
            ' when an exception was raised.
            modPrincipal.Regras_Botoes_Cadastro_Padrao(Me, "Pesquisar", Me.tsb_Novo, Me.tsb_Salvar, Me.tsb_Excluir, Me.tsb_Pesquisar, Me.tsb_Fechar, Me.txt_Id, Me.chk_Ativo)
        Catch ex As Exception
            MessageBox.Show("Erro: " & ex.Message, Clas_Main.Default_MessageBox_System, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If Rst IsNot Nothing AndAlso Rst.State = 1 Then Rst.Close()
            Rst = Nothing
            Aguarde.Close()
            Aguarde = Nothing
        End Try
    End Sub
    Private Sub txt_Id_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Id.LostFocus
        ' A positive id that differs from the one seen on GotFocus triggers an exact lookup:
        ' entering with 12 and leaving with 12 runs no query, changing it to 15 loads row 15. A
        ' blank box becomes "0", and other non-numeric text is left as typed.
        If IIf(IsNumeric(sender.Text), sender.Text, 0) > 0 Then
            If idbl_Ctrl_Ids <> CDbl(sender.text) Then Localizar(CDbl(sender.Text))
        Else
            If sender.Text.ToString.Trim.Length = 0 Then
                sender.Text = "0"
            End If
        End If
    End Sub
    Private Sub txt_Id_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Id.GotFocus
        sender.SelectAll()
        ' Records the id shown on entry, or 0 when it is not numeric, for the comparison in
        ' txt_Id_LostFocus.
        idbl_Ctrl_Ids = IIf(IsNumeric(sender.Text), sender.Text, 0)
    End Sub
    Private Sub txt_Id_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Id.KeyPress
        Mod_Head.Integer_Only(e.KeyChar, ControlChars.NullChar)
    End Sub
    Private Sub txt_Id_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Id.KeyDown
        ' F3 opens the same search as Ctrl+L and the Pesquisar button.
        If e.KeyCode = Keys.F3 Then
            e.SuppressKeyPress = True
            Me.tsb_Pesquisar.PerformClick()
        End If
    End Sub
    Private Sub Outros_Campos_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Id_Aneel.GotFocus, txt_Descricao.GotFocus
        ' The other two editable boxes also select their whole text on entry, so typing replaces
        ' it.
        sender.SelectAll()
    End Sub
End Class
