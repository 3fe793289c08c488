''' <summary>
''' Mostra a auditoria de um registro: quando foi cadastrado e quem o alterou por último, e quando.
''' </summary>
Public Class Frm_Visualiza_Auditoria
    Inherits Form

    ''' <summary>
    ''' Fills the space above the docked Fechar button; the padding keeps the three text lines away
    ''' from the window edges.
    ''' </summary>
    Friend WithEvents lbl_Auditoria As New Label With {.Dock = DockStyle.Fill, .Padding = New Padding(10)}
    ''' <summary>
    ''' Its DialogResult closes the window when it is shown with ShowDialog, so no click handler is
    ''' needed.
    ''' </summary>
    Friend WithEvents btn_Fechar As New Button With {.Text = "&Fechar", .Dock = DockStyle.Bottom, .DialogResult = DialogResult.OK}

    ''' <summary>
    ''' pSchema and pTabela go into the SQL between backquotes, while pId is passed as the value of
    ''' the "?" marker.
    ''' </summary>
    Public Sub New(ByVal pSchema As String, ByVal pTabela As String, ByVal pId As Double)
        Dim ladoRst As New ADODB.Recordset

        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ShowInTaskbar = False
        Me.StartPosition = FormStartPosition.CenterParent
        Me.ClientSize = New Size(420, 140)
        ' pId is joined as text, so an id of 7 gives "Código: 7" in the title.
        Me.Text = "Auditoria - " & pTabela & " - Código: " & pId
        Me.Controls.Add(lbl_Auditoria)
        Me.Controls.Add(btn_Fechar)
        ' Enter and Esc both press Fechar.
        Me.AcceptButton = btn_Fechar
        Me.CancelButton = btn_Fechar

        ' The table must have id and the four audit columns. If the query fails, the error message
        ' is shown and the label falls through to the not-found text.
        If Clas_MySQL.Query_Consult("SELECT `dt_cadastro`, `id_usuario`, `ds_usuario`, `data_hora_usuario` FROM `" & pSchema & "`.`" & pTabela & "` WHERE `id` = ?", ladoRst, True, True, {pId}) AndAlso ladoRst.RecordCount > 0 Then
            With ladoRst.Fields
                ' A NULL dt_cadastro prints as 01/01/1900 00:00:00, and a NULL data_hora_usuario
                ' prints "Não houve movimentação".
                lbl_Auditoria.Text = "Cadastrado em: " & Format(IIf(IsDBNull(.Item("dt_cadastro").Value), CDate("1900-01-01"), .Item("dt_cadastro").Value), "dd/MM/yyyy HH:mm:ss") & vbCrLf &
                    "Usuário: " & .Item("id_usuario").Value.ToString & " - " & .Item("ds_usuario").Value.ToString & vbCrLf &
                    "Última movimentação: " & If(IsDBNull(.Item("data_hora_usuario").Value), "Não houve movimentação", Format(.Item("data_hora_usuario").Value, "dd/MM/yyyy HH:mm:ss"))
            End With
        Else
            lbl_Auditoria.Text = "Registro não encontrado."
        End If
    End Sub

End Class
