Imports Falcon_Sup
Imports Falcon_Dic

Public Class frm_Cadastro_TUC

    ''' <summary>
    ''' Id present in txt_Id when it last gained focus.
    ''' </summary>
    Dim idbl_Ctrl_Ids As Double = 0
    ''' <summary>
    ''' Name of the owner's method called on closing. An empty name means no call.
    ''' </summary>
    Dim istrMetodo_Elimina_Form_Lista As String = ""

    Public Sub New(Optional ByVal pMetodo_Elimina_Form_Lista As String = "")

        ' Chamada necessária para o designer.
        InitializeComponent()

        ' Adicione qualquer inicialização após a chamada InitializeComponent().
        istrMetodo_Elimina_Form_Lista = pMetodo_Elimina_Form_Lista
    End Sub

    Private Sub frm_Cadastro_TUC_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If Me.Owner IsNot Nothing Then
            Me.Icon = Me.Owner.Icon
        End If
        ' Chama a procedure para travar ou destravar os botões adequados ao cadastro
        Regras_Botoes_Cadastro_Padrao(Me, "Excluir", tsb_Novo, tsb_Salvar, tsb_Excluir, tsb_Pesquisar, tsb_Fechar, txt_Id, chk_Ativo)
    End Sub

    ''' <summary>
    ''' The form is disposed once closed, so an instance cannot be shown again.
    ''' </summary>
    Private Sub frm_Cadastro_TUC_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        If Me.Owner IsNot Nothing Then
            Me.Owner.BringToFront()
        End If
        ' Desocupando memória
        Me.Dispose()
    End Sub

    Private Sub frm_Cadastro_TUC_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        ' Para este código funcionar, o formulário chamador deve implementar o método
        ' cujo nome foi informado em istrMetodo_Elimina_Form_Lista, recebendo este formulário
        If Me.Owner IsNot Nothing Then
            If istrMetodo_Elimina_Form_Lista.Trim() <> "" Then
                ' The method name is resolved at run time on the owner, and this form is passed as
                ' its only argument. A blank or whitespace-only name skips the call.
                CallByName(Me.Owner, istrMetodo_Elimina_Form_Lista, CallType.Method, Me)
            End If
        End If
    End Sub

    Private Sub tsb_Fechar_Click(sender As Object, e As EventArgs) Handles tsb_Fechar.Click
        Me.Close()
    End Sub

    Private Sub tsb_Novo_Click(sender As Object, e As EventArgs) Handles tsb_Novo.Click
        'Travando botões para cadastro
        Regras_Botoes_Cadastro_Padrao(Me, "Novo", tsb_Novo, tsb_Salvar, tsb_Excluir, tsb_Pesquisar, tsb_Fechar, txt_Id, chk_Ativo)

        ' The rules call has just toggled the caption: "Cancelar" (a new record) sends focus to
        ' txt_Id_Aneel, "Novo" (the new record cancelled) to txt_Id.
        If sender.Text.replace("&", "") <> "Novo" Then
            ' Direcionando o foco para determinado controle
            If txt_Id_Aneel.Enabled = True Then
                txt_Id_Aneel.Focus()
            End If
        Else
            ' Direcionando o foco para determinado controle
            If txt_Id.Enabled = True Then
                txt_Id.Focus()
            End If
        End If
    End Sub

    Private Sub tsb_Salvar_Click(sender As Object, e As EventArgs) Handles tsb_Salvar.Click
        ' Da entrada de dados de cadastro ou alteração
        Salvar()
    End Sub

    Private Sub tsb_Excluir_Click(sender As Object, e As EventArgs) Handles tsb_Excluir.Click
        Excluir()
    End Sub

    Private Sub tsb_Pesquisar_Click(sender As Object, e As EventArgs) Handles _
            tsb_Pesquisar.Click, tsb_Pesquisar_Proximo.Click, tsb_Pesquisar_Anterior.Click, tsb_Pesquisar_Primeiro.Click, tsb_Pesquisar_Ultimo.Click
        ' Dispatch is by control Name, so renaming a button silently drops its branch. When txt_Id
        ' is not numeric, Next starts from 0 and Previous from 1.
        If sender.Name = "tsb_Pesquisar" Then
            ' Chama form de pesquisa para facilitar na hora de localizar um registro
            ' Normalmente neste botão poderá ser usada query's com JOIN de tabelas,
            ' visto que quando o usuário clicar nele está querendo encontrar um registro
            ' com alguns parametros passados por ele e para isso pode(rá) ser necessário o
            ' uso de JOIN de tabelas, porém como no cadastro não podemos usar JOIN, fica vago
            ' o uso desta caracteristica nas propriedades passadas para formulário.
            Call Clas_Pesquisa.Pesquisar_Tabela_Dinamico(Me, "Localizar", Clas_Main.Integracao.BD_Falcon, Clas_Main.Integracao.BD_Mcpse_Nss, Clas_Mcpse.istrTabela_Tuc, "", "", Nothing)
        ElseIf sender.Name = "tsb_Pesquisar_Proximo" Then
            ' Pesquisa em modo próximo
            Localizar(IIf(IsNumeric(txt_Id.Text), txt_Id.Text, 0), "Next")
        ElseIf sender.Name = "tsb_Pesquisar_Anterior" Then
            ' Pesquisa em modo anterior
            Localizar(IIf(IsNumeric(txt_Id.Text), txt_Id.Text, 1), "Previous")
        ElseIf sender.Name = "tsb_Pesquisar_Primeiro" Then
            ' Pesquisa em modo primeiro
            Localizar(0, "First")
        ElseIf sender.Name = "tsb_Pesquisar_Ultimo" Then
            ' Pesquisa em modo último
            Localizar(0, "Last")
        End If
    End Sub

    Private Sub ss_Barra_Situacao_DoubleClick(sender As Object, e As EventArgs) Handles ss_Barra_Situacao.DoubleClick
        ' A non-numeric id opens the audit view with id 0.
        With New Frm_Visualiza_Auditoria(Clas_Main.Integracao.BD_Mcpse_Nss, Clas_Mcpse.istrTabela_Tuc, IIf(IsNumeric(txt_Id.Text), txt_Id.Text, 0))
            .ShowDialog(Me)
            .Dispose()
        End With
    End Sub

    Private Sub frm_Cadastro_TUC_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Tecla de atalho do sistema
        If e.Control Then
            Select Case e.KeyCode
                Case Keys.N
                    ' Tecla de atalho para Novo - Control + N
                    e.SuppressKeyPress = True
                    ' PerformClick raises Click only while the button is enabled, so the shortcuts
                    ' obey the button states set by Regras_Botoes_Cadastro_Padrao.
                    tsb_Novo.PerformClick()
                Case Keys.S
                    ' Tecla de atalho para Salvar - Control + S
                    e.SuppressKeyPress = True
                    tsb_Salvar.PerformClick()
                Case Keys.E
                    ' Tecla de atalho para Excluir - Control + E
                    e.SuppressKeyPress = True
                    tsb_Excluir.PerformClick()
                Case Keys.L
                    ' Tecla de atalho para Pesquisar - Control + L
                    e.SuppressKeyPress = True
                    tsb_Pesquisar.PerformClick()
                Case Else
            End Select
        Else
            Select Case e.KeyCode
                Case Keys.Escape
                    ' Tecla de atalho para Fechar - Esc
                    e.SuppressKeyPress = True
                    tsb_Fechar.PerformClick()
                Case Keys.Enter
                    ' Tecla de atalho para o próximo campo - Enter
                    Me.SelectNextControl(Me.ActiveControl, True, True, True, False)
                Case Else
            End Select
        End If
    End Sub

    Private Sub Salvar()
        ' Da entrada de dados de cadastro ou alteração
        Dim varControles(2) As Control
        varControles(0) = txt_Id
        varControles(1) = txt_Id_Aneel
        varControles(2) = txt_Descricao

        ' A non-empty return lists the fields that failed validation, and nothing is saved.
        Dim strRetorno As String = Clas_Main.TestarCampos(varControles)
        Dim strSQL As String = ""

        If strRetorno.Length > 0 Then
            MessageBox.Show(strRetorno, "Atenção", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Else
            Try
                ' The save path runs for an id that exists and is active, or for id 0 (a new
                ' record). Any other id, whether inactive or absent from the table, falls to the
                ' reactivation prompt below. Because "Or" does not short-circuit,
                ' CType(txt_Id.Text, Double) is evaluated even for a new record.
                If Clas_Main.VerificaRegistroTabela("`id`", Clas_Main.Integracao.BD_Mcpse_Nss & "." & Clas_Mcpse.istrTabela_Tuc, "`id` = " & CType(txt_Id.Text, Double) & " AND `ativo` = 1") Or IIf(IsNumeric(txt_Id.Text), txt_Id.Text, 0) = 0 Then
                    ' A record that is in use cannot be updated at all. For a new record the check
                    ' runs with id 0.
                    If Clas_Main.Verifica_Registro_Em_Uso(Clas_Main.Integracao.BD_Mcpse_Nss, Clas_Mcpse.istrTabela_Tuc, CType(txt_Id.Text, Double), Nothing) = False Then
                        Clas_MySQL.Adodb_Connection.Execute("START TRANSACTION")
                        ' The same id test picks UPDATE here, adds the WHERE clause below, and
                        ' fetches the new id after the insert. txt_Id must not change between
                        ' these three tests.
                        If IIf(IsNumeric(txt_Id.Text), txt_Id.Text, 0) > 0 Then
                            ' Executa update no registro
                            strSQL = "UPDATE " & Clas_Main.Integracao.BD_Mcpse_Nss & "." & Clas_Mcpse.istrTabela_Tuc & " SET "
                        Else
                            ' Executa insert na tabela
                            strSQL = "INSERT INTO " & Clas_Main.Integracao.BD_Mcpse_Nss & "." & Clas_Mcpse.istrTabela_Tuc & " SET "
                            'Dados de auditoria
                            strSQL &= "  `dt_cadastro` = CURRENT_TIMESTAMP()," '`id` , `id_aneel` , `descricao` , `dt_cadastro` , `ult_movimentacao` , `ativo`
                        End If
                        'Dados da tabela
                        strSQL &= "  `id_aneel` = '" & Clas_Main.Set_String_MySql(txt_Id_Aneel.Text.ToUpper(), False) & "'"
                        strSQL &= ", `descricao` = '" & Clas_Main.Set_String_MySql(txt_Descricao.Text, False) & "'"
                        ' The trailing space keeps this clause apart from the audit columns
                        ' appended next.
                        strSQL &= ", `ativo` = " & IIf(chk_Ativo.Checked = True, 1, 0) & " "
                        'Auditoria
                        strSQL &= Usuario_Seta_Tabela()
                        If IIf(IsNumeric(txt_Id.Text), txt_Id.Text, 0) > 0 Then
                            'Fechar o UPDATE
                            strSQL &= "WHERE `id` = " & CType(txt_Id.Text, Double)
                        End If
                        'Salva o registro
                        Clas_MySQL.Adodb_Connection.Execute(strSQL)

                        ' For an insert txt_Id still holds 0 at this point. It is replaced with
                        ' the generated id before COMMIT, so the form then shows the saved record.
                        If IIf(IsNumeric(txt_Id.Text), txt_Id.Text, 0) = 0 Then
                            ' Recupera o código gerado quando o registro é INSERT 
                            txt_Id.Text = Get_Last_Insert_ID(Clas_Mcpse.istrTabela_Tuc, "")
                        End If
                        ' COMMIT comes after the generated id is read, inside the same
                        ' transaction.
                        Clas_MySQL.Adodb_Connection.Execute("COMMIT")
                        ' Apresenta mensagem de cadastro com sucesso
                        MessageBox.Show("Registro salvo com sucesso.", Clas_Main.Default_MessageBox_System, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        'Travando botões para cadastro
                        Regras_Botoes_Cadastro_Padrao(Me, "Salvar", tsb_Novo, tsb_Salvar, tsb_Excluir, tsb_Pesquisar, tsb_Fechar, txt_Id, chk_Ativo)
                    Else
                        ' Apresenta mensagem
                        MessageBox.Show("Não será possível alterar este registro, pois existe movimentação!", Clas_Main.Default_MessageBox_System, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If
                Else
                    ' Apresenta mensagem, caso registro esteja desativado
                    If MessageBox.Show("Este registro está desativado." & vbCrLf & "Deseja reativar este registro?", Clas_Main.Default_MessageBox_System, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.Yes Then
                        'ao usuário validar o registro, o mesmo é reativado.
                        Clas_MySQL.Adodb_Connection.Execute("START TRANSACTION")
                        ' Reactivation only sets `ativo` = 1. Any edits typed into the other
                        ' fields are not written.
                        strSQL = "UPDATE " & Clas_Main.Integracao.BD_Mcpse_Nss & "." & Clas_Mcpse.istrTabela_Tuc & " SET `ativo` = 1 WHERE `id` = " & CType(txt_Id.Text, Double)
                        Clas_MySQL.Adodb_Connection.Execute(strSQL)
                        Clas_MySQL.Adodb_Connection.Execute("COMMIT")
                        MessageBox.Show("Registro reativado com sucesso!", Clas_Main.Default_MessageBox_System, MessageBoxButtons.OK, MessageBoxIcon.Information)

                        'Travando botões para cadastro
                        Regras_Botoes_Cadastro_Padrao(Me, "Salvar", tsb_Novo, tsb_Salvar, tsb_Excluir, tsb_Pesquisar, tsb_Fechar, txt_Id, chk_Ativo)
                    End If
                End If

            Catch ex As Exception
                ' ROLLBACK is sent only when the ADODB connection reports errors. An exception
                ' raised on the .NET side shows its message with no ROLLBACK.
                With Clas_MySQL.Adodb_Connection
                    If .Errors.Count > 0 Then
                        MessageBox.Show("Erro: " & .Errors(.Errors.Count - 1).Description.ToString(), Clas_Main.Default_MessageBox_System, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Clas_MySQL.Adodb_Connection.Execute("ROLLBACK")
                    Else
                        MessageBox.Show("Erro: " & ex.Message(), Clas_Main.Default_MessageBox_System, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
                End With
            End Try
        End If
    End Sub

    Private Sub Excluir()
        Dim strSQL As String = ""
        Try
            ' An id of 0 or a non-numeric id does nothing here.
            If IIf(IsNumeric(txt_Id.Text), txt_Id.Text, 0) > 0 Then
                ' A record not in use is deleted outright. One that is in use can only be
                ' deactivated, through the branch below.
                If Clas_Main.Verifica_Registro_Em_Uso(Clas_Main.Integracao.BD_Mcpse_Nss, Clas_Mcpse.istrTabela_Tuc, CType(txt_Id.Text, Double), Nothing) = False Then
                    ' Pergunta ao usuário se deseja realmente excluir este registro
                    If MessageBox.Show("Deseja excluir o registro selecionado?", Clas_Main.Default_MessageBox_System, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.Yes Then
                        Clas_MySQL.Adodb_Connection.Execute("START TRANSACTION")

                        strSQL = "DELETE FROM " & Clas_Main.Integracao.BD_Mcpse_Nss & "." & Clas_Mcpse.istrTabela_Tuc & " WHERE `id` = " & CType(txt_Id.Text, Double)
                        ' Removendo registro da tabela.
                        Clas_MySQL.Adodb_Connection.Execute(strSQL)

                        Clas_MySQL.Adodb_Connection.Execute("COMMIT")

                        MessageBox.Show("Registro excluído com sucesso!", Clas_Main.Default_MessageBox_System, MessageBoxButtons.OK, MessageBoxIcon.Information)

                        ' The form is cleared so it does not go on showing a row that no longer
                        ' exists.
                        Form_Clear(Me)

                        'Travando botões para cadastro
                        Regras_Botoes_Cadastro_Padrao(Me, "Excluir", tsb_Novo, tsb_Salvar, tsb_Excluir, tsb_Pesquisar, tsb_Fechar, txt_Id, chk_Ativo)
                    End If
                Else

                    ' Deactivation is offered only while the record is still active. Otherwise the
                    ' user is told it is already inactive.
                    If Clas_Main.VerificaRegistroTabela("`id`", Clas_Main.Integracao.BD_Mcpse_Nss & "." & Clas_Mcpse.istrTabela_Tuc, "`id` = " & CType(txt_Id.Text, Double) & " AND `ativo` = 1") = True Then
                        If MessageBox.Show("Não será possível excluir este registro, pois existe movimentação." & vbCrLf & "Deseja desativar este registro?", Clas_Main.Default_MessageBox_System, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.Yes Then
                            Clas_MySQL.Adodb_Connection.Execute("START TRANSACTION")
                            strSQL = "UPDATE " & Clas_Main.Integracao.BD_Mcpse_Nss & "." & Clas_Mcpse.istrTabela_Tuc & " SET `ativo` = 0 WHERE `id` = " & CType(txt_Id.Text, Double)
                            Clas_MySQL.Adodb_Connection.Execute(strSQL)
                            Clas_MySQL.Adodb_Connection.Execute("COMMIT")
                            MessageBox.Show("Registro desativado com sucesso!", Clas_Main.Default_MessageBox_System, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            'Travando botões para cadastro
                            Regras_Botoes_Cadastro_Padrao(Me, "Excluir", tsb_Novo, tsb_Salvar, tsb_Excluir, tsb_Pesquisar, tsb_Fechar, txt_Id, chk_Ativo)
                        End If
                    Else
                        MessageBox.Show("Este Registro já está desativado!", Clas_Main.Default_MessageBox_System, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If

                End If
            End If
        Catch ex As Exception
            With Clas_MySQL.Adodb_Connection
                If .Errors.Count > 0 Then
                    MessageBox.Show("Erro: " & .Errors(.Errors.Count - 1).Description.ToString(), Clas_Main.Default_MessageBox_System, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Clas_MySQL.Adodb_Connection.Execute("ROLLBACK")
                Else
                    MessageBox.Show("Erro: " & ex.Message(), Clas_Main.Default_MessageBox_System, MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            End With
        End Try
    End Sub

    ''' <summary>
    ''' "Geral" matches the exact id. "Next" takes the lowest id above pId, and "Previous" the
    ''' highest id below it. "First" and "Last" ignore pId. With ids 3, 7 and 9 and pId 7, Next
    ''' loads 9 and Previous loads 3. With pId 9, Next finds nothing and the form keeps showing
    ''' record 9 without a message.
    ''' </summary>
    Public Sub Localizar(ByVal pId As Double, Optional pstr_Navega As String = "Geral")
        Dim strSQL As String = ""
        Dim adoRst As New ADODB.Recordset
        'Mensagem de Aguarde
        Dim frmAguarde As New Frm_Aguarde("Aguarde! Carregando: " & Me.Text)
        frmAguarde.Show(Me)
        Try
            'Montando a select
            strSQL = "SELECT * FROM " & Clas_Main.Integracao.BD_Mcpse_Nss & "." & Clas_Mcpse.istrTabela_Tuc
            If pstr_Navega = "Previous" Or pstr_Navega = "Geral" Or pstr_Navega = "Next" Then
                strSQL &= " WHERE `id` " & IIf(pstr_Navega = "Previous", " < ", IIf(pstr_Navega = "Next", " > ", " = ")) & pId
            End If
            If pstr_Navega = "Previous" Or pstr_Navega = "Last" Then
                strSQL &= " ORDER BY `id` DESC LIMIT 0, 1"
            End If
            If pstr_Navega = "Next" Or pstr_Navega = "First" Then
                strSQL &= " ORDER BY `id` ASC LIMIT 0, 1"
            End If

            ' Only an exact lookup clears the form first, so a navigation step that finds no
            ' neighbour leaves the current record on screen.
            If pstr_Navega = "Geral" Then
                ' Limpando os dados do form para receber os dados da query
                Form_Clear(Me)
            End If

            If Clas_MySQL.Query_Consult(strSQL, adoRst, True, True) Then
                With adoRst
                    ' State 1 is the ADODB open state. A closed recordset skips loading and the
                    ' Close call.
                    If (.State = 1) Then
                        ' Existe registro
                        If .RecordCount > 0 Then
                            txt_Id.Text = IIf(IsDBNull(.Fields("id").Value), "0", .Fields("id").Value)

                            txt_Id_Aneel.Text = IIf(IsDBNull(.Fields("id_aneel").Value), "", .Fields("id_aneel").Value)
                            txt_Descricao.Text = IIf(IsDBNull(.Fields("descricao").Value), "", .Fields("descricao").Value)
                            ' A null or 0 in `ativo` leaves the box unchecked, and any other value
                            ' checks it.
                            chk_Ativo.Checked = IIf(IIf(IsDBNull(.Fields("ativo").Value), 0, .Fields("ativo").Value) = 0, False, True)

                            ' Controla visual de dados
                            tssl_Data_Cadastro.Text = "Cadastrado em: " & Format(IIf(IsDBNull(.Fields("dt_cadastro").Value), CDate("1900-01-01"), .Fields("dt_cadastro").Value), "dd/MM/yyyy")
                            Usuario_Ultima_Movimentacao_Status_Label(tssl_Usuario_Data, adoRst)
                        Else
                            ' Somente se o botão do form for pesquisar registros
                            If pstr_Navega = "Geral" Then
                                MessageBox.Show("Registro inválido, tente outro!", Clas_Main.Default_MessageBox_System, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                ' The id is reset only when the field is editable, so a locked
                                ' field keeps its text.
                                If txt_Id.Enabled = True Then
                                    txt_Id.Text = 0
                                    txt_Id.Focus()
                                End If
                            End If
                        End If
                        .Close()
                    End If
                End With
            End If

            'Travando botões para cadastro
            Regras_Botoes_Cadastro_Padrao(Me, "Pesquisar", tsb_Novo, tsb_Salvar, tsb_Excluir, tsb_Pesquisar, tsb_Fechar, txt_Id, chk_Ativo)
        Catch ex As Exception
            MessageBox.Show("Erro: " & ex.Message(), Clas_Main.Default_MessageBox_System, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Finally closes the wait form on both success and error.
            If adoRst IsNot Nothing AndAlso adoRst.State = 1 Then adoRst.Close()
            adoRst = Nothing
            frmAguarde.Close()
            frmAguarde = Nothing
        End Try
    End Sub

    Private Sub txt_Id_LostFocus(sender As Object, e As EventArgs) Handles txt_Id.LostFocus
        ' Pesquisa registro na tabela

        If IIf(IsNumeric(sender.Text), sender.Text, 0) > 0 Then
            ' A lookup runs only when the id differs from the one present on focus entry, so
            ' tabbing through the field does not reload the record. Zero and negative values do
            ' nothing, and empty text is restored to "0".
            If idbl_Ctrl_Ids <> CType(sender.text, Double) Then
                Localizar(CType(sender.Text, Double), "Geral")
            End If
        ElseIf sender.Text.ToString().Trim.Length = 0 Then
            sender.Text = "0"
        End If
    End Sub

    Private Sub txt_Id_GotFocus(sender As Object, e As EventArgs) Handles txt_Id.GotFocus
        sender.SelectAll()
        ' Records the id on entry for the comparison in txt_Id_LostFocus.
        idbl_Ctrl_Ids = IIf(IsNumeric(sender.Text), sender.Text, 0)
    End Sub

    Private Sub txt_Id_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Id.KeyPress
        Integer_Only(e.KeyChar, "")
    End Sub

    Private Sub txt_Id_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Id.KeyDown
        If e.KeyCode = Keys.F3 Then
            'Tecla de atalho manda o programa pesquisar
            ' Tecla de atalho para Pesquisar - F3
            e.SuppressKeyPress = True
            tsb_Pesquisar.PerformClick()
        End If
    End Sub

    Private Sub Outros_Campos_GotFocus(sender As Object, e As EventArgs) Handles txt_Descricao.GotFocus, txt_Id_Aneel.GotFocus
        sender.SelectAll()
    End Sub
End Class
