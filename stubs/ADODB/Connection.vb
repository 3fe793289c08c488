' Substitui o ADO (ADODB.Connection, COM) para o Falcon_Pat: cada comando vai ao servidor MariaDB
' pelo MySqlConnector, numa só conexão aberta, e as falhas do servidor ficam em Errors.
Imports MySqlConnector

Public Class Connection
    Private iConexao As MySqlConnection

    ''' <summary>
    ''' Erros do servidor na última operação; esvaziado no início de cada uma.
    ''' </summary>
    Public ReadOnly Property Errors As New List(Of [Error])

    Public Sub Open(ConnectionString As String)
        iConexao = New MySqlConnection(ConnectionString)
        Errors.Clear()
        Try
            iConexao.Open()
        Catch ex As MySqlException
            Errors.Add(New [Error] With {.Description = ex.Message})
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Executa qualquer comando (inclusive START TRANSACTION, COMMIT e ROLLBACK); um SELECT devolve
    ''' o Recordset aberto com as suas linhas.
    ''' </summary>
    Public Function Execute(CommandText As String) As Recordset
        Return New Recordset(Executar(CommandText, Nothing))
    End Function

    ''' <summary>
    ''' Executa o SQL com os valores nos marcadores "?", na ordem. Devolve as linhas lidas, ou Nothing
    ''' quando o comando não retorna linhas.
    ''' </summary>
    Friend Function Executar(pSQL As String, pValores As Object()) As DataTable
        Errors.Clear()
        Try
            Using lcmd As New MySqlCommand(pSQL, iConexao)
                If pValores IsNot Nothing Then
                    For Each lValor As Object In pValores
                        lcmd.Parameters.Add(New MySqlParameter With {.Value = lValor})
                    Next
                End If
                Using lLeitor As MySqlDataReader = lcmd.ExecuteReader()
                    If lLeitor.FieldCount = 0 Then Return Nothing
                    Dim lTabela As New DataTable
                    For i As Integer = 0 To lLeitor.FieldCount - 1
                        lTabela.Columns.Add(lLeitor.GetName(i), GetType(Object))
                    Next
                    While lLeitor.Read()
                        Dim lValores(lLeitor.FieldCount - 1) As Object
                        lLeitor.GetValues(lValores)
                        lTabela.Rows.Add(lValores)
                    End While
                    Return lTabela
                End Using
            End Using
        Catch ex As MySqlException
            Errors.Add(New [Error] With {.Description = ex.Message})
            Throw
        End Try
    End Function
End Class

Public Class [Error]
    Public Property Description As String
End Class
