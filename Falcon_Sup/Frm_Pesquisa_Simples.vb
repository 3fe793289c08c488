''' <summary>
''' Janela de pesquisa: lista as linhas de uma tabela (ou consulta), filtra pelo texto digitado e
''' devolve a escolha ao formulário dono, chamando o método P1 pelo nome.
''' </summary>
Public Class Frm_Pesquisa_Simples
    Inherits Form

    ''' <summary>Título da janela.</summary>
    Public P0_Search_Window_Title As String = ""
    ''' <summary>Método do dono chamado com o valor escolhido.</summary>
    Public P1_Origin_Method As String = ""
    ''' <summary>A tabela (esquema.tabela), ou a consulta inteira quando P12 é True.</summary>
    Public P2_Table_Name As String = ""
    Public P3_Optional_Criterion As String = ""
    Public P4_Order_By As String = ""
    ''' <summary>Título e alinhamento de cada coluna: "E" esquerda, "D" direita, "C" centro.</summary>
    Public P5_Columns_Friend_Alignment As String(,)
    ''' <summary>Colunas mostradas.</summary>
    Public P6_Columns_Name As String()
    ''' <summary>Colunas em que o texto digitado é procurado.</summary>
    Public P7_Columns_Filter As String()
    ''' <summary>Se a escolha devolve o valor ao dono.</summary>
    Public P8_Return_Result As Boolean = True
    Public P9_Group_By As String = ""
    ''' <summary>Índice da coluna cujo valor é devolvido.</summary>
    Public P10_Return_Columns_Deal As Integer = 0
    ''' <summary>Segundo argumento do método P1, quando não vazio.</summary>
    Public P11_Return_Second_Parameter As String = ""
    Public P12_Completed_Query As Boolean = False

    Friend WithEvents txt_Filtro As New TextBox With {.Dock = DockStyle.Top}
    Friend WithEvents dgv_Pesquisa As New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .MultiSelect = False, .RowHeadersVisible = False,
        .AllowUserToAddRows = False, .AllowUserToDeleteRows = False, .SelectionMode = DataGridViewSelectionMode.FullRowSelect,
        .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill}

    Public Sub New()
        Me.ShowInTaskbar = False
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.ClientSize = New Size(700, 400)
        Me.Controls.Add(dgv_Pesquisa)
        Me.Controls.Add(txt_Filtro)
    End Sub

    Private Sub Frm_Pesquisa_Simples_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.Text = P0_Search_Window_Title
        Carrega_Pesquisa()
    End Sub

    Private Sub txt_Filtro_TextChanged(sender As Object, e As EventArgs) Handles txt_Filtro.TextChanged
        Carrega_Pesquisa()
    End Sub

    Private Sub Carrega_Pesquisa()
        Dim lstrSQL As String = "SELECT " & String.Join(", ", P6_Columns_Name) & " FROM " & IIf(P12_Completed_Query, "(" & P2_Table_Name & ") AS pesquisa", P2_Table_Name)
        Dim lstrCriterio As String = P3_Optional_Criterion
        Dim lValores As New List(Of Object)

        ' O texto digitado vai como valor de cada LIKE, nunca no SQL.
        If txt_Filtro.Text <> "" Then
            Dim lstrFiltro As String = "(" & String.Join(" OR ", P7_Columns_Filter.Select(Function(c) c & " LIKE ?")) & ")"
            lstrCriterio = IIf(lstrCriterio = "", lstrFiltro, "(" & lstrCriterio & ") AND " & lstrFiltro)
            lValores.AddRange(P7_Columns_Filter.Select(Function(c) "%" & txt_Filtro.Text & "%"))
        End If
        If lstrCriterio <> "" Then lstrSQL &= " WHERE " & lstrCriterio
        If P9_Group_By <> "" Then lstrSQL &= " GROUP BY " & P9_Group_By
        If P4_Order_By <> "" Then lstrSQL &= " ORDER BY " & P4_Order_By

        Clas_MySQL.FillDataGrid(lstrSQL, dgv_Pesquisa, lValores.ToArray)

        For i As Integer = 0 To Math.Min(P5_Columns_Friend_Alignment.GetLength(0), dgv_Pesquisa.Columns.Count) - 1
            dgv_Pesquisa.Columns(i).HeaderText = P5_Columns_Friend_Alignment(i, 0)
            dgv_Pesquisa.Columns(i).DefaultCellStyle.Alignment = IIf(P5_Columns_Friend_Alignment(i, 1) = "D", DataGridViewContentAlignment.MiddleRight, IIf(P5_Columns_Friend_Alignment(i, 1) = "C", DataGridViewContentAlignment.MiddleCenter, DataGridViewContentAlignment.MiddleLeft))
        Next
    End Sub

    Private Sub dgv_Pesquisa_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Pesquisa.CellDoubleClick
        ' Só uma linha; o duplo clique no cabeçalho não escolhe.
        If e.RowIndex >= 0 Then Escolher()
    End Sub

    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, keyData As Keys) As Boolean
        ' Enter escolhe a linha corrente, no grid ou no filtro.
        If keyData = Keys.Enter Then
            Escolher()
            Return True
        End If
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    Private Sub Escolher()
        If dgv_Pesquisa.CurrentRow Is Nothing Then Exit Sub
        If P8_Return_Result Then
            Dim lValor As Object = dgv_Pesquisa.CurrentRow.Cells(P10_Return_Columns_Deal).Value
            If String.IsNullOrEmpty(P11_Return_Second_Parameter) Then
                CallByName(Me.Owner, P1_Origin_Method, CallType.Method, lValor)
            Else
                CallByName(Me.Owner, P1_Origin_Method, CallType.Method, lValor, P11_Return_Second_Parameter)
            End If
        End If
        Me.Close()
    End Sub

End Class
