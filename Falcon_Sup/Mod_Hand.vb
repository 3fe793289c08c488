''' <summary>
''' Rotinas de gravação.
''' </summary>
Public Module Mod_Hand

    ''' <summary>
    ''' O id que o último INSERT da conexão gerou; lido dentro da transação de quem chama.
    ''' </summary>
    Public Function Get_Last_Insert_ID(ByVal pTabela As String, ByVal pReservado As String) As Long
        Dim ladoRst As New ADODB.Recordset

        Clas_MySQL.Query_Consult("SELECT LAST_INSERT_ID() AS id", ladoRst, False, True)
        Return CLng(ladoRst.Fields("id").Value)
    End Function

End Module
