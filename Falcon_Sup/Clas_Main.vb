''' <summary>
''' Dados e regras gerais do sistema.
''' </summary>
Public Class Clas_Main

    ''' <summary>
    ''' Nomes dos esquemas do banco, usados no SQL como esquema.tabela.
    ''' </summary>
    Public NotInheritable Class Integracao
        ''' <summary>Esquema do dicionário do sistema.</summary>
        Public Const BD_Falcon As String = "falcon"
        ''' <summary>Esquema das tabelas do MCPSE.</summary>
        Public Const BD_Mcpse_Nss As String = "mcpse_nss"
    End Class

    ''' <summary>
    ''' O usuário corrente, preenchido na inicialização.
    ''' </summary>
    Public Class Clas_Usuario
        Public Id As Integer
        Public Name As String = ""
    End Class

    Public Shared Usuario As New Clas_Usuario

    Public Const Default_MessageBox_System As String = "Falcon"

    ''' <summary>
    ''' O texto pronto para ficar dentro de um literal MySQL entre aspas simples; com pbln_Aspas
    ''' as aspas vêm junto.
    ''' </summary>
    Public Shared Function Set_String_MySql(ByVal pstrTexto As String, ByVal pbln_Aspas As Boolean) As String
        Dim lstrTexto As String = pstrTexto.Replace("\", "\\").Replace("'", "''")
        Return IIf(pbln_Aspas, "'" & lstrTexto & "'", lstrTexto)
    End Function

    ''' <summary>
    ''' "" quando todos os controles têm texto; senão a mensagem com a AccessibleDescription de
    ''' cada controle vazio.
    ''' </summary>
    Public Shared Function TestarCampos(ByVal pControles() As Control) As String
        Dim lstrVazios As String = ""

        For Each lControle As Control In pControles
            If lControle.Text.Trim = "" Then lstrVazios &= vbCrLf & "- " & lControle.AccessibleDescription
        Next
        Return IIf(lstrVazios = "", "", "Preencha o(s) campo(s) obrigatório(s):" & lstrVazios)
    End Function

    ''' <summary>
    ''' True quando "SELECT pCampo FROM pTabela WHERE pCriterio" acha uma linha.
    ''' </summary>
    Public Shared Function VerificaRegistroTabela(ByVal pCampo As String, ByVal pTabela As String, ByVal pCriterio As String) As Boolean
        Dim ladoRst As New ADODB.Recordset

        Return Clas_MySQL.Query_Consult("SELECT " & pCampo & " FROM " & pTabela & " WHERE " & pCriterio & " LIMIT 1", ladoRst, True, True) AndAlso ladoRst.RecordCount > 0
    End Function

    ''' <summary>
    ''' True quando alguma linha de outra tabela aponta para o id, pelas chaves estrangeiras que o
    ''' information_schema lista para a tabela. pReservado vem Nothing de todos os chamadores.
    ''' </summary>
    Public Shared Function Verifica_Registro_Em_Uso(ByVal pSchema As String, ByVal pTabela As String, ByVal pId As Double, ByVal pReservado As Object) As Boolean
        Dim ladoChaves As New ADODB.Recordset
        Dim ladoUso As New ADODB.Recordset

        If pId = 0 Then Return False
        If Clas_MySQL.Query_Consult("SELECT TABLE_SCHEMA, TABLE_NAME, COLUMN_NAME FROM " & Clas_MySQL.MySql_Information_Schema & ".KEY_COLUMN_USAGE WHERE REFERENCED_TABLE_SCHEMA = ? AND REFERENCED_TABLE_NAME = ?", ladoChaves, True, True, {pSchema, pTabela}) Then
            Do Until ladoChaves.EOF
                With ladoChaves.Fields
                    If Clas_MySQL.Query_Consult("SELECT 1 FROM `" & .Item("TABLE_SCHEMA").Value & "`.`" & .Item("TABLE_NAME").Value & "` WHERE `" & .Item("COLUMN_NAME").Value & "` = ? LIMIT 1", ladoUso, True, True, {pId}) AndAlso ladoUso.RecordCount > 0 Then Return True
                End With
                ladoChaves.MoveNext()
            Loop
        End If
        Return False
    End Function

    ''' <summary>
    ''' O comentário da tabela no information_schema; "" para um nome em branco ou desconhecido.
    ''' </summary>
    Public Shared Function Get_Table_Comment(ByVal pTabela As String, ByVal pSchema As String) As String
        Dim ladoRst As New ADODB.Recordset

        If pTabela.Trim = "" Then Return ""
        If Clas_MySQL.Query_Consult("SELECT TABLE_COMMENT FROM " & Clas_MySQL.MySql_Information_Schema & "." & Clas_MySQL.MySql_Schema_Tables & " WHERE TABLE_SCHEMA = ? AND TABLE_NAME = ?", ladoRst, True, True, {pSchema, pTabela}) AndAlso ladoRst.RecordCount > 0 Then
            Return ladoRst.Fields("TABLE_COMMENT").Value.ToString
        End If
        Return ""
    End Function

End Class
