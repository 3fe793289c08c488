Imports Falcon_Sup

''' <summary>
''' As tabelas do MCPSE e as sub-tabelas (a TUC) que as telas ligam pelas caixas id, código e
''' descrição, nessa ordem.
''' </summary>
Public Class Clas_Mcpse

    Public Const istrTabela_Tuc As String = "tuc"
    Public Const istrTabela_Tipo_Bem As String = "tipo_bem"

    ''' <summary>
    ''' Abre a pesquisa da sub-tabela que o nome do botão diz (btn_Localiza_Tuc: tuc); a escolha chama
    ''' Localizar_Sub_Tabelas(id, tabela) do formulário. pReservado vem "" de todos os chamadores.
    ''' </summary>
    Public Shared Sub btn_Localiza_Sub_Tabelas_Click(ByVal pForm As Form, ByVal sender As Object, ByVal pReservado As String)
        Dim lstrTabela As String = sender.Name.ToString.Replace(Clas_Objetos.CO_Button_Search, "").ToLower

        Clas_Pesquisa.Pesquisar_Tabela_Dinamico(pForm, "Localizar_Sub_Tabelas", Clas_Main.Integracao.BD_Falcon, Clas_Main.Integracao.BD_Mcpse_Nss, lstrTabela, "", "", lstrTabela)
    End Sub

    ''' <summary>
    ''' Lê a linha de pTabela pelo id ("Geral") ou a partir dele ("First", "Previous", "Next",
    ''' "Last"), como o Localizar das telas, e preenche as caixas com id, id_aneel e descricao.
    ''' </summary>
    Public Shared Sub Localizar_Tabelas(ByVal pId As Double, ByVal pTabela As String, ByVal pControles() As Control, ByVal pstr_Navega As String, ByVal pReservado As String)
        Dim lstrSQL As String = "SELECT `id`, `id_aneel`, `descricao` FROM " & Clas_Main.Integracao.BD_Mcpse_Nss & "." & pTabela
        Dim ladoRst As New ADODB.Recordset
        Dim lValores As Object() = Nothing

        If pstr_Navega = "Previous" Or pstr_Navega = "Geral" Or pstr_Navega = "Next" Then
            lstrSQL &= " WHERE `id` " & IIf(pstr_Navega = "Previous", " < ", IIf(pstr_Navega = "Next", " > ", " = ")) & "?"
            lValores = {pId}
        End If
        If pstr_Navega = "Previous" Or pstr_Navega = "Last" Then lstrSQL &= " ORDER BY `id` DESC LIMIT 0, 1"
        If pstr_Navega = "Next" Or pstr_Navega = "First" Then lstrSQL &= " ORDER BY `id` ASC LIMIT 0, 1"
        If pstr_Navega = "Geral" Then
            pControles(1).Text = ""
            pControles(2).Text = ""
        End If

        If Clas_MySQL.Query_Consult(lstrSQL, ladoRst, True, True, lValores) Then
            If ladoRst.RecordCount > 0 Then
                pControles(0).Text = ladoRst.Fields("id").Value.ToString
                pControles(1).Text = IIf(IsDBNull(ladoRst.Fields("id_aneel").Value), "", ladoRst.Fields("id_aneel").Value)
                pControles(2).Text = IIf(IsDBNull(ladoRst.Fields("descricao").Value), "", ladoRst.Fields("descricao").Value)
            ElseIf pstr_Navega = "Geral" Then
                MessageBox.Show("Registro inválido, tente outro!", Clas_Main.Default_MessageBox_System, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                If pControles(0).Enabled Then
                    pControles(0).Text = 0
                    pControles(0).Focus()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' As setas btn_Reg_Pri_, btn_Reg_Ant_, btn_Reg_Prox_ e btn_Reg_Ult_ seguidas da sub-tabela
    ''' andam por ela a partir do id da primeira caixa.
    ''' </summary>
    Public Shared Sub btn_Reg_Navega_Sub_Tabelas_Click(ByVal sender As Object, ByVal pControles() As Control, ByVal pReservado As String)
        Dim lstrPartes() As String = sender.Name.ToString.Split("_"c)
        Dim lstrNavega As String = New Dictionary(Of String, String) From {{"Pri", "First"}, {"Ant", "Previous"}, {"Prox", "Next"}, {"Ult", "Last"}}(lstrPartes(2))

        Localizar_Tabelas(IIf(IsNumeric(pControles(0).Text), pControles(0).Text, 0), String.Join("_", lstrPartes.Skip(3)).ToLower, pControles, lstrNavega, pReservado)
    End Sub

    ''' <summary>
    ''' Um id positivo e mudado desde a entrada na caixa carrega a sua linha; a caixa esvaziada volta
    ''' a "0", como as caixas de id das telas.
    ''' </summary>
    Public Shared Sub Id_Sub_Tabelas_LostFocus(ByVal sender As Object, ByVal pId_Entrada As Double, ByVal pControles() As Control, ByVal pReservado As String)
        If IIf(IsNumeric(sender.Text), sender.Text, 0) > 0 Then
            If pId_Entrada <> CDbl(sender.Text) Then Localizar_Tabelas(CDbl(sender.Text), sender.Name.ToString.Replace(Clas_Objetos.CO_TextBox_Id, "").ToLower, pControles, "Geral", pReservado)
        ElseIf sender.Text.ToString.Trim.Length = 0 Then
            sender.Text = "0"
        End If
    End Sub

End Class
