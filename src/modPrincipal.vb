Imports System.Windows.Forms
Imports Falcon_Sup
Imports Falcon_Sup.Clas_Main
Module modPrincipal

    ''' <summary>
    ''' O início do sistema.
    ''' </summary>
    Public Sub Main()
        Application.EnableVisualStyles()
        Application.Run(Iniciar())
    End Sub

    ''' <summary>
    ''' Abre a conexão com o banco pela cadeia das configurações (App.config), preenche o usuário
    ''' corrente e devolve a janela principal.
    ''' </summary>
    Public Function Iniciar() As Form
        Clas_MySQL.Adodb_Connection.Open(System.Configuration.ConfigurationManager.ConnectionStrings("Falcon_Pat").ConnectionString)
        ' Sem login aqui: o usuário é o do sistema operacional (Id fica 0).
        Usuario.Name = Environment.UserName
        Return New frm_Principal
    End Function


    Public Sub Regras_Botoes_Cadastro_Padrao(ByRef pfrm_Owner As Form, pstr_Regra As String, ByRef ptsb_Novo As ToolStripButton, ByRef ptsb_Salvar As ToolStripButton, ByRef ptsb_Excluir As ToolStripButton, ByRef ptsb_Pesquisar As ToolStripButton, ByRef ptsb_Fechar As ToolStripButton, ByRef ptxt_Id As TextBox, ByRef pchk_Ativo As CheckBox)
        ' **************************************************************
        ' Ativar/Desativar botões do cadastro DE ACORDO COM AS REGRAS
        ' **************************************************************

        'Regras de Ativação dos Botões
        Dim lbln_Pesquisar As Boolean = True   'Botão Pesquisar
        ' Everything starts enabled, so an unlisted rule leaves all buttons on.
        Dim lbln_Novo As Boolean = True        'Botão Novo
        Dim lbln_Salvar As Boolean = True     'Botão Salvar
        Dim lbln_Excluir As Boolean = True      'Botão Excluir
        Dim lbln_Fechar As Boolean = True      'Botão Fechar
        Dim lbln_Codigo_Numerico As Boolean = True      'Campo Código


        'DEFINIÇÃO DAS REGRAS PARA ATIVAÇÃO DOS BOTÕES
        Select Case pstr_Regra
            Case "Novo"
                'Limpeza do Formulário
                Form_Clear(pfrm_Owner)

                'Ativo
                pchk_Ativo.Checked = True
                ptxt_Id.Text = 0

                'NOVO
                lbln_Salvar = (ptsb_Novo.Text = "&Novo")
                lbln_Excluir = False
                ' While a new record is open, Search, Close and the Id field stay disabled until
                ' Cancel is pressed.
                lbln_Pesquisar = ptsb_Novo.Text = "&Cancelar"
                lbln_Fechar = ptsb_Novo.Text = "&Cancelar"
                lbln_Codigo_Numerico = ptsb_Novo.Text = "&Cancelar"
                ' The image is chosen from the old caption, so it must be set before the caption
                ' toggles between Novo and Cancelar.
                ptsb_Novo.Image = IIf(ptsb_Novo.Text = "&Novo", My.Resources.remove, My.Resources.add)
                ptsb_Novo.Text = IIf(ptsb_Novo.Text = "&Novo", "&Cancelar", "&Novo")


            Case "Excluir"
                'Limpeza do Formulário
                Form_Clear(pfrm_Owner)

                'Ativo
                pchk_Ativo.Checked = True
                ptxt_Id.Text = 0

                'EXCLUSÃO
                lbln_Salvar = False
                lbln_Excluir = False

            Case "Salvar"
                ptsb_Novo.Image = My.Resources.add
                ' Saving ends the new-record state, so the toggle returns to Novo even if Cancel
                ' was showing.
                ptsb_Novo.Text = "&Novo"

            Case "Pesquisar"
                ' A blank or non-numeric Id counts as 0, so Save and Delete are enabled only for
                ' an Id above 0.
                lbln_Salvar = IIf(IsNumeric(ptxt_Id.Text), ptxt_Id.Text, 0) > 0
                lbln_Excluir = IIf(IsNumeric(ptxt_Id.Text), ptxt_Id.Text, 0) > 0

        End Select

        'Ativação dos Botões
        ptxt_Id.Enabled = IIf(lbln_Codigo_Numerico, (ptxt_Id.Text.Length > 0), lbln_Codigo_Numerico)
        ptsb_Novo.Enabled = lbln_Novo
        ptsb_Salvar.Enabled = lbln_Salvar
        ptsb_Excluir.Enabled = lbln_Excluir
        ptsb_Pesquisar.Enabled = lbln_Pesquisar
        ptsb_Fechar.Enabled = lbln_Fechar

    End Sub

    ''' <summary>
    ''' The fragment starts with a comma, so it must follow at least one column assignment in a SET
    ''' list.
    ''' </summary>
    Public Function Usuario_Seta_Tabela() As String
        Dim str_SQL = ""
        'Atribui os itens do usuário
        str_SQL &= ", `id_usuario` = " & Usuario.Id
        str_SQL &= ", `ds_usuario` = '" & Set_String_MySql(Usuario.Name, False) & "'"
        str_SQL &= ", `data_hora_usuario` = CURRENT_TIMESTAMP() "

        Return str_SQL
    End Function

    Public Sub Usuario_Ultima_Movimentacao_Status_Label(ByRef ptssl_Usuario_Data As ToolStripStatusLabel, ByVal prstAux As ADODB.Recordset)
        With prstAux
            ' Only the timestamp decides this; a null user name with a timestamp still shows the
            ' date.
            If IsDBNull(.Fields!data_hora_usuario.Value) Then
                ptssl_Usuario_Data.Text = "Não houve movimentação"
            Else
                ptssl_Usuario_Data.Text = "Usuário: " & IIf(IsDBNull(.Fields!ds_usuario.Value), "", .Fields!ds_usuario.Value) & " "
                ptssl_Usuario_Data.Text &= "Data/Hora: " & Format(.Fields!data_hora_usuario.Value, "dd/MM/yyyy HH:mm:ss")
            End If

        End With
    End Sub

End Module
