''' <summary>
''' A conexão do sistema com o banco e as consultas sobre ela.
''' </summary>
Public Class Clas_MySQL

    ''' <summary>
    ''' A conexão única do sistema, aberta na inicialização.
    ''' </summary>
    Public Shared Adodb_Connection As New ADODB.Connection

    Public Const MySql_Information_Schema As String = "information_schema"
    Public Const MySql_Schema_Tables As String = "TABLES"

    ''' <summary>
    ''' Abre padoRst com as linhas de pstrSQL; pValores preenche os marcadores "?", na ordem.
    ''' pbln_Mensagem mostra o erro ao usuário; pbln_Cursor_Cliente pede o cursor do lado do
    ''' cliente, o único que há.
    ''' </summary>
    Public Shared Function Query_Consult(ByVal pstrSQL As String, ByRef padoRst As ADODB.Recordset, Optional ByVal pbln_Mensagem As Boolean = True, Optional ByVal pbln_Cursor_Cliente As Boolean = True, Optional ByVal pValores As Object() = Nothing) As Boolean
        Try
            Dim ladoCommand As New ADODB.Command With {.ActiveConnection = Adodb_Connection, .CommandText = pstrSQL}
            padoRst = ladoCommand.Execute(, pValores)
            Return True
        Catch ex As Exception
            If pbln_Mensagem Then MessageBox.Show("Erro: " & ex.Message, Clas_Main.Default_MessageBox_System, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Preenche o grid com as linhas da consulta; as colunas levam os nomes (apelidos) do SELECT.
    ''' </summary>
    Public Shared Sub FillDataGrid(ByVal pstrSQL As String, ByRef pdgv_Grid As DataGridView, Optional ByVal pValores As Object() = Nothing)
        Dim ladoRst As New ADODB.Recordset
        Dim ltbl_Dados As New DataTable

        If Query_Consult(pstrSQL, ladoRst, True, True, pValores) Then
            For i As Integer = 0 To ladoRst.Fields.Count - 1
                ltbl_Dados.Columns.Add(ladoRst.Fields(i).Name, GetType(Object))
            Next
            Do Until ladoRst.EOF
                ltbl_Dados.Rows.Add(Enumerable.Range(0, ladoRst.Fields.Count).Select(Function(i) ladoRst.Fields(i).Value).ToArray())
                ladoRst.MoveNext()
            Loop
            ladoRst.Close()
        End If
        pdgv_Grid.DataSource = ltbl_Dados
    End Sub

End Class
