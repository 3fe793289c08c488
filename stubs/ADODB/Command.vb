' Substitui o ADO (ADODB.Command, COM) para o Falcon_Pat: um comando com valores nos marcadores
' "?", executado pelo MySqlConnector no servidor MariaDB.
Public Class Command
    Public Property ActiveConnection As Connection
    Public Property CommandText As String

    ''' <summary>
    ''' Parameters traz os valores dos marcadores "?", na ordem, como no ADO.
    ''' </summary>
    Public Function Execute(Optional ByRef RecordsAffected As Object = Nothing, Optional Parameters As Object() = Nothing) As Recordset
        Return New Recordset(ActiveConnection.Executar(CommandText, Parameters))
    End Function
End Class
