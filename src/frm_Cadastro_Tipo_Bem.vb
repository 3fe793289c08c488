''' <summary>
''' Maintains records of the table named by Falcon_Dic.Clas_Mcpse.istrTabela_Tipo_Bem in the
''' BD_Mcpse_Nss database. Toolbar clicks and keyboard shortcuts lead to Salvar, Excluir and
''' Localizar, which build MySQL text and run it on the shared
''' Falcon_Sup.Clas_MySQL.Adodb_Connection between START TRANSACTION and COMMIT. After each action,
''' modPrincipal.Regras_Botoes_Cadastro_Padrao gets an action name ("Excluir", "Novo", "Salvar",
''' "Pesquisar") and sets the state of the buttons and fields. Localizar fills the form from one
''' row, picked by id or by first, last, previous or next navigation. Five attribute slots, A2 to
''' A6, hold table names chosen through a search form that hands the choice back to
''' Localizar_Tabelas_Atributos. Shared helpers fill the sub-table fields and resolve them by id on
''' focus loss.
''' </summary>
Public Class frm_Cadastro_Tipo_Bem

    ''' <summary>
    ''' Holds the id box value captured on GotFocus of txt_Id or txt_Id_Tuc. txt_Id_LostFocus
    ''' compares against it so a record is reloaded only when the id changed, and it is also handed
    ''' to the sub-table LostFocus helper.
    ''' </summary>
    Private idbl_Ctrl_Ids As Double = 0
    ''' <summary>
    ''' Names a method on the owner form. FormClosing calls that method by name with this form as
    ''' its argument. When it is blank, no call is made.
    ''' </summary>
    Private istrMetodo_Elimina_Form_Lista As String = ""

    ''' <summary>
    ''' Leaving the argument out gives "", which turns off the closing callback.
    ''' </summary>
    Public Sub New(Optional pMetodo_Elimina_Form_Lista As String = "")
        InitializeComponent()
        istrMetodo_Elimina_Form_Lista = pMetodo_Elimina_Form_Lista
    End Sub

    Private Sub frm_Cadastro_Tipo_Bem_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Reuses the owner's icon when one is set. The button rules are then applied in "Excluir"
        ' mode, the same mode Excluir uses after deleting a row and clearing the form.
        If Not Me.Owner Is Nothing Then Me.Icon = Me.Owner.Icon

        Call modPrincipal.Regras_Botoes_Cadastro_Padrao(Me, "Excluir", Me.tsb_Novo, Me.tsb_Salvar, Me.tsb_Excluir, Me.tsb_Pesquisar, Me.tsb_Fechar, Me.txt_Id, Me.chk_Ativo)
    End Sub

    Private Sub frm_Cadastro_Tipo_Bem_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' Returns focus to the owner, then disposes this form once it has closed.
        If Not Me.Owner Is Nothing Then Me.Owner.BringToFront()
        Me.Dispose()
    End Sub

    Private Sub frm_Cadastro_Tipo_Bem_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If Not Me.Owner Is Nothing Then
            ' The method name is resolved at run time by CallByName, so renaming the owner's
            ' method is not caught when compiling. Whitespace-only names count as blank.
            If istrMetodo_Elimina_Form_Lista.Trim <> "" Then
                CallByName(Me.Owner, istrMetodo_Elimina_Form_Lista, vbMethod, Me)
            End If
        End If
    End Sub

    Private Sub tsb_Fechar_Click(sender As Object, e As EventArgs) Handles tsb_Fechar.Click
        Me.Close()
    End Sub

    Private Sub tsb_Novo_Click(sender As Object, e As EventArgs) Handles tsb_Novo.Click
        Call modPrincipal.Regras_Botoes_Cadastro_Padrao(Me, "Novo", Me.tsb_Novo, Me.tsb_Salvar, Me.tsb_Excluir, Me.tsb_Pesquisar, Me.tsb_Fechar, Me.txt_Id, Me.chk_Ativo)

        ' Reads the caption after Regras_Botoes_Cadastro_Padrao has run, with the mnemonic "&"
        ' removed so "&Novo" still matches. Any caption other than "Novo" sends focus to
        ' txt_Id_Aneel; "Novo" sends it to txt_Id.
        If sender.Text.replace("&", "") <> "Novo" Then
            If txt_Id_Aneel.Enabled Then txt_Id_Aneel.Focus()
        Else
            If txt_Id.Enabled Then txt_Id.Focus()
        End If
    End Sub

    Private Sub tsb_Salvar_Click(sender As Object, e As EventArgs) Handles tsb_Salvar.Click
        Call Salvar()
    End Sub

    Private Sub tsb_Excluir_Click(sender As Object, e As EventArgs) Handles tsb_Excluir.Click
        Call Excluir()
    End Sub

    ''' <summary>
    ''' One handler for five buttons, dispatching on the sender's Name. Renaming a button in the
    ''' designer silently breaks its case here.
    ''' </summary>
    Private Sub tsb_Pesquisar_Click(sender As Object, e As EventArgs) Handles tsb_Pesquisar.Click, tsb_Pesquisar_Primeiro.Click, tsb_Pesquisar_Ultimo.Click, tsb_Pesquisar_Anterior.Click, tsb_Pesquisar_Proximo.Click
        Select Case sender.Name
            Case "tsb_Pesquisar"
                Call Falcon_Dic.Clas_Pesquisa.Pesquisar_Tabela_Dinamico(Me, "Localizar", Falcon_Sup.Clas_Main.Integracao.BD_Falcon, Falcon_Sup.Clas_Main.Integracao.BD_Mcpse_Nss, Falcon_Dic.Clas_Mcpse.istrTabela_Tipo_Bem, "", "", Nothing)
            Case "tsb_Pesquisar_Proximo"
                ' A non-numeric id counts as 0, so Next from an empty form loads the lowest id
                ' above 0.
                Call Localizar(IIf(IsNumeric(txt_Id.Text), txt_Id.Text, 0), "Next")
            Case "tsb_Pesquisar_Anterior"
                ' A non-numeric id counts as 1, which makes the query "id < 1" and brings back the
                ' highest id below 1.
                Call Localizar(IIf(IsNumeric(txt_Id.Text), txt_Id.Text, 1), "Previous")
            Case "tsb_Pesquisar_Primeiro"
                ' First and Last ignore the id argument; Localizar adds no WHERE clause for them.
                Call Localizar(0, "First")
            Case "tsb_Pesquisar_Ultimo"
                Call Localizar(0, "Last")
        End Select
    End Sub

    Private Sub ss_Barra_Situacao_DoubleClick(sender As Object, e As EventArgs) Handles ss_Barra_Situacao.DoubleClick
        ' Opens the audit viewer modally for the current id (0 when the box is not numeric). Using
        ' disposes the viewer after the dialog closes.
        Using lfrmAuditoria As New Falcon_Sup.Frm_Visualiza_Auditoria(Falcon_Sup.Clas_Main.Integracao.BD_Mcpse_Nss, Falcon_Dic.Clas_Mcpse.istrTabela_Tipo_Bem, IIf(IsNumeric(txt_Id.Text), txt_Id.Text, 0))
            Call lfrmAuditoria.ShowDialog(Me)
        End Using
    End Sub

    Public Sub btn_Localiza_Sub_Tabelas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Localiza_Tuc.Click
        Call Falcon_Dic.Clas_Mcpse.btn_Localiza_Sub_Tabelas_Click(Me, sender, "")
    End Sub

    Private Sub btn_Cadastro_Sub_Tabelas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cadastro_Tuc.Click
        Call modPadPesq.btn_Cadastro_Sub_Tabelas_Click(Me, sender)
    End Sub

    Private Sub btn_Reg_Navega_Sub_Tabelas_Click(ByVal sender As System.Object, e As EventArgs) Handles btn_Reg_Ult_Tuc.Click, btn_Reg_Pri_Tuc.Click, btn_Reg_Prox_Tuc.Click, btn_Reg_Ant_Tuc.Click
        ' The three sub-table boxes are passed in the order id, id_aneel_tuc, ds_tuc, the same
        ' order used by Localizar_Sub_Tabelas and the LostFocus helper.
        Call Falcon_Dic.Clas_Mcpse.btn_Reg_Navega_Sub_Tabelas_Click(sender, New Control() {txt_Id_Tuc, txt_Id_Aneel_Tuc, txt_Ds_Tuc}, "")
    End Sub

    Private Sub frm_Cadastro_Tipo_Bem_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' Ctrl shortcuts go through PerformClick, so a shortcut takes exactly the same path as a
        ' mouse click. SuppressKeyPress keeps the letter from reaching the focused box.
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
            End Select
        Else
            Select Case e.KeyCode
                Case Keys.Escape
                    e.SuppressKeyPress = True
                    Me.tsb_Fechar.PerformClick()
                Case Keys.Enter ' Tecla Enter passa para o próximo controle.
                    ' Moves forward through tab-stop controls, including nested ones, without
                    ' wrapping, so at the last control focus stays put. Enter is not suppressed
                    ' here.
                    Me.SelectNextControl(Me.ActiveControl, True, True, True, False)
            End Select
        End If
    End Sub

    Private Sub Salvar()
        Dim lstrCamposNulos As String
        Dim lstrSQL As String = ""

        ' Se os campos chaves não nulos estiverem vazios, manda mensagem e cai fora.
        lstrCamposNulos = Falcon_Sup.Clas_Main.TestarCampos(New Control() {Me.txt_Id, Me.txt_Id_Aneel, Me.txt_Descricao, Me.txt_Id_Tuc, Me.txt_Id_Aneel_Tuc, Me.txt_Ds_Tuc})
        ' TestarCampos returns a non-empty message when any of the six listed boxes fails its
        ' test. The save is abandoned before any database work starts.
        If lstrCamposNulos.Length > 0 Then
            MessageBox.Show(lstrCamposNulos, "Atenção", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        Try
            ' Writes when the id exists with ativo = 1, or when the id is 0 (a new record). Any
            ' other id, such as an inactive row 7 or an id missing from the table, falls to the
            ' reactivation prompt. Both sides of Or are evaluated, so CDbl runs even for id 0, and
            ' a non-numeric id raises an exception that the Catch reports.
            If Falcon_Sup.Clas_Main.VerificaRegistroTabela("`id`", Falcon_Sup.Clas_Main.Integracao.BD_Mcpse_Nss & "." & Falcon_Dic.Clas_Mcpse.istrTabela_Tipo_Bem, "`id` = " & CDbl(txt_Id.Text) & " AND `ativo` = 1") Or IIf(IsNumeric(txt_Id.Text), txt_Id.Text, 0) = 0 Then

                ' Verifica se tem movimentação para não permitir alteração.
                If Not Falcon_Sup.Clas_Main.Verifica_Registro_Em_Uso(Falcon_Sup.Clas_Main.Integracao.BD_Mcpse_Nss, Falcon_Dic.Clas_Mcpse.istrTabela_Tipo_Bem, CDbl(txt_Id.Text), Nothing) Then
                    ' From here until COMMIT, every Execute runs on the one shared connection. The
                    ' Catch issues ROLLBACK only when that connection has recorded errors.
                    Falcon_Sup.Clas_MySQL.Adodb_Connection.Execute("START TRANSACTION")
                    ' An id above 0 gives UPDATE; otherwise INSERT. MySQL accepts INSERT ... SET,
                    ' so both branches share the column list that follows.
                    If IIf(IsNumeric(txt_Id.Text), txt_Id.Text, 0) > 0 Then
                        lstrSQL = "UPDATE " & Falcon_Sup.Clas_Main.Integracao.BD_Mcpse_Nss & "." & Falcon_Dic.Clas_Mcpse.istrTabela_Tipo_Bem & " SET "
                    Else
                        lstrSQL = "INSERT INTO " & Falcon_Sup.Clas_Main.Integracao.BD_Mcpse_Nss & "." & Falcon_Dic.Clas_Mcpse.istrTabela_Tipo_Bem & " SET "
                        lstrSQL &= "  `dt_cadastro` = CURRENT_TIMESTAMP()," ' --> Mysql grava o valor no campo.
                    End If
                    ' Every text value goes through Set_String_MySql before being wrapped in
                    ' quotes. The code fields are uppercased, while descriptions are kept as
                    ' typed.
                    lstrSQL &= "  `id_aneel` = '" & Falcon_Sup.Clas_Main.Set_String_MySql(Me.txt_Id_Aneel.Text.ToUpper, False) & "'"
                    lstrSQL &= ", `descricao` = '" & Falcon_Sup.Clas_Main.Set_String_MySql(Me.txt_Descricao.Text, False) & "'"
                    lstrSQL &= ", `id_tuc` = '" & Falcon_Sup.Clas_Main.Set_String_MySql(Me.txt_Id_Tuc.Text.ToUpper, False) & "'"
                    lstrSQL &= ", `id_aneel_tuc` = '" & Falcon_Sup.Clas_Main.Set_String_MySql(Me.txt_Id_Aneel_Tuc.Text.ToUpper, False) & "'"
                    lstrSQL &= ", `ds_tuc` = '" & Falcon_Sup.Clas_Main.Set_String_MySql(Me.txt_Ds_Tuc.Text, False) & "'"
                    ' A blank slot is stored as SQL NULL instead of an empty string. Localizar
                    ' turns NULL back into "" when loading.
                    lstrSQL &= ", `tb_a2` = " & IIf(txt_Nome_Tabela_A2.Text.Trim <> "", "'" & Falcon_Sup.Clas_Main.Set_String_MySql(txt_Nome_Tabela_A2.Text, False) & "'", "NULL")
                    lstrSQL &= ", `tb_a3` = " & IIf(txt_Nome_Tabela_A3.Text.Trim <> "", "'" & Falcon_Sup.Clas_Main.Set_String_MySql(txt_Nome_Tabela_A3.Text, False) & "'", "NULL")
                    lstrSQL &= ", `tb_a4` = " & IIf(txt_Nome_Tabela_A4.Text.Trim <> "", "'" & Falcon_Sup.Clas_Main.Set_String_MySql(txt_Nome_Tabela_A4.Text, False) & "'", "NULL")
                    lstrSQL &= ", `tb_a5` = " & IIf(txt_Nome_Tabela_A5.Text.Trim <> "", "'" & Falcon_Sup.Clas_Main.Set_String_MySql(txt_Nome_Tabela_A5.Text, False) & "'", "NULL")
                    lstrSQL &= ", `tb_a6` = " & IIf(txt_Nome_Tabela_A6.Text.Trim <> "", "'" & Falcon_Sup.Clas_Main.Set_String_MySql(txt_Nome_Tabela_A6.Text, False) & "'", "NULL")
                    lstrSQL &= ", `ativo` = " & IIf(Me.chk_Ativo.Checked, 1, 0) & " "

                    ' Whatever Usuario_Seta_Tabela returns is placed after the column list and
                    ' before the WHERE clause, so the WHERE clause always comes last.
                    lstrSQL &= modPrincipal.Usuario_Seta_Tabela()

                    ' Only updates get a WHERE clause. For example, id 12 produces "... WHERE `id`
                    ' = 12".
                    If IIf(IsNumeric(txt_Id.Text), txt_Id.Text, 0) > 0 Then lstrSQL &= "WHERE `id` = " & CDbl(txt_Id.Text)

                    Falcon_Sup.Clas_MySQL.Adodb_Connection.Execute(lstrSQL)

                    ' For an insert, the new id is read back before COMMIT, on the same
                    ' connection. Writing it into txt_Id makes the next save an UPDATE of this row
                    ' instead of a second INSERT.
                    If IIf(IsNumeric(txt_Id.Text), txt_Id.Text, 0) = 0 Then txt_Id.Text = Falcon_Sup.Mod_Hand.Get_Last_Insert_ID(Falcon_Dic.Clas_Mcpse.istrTabela_Tipo_Bem, "")
                    Falcon_Sup.Clas_MySQL.Adodb_Connection.Execute("COMMIT")

                    MessageBox.Show("Registro salvo com sucesso.", Falcon_Sup.Clas_Main.Default_MessageBox_System, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Call modPrincipal.Regras_Botoes_Cadastro_Padrao(Me, "Salvar", Me.tsb_Novo, Me.tsb_Salvar, Me.tsb_Excluir, Me.tsb_Pesquisar, Me.tsb_Fechar, Me.txt_Id, Me.chk_Ativo)
                Else
                    ' Verifica_Registro_Em_Uso blocks changes to a row that is in use, and it also
                    ' runs for a new record with id 0.
                    MessageBox.Show("Não será possível alterar este registro, pois existe movimentação!", Falcon_Sup.Clas_Main.Default_MessageBox_System, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
            Else ' Registro inativo, oferece desarquivar.
                ' No is the default button, so pressing Enter does not reactivate. Only `ativo` is
                ' written; other edits in the form are not saved by this branch.
                If MessageBox.Show("Este registro está desativado." & vbCrLf & "Deseja reativar este registro?", Falcon_Sup.Clas_Main.Default_MessageBox_System, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                    Falcon_Sup.Clas_MySQL.Adodb_Connection.Execute("START TRANSACTION")
                    lstrSQL = "UPDATE " & Falcon_Sup.Clas_Main.Integracao.BD_Mcpse_Nss & "." & Falcon_Dic.Clas_Mcpse.istrTabela_Tipo_Bem & " SET `ativo` = 1 WHERE `id` = " & CDbl(txt_Id.Text)
                    Falcon_Sup.Clas_MySQL.Adodb_Connection.Execute(lstrSQL)
                    Falcon_Sup.Clas_MySQL.Adodb_Connection.Execute("COMMIT")

                    MessageBox.Show("Registro reativado com sucesso!", Falcon_Sup.Clas_Main.Default_MessageBox_System, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Call modPrincipal.Regras_Botoes_Cadastro_Padrao(Me, "Salvar", Me.tsb_Novo, Me.tsb_Salvar, Me.tsb_Excluir, Me.tsb_Pesquisar, Me.tsb_Fechar, Me.txt_Id, Me.chk_Ativo)
                End If
            End If

        Catch ex As Exception
            With Falcon_Sup.Clas_MySQL.Adodb_Connection
                ' Database errors show the last ADODB error and roll back. Other exceptions, such
                ' as a failed CDbl before START TRANSACTION, only show their message.
                If .Errors.Count > 0 Then
                    MessageBox.Show("Erro: " & .Errors(.Errors.Count - 1).Description.ToString, Falcon_Sup.Clas_Main.Default_MessageBox_System, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    .Execute("ROLLBACK")
                Else
                    MessageBox.Show("Erro: " & ex.Message, Falcon_Sup.Clas_Main.Default_MessageBox_System, MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            End With
        End Try
    End Sub

    ''' <summary>
    ''' Acts only for an id above 0; an empty or non-numeric id does nothing. A row not in use can
    ''' be deleted after confirmation. A row in use can only be deactivated, and only while ativo =
    ''' 1.
    ''' </summary>
    Private Sub Excluir()
        Dim lstrSQL As String = ""

        Try
            If IIf(IsNumeric(txt_Id.Text), txt_Id.Text, 0) > 0 Then
                If Not Falcon_Sup.Clas_Main.Verifica_Registro_Em_Uso(Falcon_Sup.Clas_Main.Integracao.BD_Mcpse_Nss, Falcon_Dic.Clas_Mcpse.istrTabela_Tipo_Bem, CDbl(txt_Id.Text), Nothing) Then
                    If MessageBox.Show("Deseja excluir o registro selecionado?", Falcon_Sup.Clas_Main.Default_MessageBox_System, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                        Falcon_Sup.Clas_MySQL.Adodb_Connection.Execute("START TRANSACTION")
                        lstrSQL = "DELETE FROM " & Falcon_Sup.Clas_Main.Integracao.BD_Mcpse_Nss & "." & Falcon_Dic.Clas_Mcpse.istrTabela_Tipo_Bem & " WHERE `id` = " & CDbl(Me.txt_Id.Text)
                        Falcon_Sup.Clas_MySQL.Adodb_Connection.Execute(lstrSQL)
                        Falcon_Sup.Clas_MySQL.Adodb_Connection.Execute("COMMIT")

                        MessageBox.Show("Registro excluído com sucesso!", Falcon_Sup.Clas_Main.Default_MessageBox_System, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        ' Clears the form and applies the "Excluir" state, the same state the form
                        ' has on load.
                        Call Falcon_Sup.Mod_Head.Form_Clear(Me)
                        Call modPrincipal.Regras_Botoes_Cadastro_Padrao(Me, "Excluir", Me.tsb_Novo, Me.tsb_Salvar, Me.tsb_Excluir, Me.tsb_Pesquisar, Me.tsb_Fechar, Me.txt_Id, Me.chk_Ativo)
                    End If
                Else
                    ' Uses the same active-row test as Salvar, so an inactive row in use gets only
                    ' the "already deactivated" notice.
                    If Falcon_Sup.Clas_Main.VerificaRegistroTabela("`id`", Falcon_Sup.Clas_Main.Integracao.BD_Mcpse_Nss & "." & Falcon_Dic.Clas_Mcpse.istrTabela_Tipo_Bem, "`id` = " & CDbl(txt_Id.Text) & " AND `ativo` = 1") Then
                        If MessageBox.Show("Não será possível excluir este registro, pois existe movimentação." & vbCrLf & "Deseja desativar este registro?", Falcon_Sup.Clas_Main.Default_MessageBox_System, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                            Falcon_Sup.Clas_MySQL.Adodb_Connection.Execute("START TRANSACTION")
                            ' Soft delete: the row stays in the table with ativo = 0 and can later
                            ' be reactivated through Salvar.
                            lstrSQL = "UPDATE " & Falcon_Sup.Clas_Main.Integracao.BD_Mcpse_Nss & "." & Falcon_Dic.Clas_Mcpse.istrTabela_Tipo_Bem & " SET `ativo` = 0 WHERE `id` = " & CDbl(txt_Id.Text)
                            Falcon_Sup.Clas_MySQL.Adodb_Connection.Execute(lstrSQL)
                            Falcon_Sup.Clas_MySQL.Adodb_Connection.Execute("COMMIT")

                            MessageBox.Show("Registro desativado com sucesso!", Falcon_Sup.Clas_Main.Default_MessageBox_System, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Call modPrincipal.Regras_Botoes_Cadastro_Padrao(Me, "Excluir", Me.tsb_Novo, Me.tsb_Salvar, Me.tsb_Excluir, Me.tsb_Pesquisar, Me.tsb_Fechar, Me.txt_Id, Me.chk_Ativo)
                        End If
                    Else
                        MessageBox.Show("Este Registro já está desativado!", Falcon_Sup.Clas_Main.Default_MessageBox_System, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                End If
            End If

        Catch ex As Exception
            With Falcon_Sup.Clas_MySQL.Adodb_Connection
                If .Errors.Count > 0 Then
                    MessageBox.Show("Erro: " & .Errors(.Errors.Count - 1).Description.ToString, Falcon_Sup.Clas_Main.Default_MessageBox_System, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    .Execute("ROLLBACK")
                Else
                    MessageBox.Show("Erro: " & ex.Message, Falcon_Sup.Clas_Main.Default_MessageBox_System, MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            End With
        End Try
    End Sub

    ''' <summary>
    ''' Builds the query from pstr_Navega. "Geral" matches "id = pId" with no ordering. "Next" and
    ''' "Previous" compare against pId and keep one row in ascending or descending order. "First"
    ''' and "Last" keep the lowest or highest id. For example, Next with pId 5 becomes "... WHERE
    ''' `id`  &gt;  5 ORDER BY `id` ASC LIMIT 0, 1". Any other value has no WHERE or LIMIT, and only
    ''' the first returned row is shown.
    ''' </summary>
    Public Sub Localizar(ByVal pId As Double, Optional ByVal pstr_Navega As String = "Geral")
        Dim lstrSQL As String = ""
        Dim ladoRecordset As New ADODB.Recordset
        Dim lfrmAguarde As New Falcon_Sup.Frm_Aguarde("Aguarde! Carregando: " & Me.Text)

        ' The wait form is shown modeless over this form and closed in Finally on every path.
        lfrmAguarde.Show(Me)

        Try
            lstrSQL = "SELECT * FROM " & Falcon_Sup.Clas_Main.Integracao.BD_Mcpse_Nss & "." & Falcon_Dic.Clas_Mcpse.istrTabela_Tipo_Bem
            If (pstr_Navega = "Previous") Or (pstr_Navega = "Geral") Or (pstr_Navega = "Next") Then lstrSQL &= " WHERE `id` " & IIf(pstr_Navega = "Previous", " < ", IIf(pstr_Navega = "Next", " > ", " = ")) & pId
            If (pstr_Navega = "Previous") Or (pstr_Navega = "Last") Then lstrSQL &= " ORDER BY `id` DESC LIMIT 0, 1"
            If (pstr_Navega = "Next") Or (pstr_Navega = "First") Then lstrSQL &= " ORDER BY `id` ASC LIMIT 0, 1"
            ' Only "Geral" clears the form before querying. A navigation step that finds nothing
            ' leaves the current record on screen.
            If pstr_Navega = "Geral" Then Call Falcon_Sup.Mod_Head.Form_Clear(Me)

            If Falcon_Sup.Clas_MySQL.Query_Consult(lstrSQL, ladoRecordset, True, True) Then
                With ladoRecordset
                    ' State 1 is ADODB's open state. The fields are read only when the recordset
                    ' is open and has at least one row.
                    If .State = 1 Then
                        If .RecordCount > 0 Then
                            ' A NULL id or id_tuc shows "0"; other NULL text columns show "".
                            Me.txt_Id.Text = IIf(IsDBNull(.Fields("id").Value), "0", .Fields("id").Value)
                            Me.txt_Id_Aneel.Text = IIf(IsDBNull(.Fields("id_aneel").Value), "", .Fields("id_aneel").Value)
                            Me.txt_Descricao.Text = IIf(IsDBNull(.Fields("descricao").Value), "", .Fields("descricao").Value)
                            Me.txt_Id_Tuc.Text = IIf(IsDBNull(.Fields("id_tuc").Value), "0", .Fields("id_tuc").Value)
                            Me.txt_Id_Aneel_Tuc.Text = IIf(IsDBNull(.Fields("id_aneel_tuc").Value), "", .Fields("id_aneel_tuc").Value)
                            Me.txt_Ds_Tuc.Text = IIf(IsDBNull(.Fields("ds_tuc").Value), "", .Fields("ds_tuc").Value)
                            Me.txt_Nome_Tabela_A2.Text = IIf(IsDBNull(.Fields("tb_a2").Value), "", .Fields("tb_a2").Value)
                            Me.txt_Nome_Tabela_A3.Text = IIf(IsDBNull(.Fields("tb_a3").Value), "", .Fields("tb_a3").Value)
                            Me.txt_Nome_Tabela_A4.Text = IIf(IsDBNull(.Fields("tb_a4").Value), "", .Fields("tb_a4").Value)
                            Me.txt_Nome_Tabela_A5.Text = IIf(IsDBNull(.Fields("tb_a5").Value), "", .Fields("tb_a5").Value)
                            Me.txt_Nome_Tabela_A6.Text = IIf(IsDBNull(.Fields("tb_a6").Value), "", .Fields("tb_a6").Value)

                            ' Each slot's description is fetched from the table comment of the
                            ' named table on every load, not from the row itself.
                            Me.txt_Descritivo_Tabela_A2.Text = Falcon_Sup.Clas_Main.Get_Table_Comment(txt_Nome_Tabela_A2.Text, Falcon_Sup.Clas_Main.Integracao.BD_Mcpse_Nss)
                            Me.txt_Descritivo_Tabela_A3.Text = Falcon_Sup.Clas_Main.Get_Table_Comment(txt_Nome_Tabela_A3.Text, Falcon_Sup.Clas_Main.Integracao.BD_Mcpse_Nss)
                            Me.txt_Descritivo_Tabela_A4.Text = Falcon_Sup.Clas_Main.Get_Table_Comment(txt_Nome_Tabela_A4.Text, Falcon_Sup.Clas_Main.Integracao.BD_Mcpse_Nss)
                            Me.txt_Descritivo_Tabela_A5.Text = Falcon_Sup.Clas_Main.Get_Table_Comment(txt_Nome_Tabela_A5.Text, Falcon_Sup.Clas_Main.Integracao.BD_Mcpse_Nss)
                            Me.txt_Descritivo_Tabela_A6.Text = Falcon_Sup.Clas_Main.Get_Table_Comment(txt_Nome_Tabela_A6.Text, Falcon_Sup.Clas_Main.Integracao.BD_Mcpse_Nss)

                            ' A NULL ativo counts as 0. Only 0 leaves the box unchecked; any other
                            ' value checks it.
                            Me.chk_Ativo.Checked = IIf(IIf(IsDBNull(.Fields("ativo").Value), 0, .Fields("ativo").Value) = 0, False, True)

                            ' A NULL date is shown as 01/01/1900.
                            Me.tssl_Data_Cadastro.Text = "Cadastrado em: " & Format(IIf(IsDBNull(.Fields("dt_cadastro").Value), CDate("1900-01-01"), .Fields("dt_cadastro").Value), "dd/MM/yyyy")
                            ' Reads the same recordset, so it must run before .Close below.
                            Call modPrincipal.Usuario_Ultima_Movimentacao_Status_Label(Me.tssl_Usuario_Data, ladoRecordset)
                        Else
                            ' Only a direct id lookup reports a missing record and resets txt_Id
                            ' to 0. Going Next from the highest id, for example, finds nothing and
                            ' stays silent.
                            If pstr_Navega = "Geral" Then
                                MessageBox.Show("Registro inválido, tente outro!", Falcon_Sup.Clas_Main.Default_MessageBox_System, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                If txt_Id.Enabled Then
                                    txt_Id.Text = 0
                                    txt_Id.Focus()
                                End If
                            End If
                        End If
                        .Close()
                    End If
                End With
            End If
            ' Applies the "Pesquisar" button state even when no row was found.
            Call modPrincipal.Regras_Botoes_Cadastro_Padrao(Me, "Pesquisar", Me.tsb_Novo, Me.tsb_Salvar, Me.tsb_Excluir, Me.tsb_Pesquisar, Me.tsb_Fechar, Me.txt_Id, Me.chk_Ativo)

        Catch ex As Exception
            MessageBox.Show("Erro: " & ex.Message, Falcon_Sup.Clas_Main.Default_MessageBox_System, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Closes the recordset if an exception left it open, then releases the wait form.
            If ladoRecordset IsNot Nothing AndAlso ladoRecordset.State = 1 Then ladoRecordset.Close()
            ladoRecordset = Nothing
            lfrmAguarde.Close()
            lfrmAguarde = Nothing
        End Try
    End Sub


    ''' <summary>
    ''' Handles only the table named by istrTabela_Tuc; any other table name is ignored. The chosen
    ''' id is resolved into the three sub-table boxes in "Geral" mode.
    ''' </summary>
    Public Sub Localizar_Sub_Tabelas(pId As Double, pTabela As String)
        Select Case pTabela
            Case Falcon_Dic.Clas_Mcpse.istrTabela_Tuc
                Call Falcon_Dic.Clas_Mcpse.Localizar_Tabelas(pId, pTabela, New Control() {txt_Id_Tuc, txt_Id_Aneel_Tuc, txt_Ds_Tuc}, "Geral", "")
        End Select
    End Sub

    Private Sub txt_Id_Tuc_LostFocus(sender As Object, e As EventArgs) Handles txt_Id_Tuc.LostFocus
        ' Passes the id captured on GotFocus, so the helper has both the old and the new value of
        ' txt_Id_Tuc.
        Call Falcon_Dic.Clas_Mcpse.Id_Sub_Tabelas_LostFocus(sender, idbl_Ctrl_Ids, New Control() {txt_Id_Tuc, txt_Id_Aneel_Tuc, txt_Ds_Tuc}, "")
    End Sub

    Private Sub txt_Id_LostFocus(sender As Object, e As EventArgs) Handles txt_Id.LostFocus
        ' Reloads only when the id is positive and differs from the value captured on focus.
        ' Entering with 5, typing 8 and leaving calls Localizar(8); leaving with 5 unchanged does
        ' nothing.
        If IIf(IsNumeric(sender.Text), sender.Text, 0) > 0 Then
            If Not (idbl_Ctrl_Ids = CDbl(sender.text)) Then
                Call Localizar(CDbl(sender.Text))
            End If
        Else
            ' A blank box becomes "0", which matches the value the rest of the form treats as a
            ' new record.
            If sender.Text.ToString.Trim.Length = 0 Then sender.Text = "0"
        End If
    End Sub

    Private Sub txt_Id_GotFocus(sender As Object, e As EventArgs) Handles txt_Id.GotFocus, txt_Id_Tuc.GotFocus
        sender.SelectAll()
        ' Shared by both id boxes. Selecting all lets typing replace the old id, and the captured
        ' value feeds the change checks on focus loss.
        idbl_Ctrl_Ids = IIf(IsNumeric(sender.Text), sender.Text, 0)
    End Sub

    Private Sub txt_Id_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Id.KeyPress, txt_Id_Tuc.KeyPress
        ' Both id boxes accept keystrokes only as filtered by Integer_Only.
        Call Falcon_Sup.Mod_Head.Integer_Only(e.KeyChar, ControlChars.NullChar)
    End Sub

    Private Sub txt_Id_Sub_Tabelas_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Id_Tuc.KeyDown
        Dim lbtn_Botao As Button = Nothing
        Dim lctls_Controls() As Control

        If e.KeyCode = Keys.F3 Then
            e.SuppressKeyPress = True
            ' Finds the search button by swapping the CO_TextBox_Id part of the box's name for
            ' CO_Button_Search, searching nested containers too. If several Buttons match, the
            ' last one wins. If none matches, Nothing is passed on.
            lctls_Controls = Me.Controls.Find(sender.Name.ToString.Replace(Falcon_Dic.Clas_Objetos.CO_TextBox_Id, Falcon_Dic.Clas_Objetos.CO_Button_Search), True)
            For Each lobjControle As Control In lctls_Controls
                If TypeOf lobjControle Is Button Then lbtn_Botao = DirectCast(lobjControle, Button)
            Next
            ' Calls the method named by CO_Method_Button_Search_Sub_Tables on this form, as if
            ' that button had been clicked, with the key event arguments.
            CallByName(Me, Falcon_Dic.Clas_Objetos.CO_Method_Button_Search_Sub_Tables, vbMethod, lbtn_Botao, e)
        End If
    End Sub

    Private Sub txt_Id_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Id.KeyDown
        If e.KeyCode = Keys.F3 Then
            e.SuppressKeyPress = True
            ' F3 in the main id box opens the same search as the Localizar toolbar button.
            tsb_Pesquisar.PerformClick()
        End If
    End Sub

    Private Sub Outros_Campos_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Descricao.GotFocus, txt_Id_Aneel.GotFocus
        sender.SelectAll()
    End Sub
    
    Private Sub btn_Cadastro_Tabela_A2_Click(sender As Object, e As EventArgs) Handles btn_Cadastro_Tabela_A2.Click
        ' Opens the generic maintenance form for the table named in slot A2, modeless and owned by
        ' this form. Nothing happens while the slot is blank. Slots A3 to A6 below follow the same
        ' pattern.
        If txt_Nome_Tabela_A2.Text.Trim <> "" Then
            Dim lfrm_Cadastro_Dinamico As frm_Cadastro_Dinamico = New frm_Cadastro_Dinamico("", txt_Nome_Tabela_A2.Text)
            lfrm_Cadastro_Dinamico.Show(Me)
        End If
    End Sub

    Private Sub btn_Cadastro_Tabela_A3_Click(sender As Object, e As EventArgs) Handles btn_Cadastro_Tabela_A3.Click
        If txt_Nome_Tabela_A3.Text.Trim <> "" Then
            Dim lfrm_Cadastro_Dinamico As frm_Cadastro_Dinamico = New frm_Cadastro_Dinamico("", txt_Nome_Tabela_A3.Text)
            lfrm_Cadastro_Dinamico.Show(Me)
        End If
    End Sub

    Private Sub btn_Cadastro_Tabela_A4_Click(sender As Object, e As EventArgs) Handles btn_Cadastro_Tabela_A4.Click
        If txt_Nome_Tabela_A4.Text.Trim <> "" Then
            Dim lfrm_Cadastro_Dinamico As frm_Cadastro_Dinamico = New frm_Cadastro_Dinamico("", txt_Nome_Tabela_A4.Text)
            lfrm_Cadastro_Dinamico.Show(Me)
        End If
    End Sub

    Private Sub btn_Cadastro_Tabela_A5_Click(sender As Object, e As EventArgs) Handles btn_Cadastro_Tabela_A5.Click
        If txt_Nome_Tabela_A5.Text.Trim <> "" Then
            Dim lfrm_Cadastro_Dinamico As frm_Cadastro_Dinamico = New frm_Cadastro_Dinamico("", txt_Nome_Tabela_A5.Text)
            lfrm_Cadastro_Dinamico.Show(Me)
        End If
    End Sub

    Private Sub btn_Cadastro_Tabela_A6_Click(sender As Object, e As EventArgs) Handles btn_Cadastro_Tabela_A6.Click
        If txt_Nome_Tabela_A6.Text.Trim <> "" Then
            Dim lfrm_Cadastro_Dinamico As frm_Cadastro_Dinamico = New frm_Cadastro_Dinamico("", txt_Nome_Tabela_A6.Text)
            lfrm_Cadastro_Dinamico.Show(Me)
        End If
    End Sub

    Private Sub btn_Localiza_Tabela_Atributos_Click(sender As Object, e As EventArgs) Handles btn_Localiza_Tabela_A2.Click, btn_Localiza_Tabela_A3.Click, btn_Localiza_Tabela_A4.Click, btn_Localiza_Tabela_A5.Click, btn_Localiza_Tabela_A6.Click
        ' The slot code is taken from the button name, so "btn_Localiza_Tabela_A4" gives "A4". It
        ' travels through the search form together with the callback name
        ' "Localizar_Tabelas_Atributos".
        Call Pesquisa_Tabelas("Localizar_Tabelas_Atributos", sender.name.ToString.Replace("btn_Localiza_Tabela_", ""))
    End Sub

    ''' <summary>
    ''' Stores the chosen table name in the slot given by pTipo and refreshes that slot's
    ''' description from the table comment. Slot codes other than A2 to A6 are ignored.
    ''' </summary>
    Public Sub Localizar_Tabelas_Atributos(ByVal pTabela As String, ByVal pTipo As String)
        Select Case pTipo
            Case "A2"
                txt_Nome_Tabela_A2.Text = pTabela
                txt_Descritivo_Tabela_A2.Text = Falcon_Sup.Clas_Main.Get_Table_Comment(txt_Nome_Tabela_A2.Text, Falcon_Sup.Clas_Main.Integracao.BD_Mcpse_Nss)

            Case "A3"
                txt_Nome_Tabela_A3.Text = pTabela
                txt_Descritivo_Tabela_A3.Text = Falcon_Sup.Clas_Main.Get_Table_Comment(txt_Nome_Tabela_A3.Text, Falcon_Sup.Clas_Main.Integracao.BD_Mcpse_Nss)

            Case "A4"
                txt_Nome_Tabela_A4.Text = pTabela
                txt_Descritivo_Tabela_A4.Text = Falcon_Sup.Clas_Main.Get_Table_Comment(txt_Nome_Tabela_A4.Text, Falcon_Sup.Clas_Main.Integracao.BD_Mcpse_Nss)

            Case "A5"
                txt_Nome_Tabela_A5.Text = pTabela
                txt_Descritivo_Tabela_A5.Text = Falcon_Sup.Clas_Main.Get_Table_Comment(txt_Nome_Tabela_A5.Text, Falcon_Sup.Clas_Main.Integracao.BD_Mcpse_Nss)

            Case "A6"
                txt_Nome_Tabela_A6.Text = pTabela
                txt_Descritivo_Tabela_A6.Text = Falcon_Sup.Clas_Main.Get_Table_Comment(txt_Nome_Tabela_A6.Text, Falcon_Sup.Clas_Main.Integracao.BD_Mcpse_Nss)

        End Select
    End Sub

    ''' <summary>
    ''' Sets up a simple search form that lists tables from information_schema. pMetodoOrigem and
    ''' pParametroOpcional are handed to it as the origin method and second return parameter. They
    ''' match Localizar_Tabelas_Atributos, which takes a table name and a slot code.
    ''' </summary>
    Private Sub Pesquisa_Tabelas(ByVal pMetodoOrigem As String, Optional ByVal pParametroOpcional As String = "")
        Dim lfrmPesquisaSimples As Falcon_Sup.Frm_Pesquisa_Simples = New Falcon_Sup.Frm_Pesquisa_Simples

        lfrmPesquisaSimples.P0_Search_Window_Title = "Tabelas MCPSE"
        lfrmPesquisaSimples.P1_Origin_Method = pMetodoOrigem
        lfrmPesquisaSimples.P2_Table_Name = Falcon_Sup.Clas_MySQL.MySql_Information_Schema & "." & Falcon_Sup.Clas_MySQL.MySql_Schema_Tables
        ' Limits the list to tables of the BD_Mcpse_Nss schema and leaves out the named tables.
        ' Changing this list changes which tables can be picked for a slot.
        lfrmPesquisaSimples.P3_Optional_Criterion = "TABLE_SCHEMA = '" & Falcon_Sup.Clas_Main.Integracao.BD_Mcpse_Nss & "' AND TABLE_NAME NOT IN ('tuc','cm','cm_d1','cm_d2','cm_d3','tipo_bem','ti')"
        lfrmPesquisaSimples.P4_Order_By = ""
        ' Each inner pair gives a column caption and its alignment code, in the same order as
        ' P6_Columns_Name.
        lfrmPesquisaSimples.P5_Columns_Friend_Alignment = {{"Tabela", "E"}, {"Descrição", "E"}}
        lfrmPesquisaSimples.P6_Columns_Name = {"TABLE_NAME", "TABLE_COMMENT"}
        lfrmPesquisaSimples.P7_Columns_Filter = {"TABLE_NAME", "TABLE_COMMENT"}
        lfrmPesquisaSimples.P8_Return_Result = True
        lfrmPesquisaSimples.P9_Group_By = ""
        lfrmPesquisaSimples.P10_Return_Columns_Deal = 0
        lfrmPesquisaSimples.P11_Return_Second_Parameter = pParametroOpcional
        lfrmPesquisaSimples.P12_Completed_Query = False

        ' Shown modeless, so Pesquisa_Tabelas returns at once and the slot is filled later, only
        ' when the callback runs.
        lfrmPesquisaSimples.Show(Me)
    End Sub

End Class
