Imports Falcon_Sup

''' <summary>
''' Pesquisa sobre qualquer tabela, descrita pelo information_schema.
''' </summary>
Public Class Clas_Pesquisa

    ''' <summary>
    ''' Abre a pesquisa sobre pSchema.pTabela, dona pForm, com a tabela e as colunas descritas pelos
    ''' seus comentários; a escolha chama pMetodo do formulário com o id da linha (e pSegundo_Parametro,
    ''' quando dado). pSchema_Dicionario é o esquema do dicionário do sistema.
    ''' </summary>
    Public Shared Sub Pesquisar_Tabela_Dinamico(ByVal pForm As Form, ByVal pMetodo As String, ByVal pSchema_Dicionario As String, ByVal pSchema As String, ByVal pTabela As String, ByVal pCriterio As String, ByVal pOrdem As String, ByVal pSegundo_Parametro As String)
        Dim ladoRst As New ADODB.Recordset
        Dim lColunas As New List(Of String)
        Dim lTitulos As New List(Of String)

        If Not Clas_MySQL.Query_Consult("SELECT COLUMN_NAME, COLUMN_COMMENT FROM " & Clas_MySQL.MySql_Information_Schema & ".COLUMNS WHERE TABLE_SCHEMA = ? AND TABLE_NAME = ? ORDER BY ORDINAL_POSITION", ladoRst, True, True, {pSchema, pTabela}) Then Exit Sub
        Do Until ladoRst.EOF
            lColunas.Add("`" & ladoRst.Fields("COLUMN_NAME").Value.ToString & "`")
            lTitulos.Add(IIf(ladoRst.Fields("COLUMN_COMMENT").Value.ToString = "", ladoRst.Fields("COLUMN_NAME").Value, ladoRst.Fields("COLUMN_COMMENT").Value))
            ladoRst.MoveNext()
        Loop

        Dim lfrmPesquisaSimples As New Frm_Pesquisa_Simples
        Dim lAlinhamento(lColunas.Count - 1, 1) As String
        For i As Integer = 0 To lColunas.Count - 1
            lAlinhamento(i, 0) = lTitulos(i)
            lAlinhamento(i, 1) = "E"
        Next
        lfrmPesquisaSimples.P0_Search_Window_Title = Clas_Main.Get_Table_Comment(pTabela, pSchema)
        lfrmPesquisaSimples.P1_Origin_Method = pMetodo
        lfrmPesquisaSimples.P2_Table_Name = pSchema & "." & pTabela
        lfrmPesquisaSimples.P3_Optional_Criterion = pCriterio
        lfrmPesquisaSimples.P4_Order_By = pOrdem
        lfrmPesquisaSimples.P5_Columns_Friend_Alignment = lAlinhamento
        lfrmPesquisaSimples.P6_Columns_Name = lColunas.ToArray
        lfrmPesquisaSimples.P7_Columns_Filter = lColunas.ToArray
        lfrmPesquisaSimples.P8_Return_Result = True
        lfrmPesquisaSimples.P10_Return_Columns_Deal = lColunas.IndexOf("`id`")
        lfrmPesquisaSimples.P11_Return_Second_Parameter = pSegundo_Parametro
        lfrmPesquisaSimples.Show(pForm)
    End Sub

End Class
