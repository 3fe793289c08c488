''' <summary>
''' Formulário responsável pelo gerenciamento das 
''' tabelas do Manual de Controle Patrimonial do Setor Elétrico
''' </summary>
Public Class frm_Cadastro_Tabela_MCPSE
#Region "Variáveis Globais"

    ''' <summary>
    ''' Left empty, the owner is never notified on close.
    ''' </summary>
    Dim istrMetodo_Elimina_Form_Lista As String = "" 'Método do objeto que chamou o form, que deve ser chamado no evento Closing

#End Region

#Region "Construtor"

    ''' <summary>
    ''' Construtor
    ''' </summary>
    Public Sub New(Optional ByVal pMetodo_Elimina_Form_Lista As String = "")

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        istrMetodo_Elimina_Form_Lista = pMetodo_Elimina_Form_Lista

    End Sub

#End Region

#Region "Eventos do Form"

    ''' <summary>
    ''' Evento ao carregar o form
    ''' </summary>
    Private Sub frm_Cadastro_Tabela_MCPSE_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load

        With Me  'Executa as tarefas do formulário
            If Not .Owner Is Nothing Then .Icon = .Owner.Icon 'Associa o ícone do formulário ao utilizado no Form Pai
            Carrega_Tabelas() 'Carrega as tabelas que serão exibidas no grid
        End With

    End Sub

    Private Sub frm_Cadastro_Tabela_MCPSE_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed

        With Me 'Coloca o form sendo destruído em primeiro plano, libera a memória e finaliza o form
            ' Owner is read before Dispose runs.
            If Not .Owner Is Nothing Then .Owner.BringToFront()
            .Dispose()
        End With

    End Sub

    Private Sub frm_Cadastro_Tabela_MCPSE_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        With Me
            If Not .Owner Is Nothing Then
                If Not istrMetodo_Elimina_Form_Lista.Trim = "" Then
                    ' The owner must have a public method with this exact name taking this form,
                    ' or the late-bound call fails at run time; it runs only with an owner set and
                    ' a non-blank name.
                    CallByName(.Owner, istrMetodo_Elimina_Form_Lista, CallType.Method, Me)
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' Fecha o formulário
    ''' </summary>
    Private Sub tsb_Fechar_Click(sender As Object, e As System.EventArgs) Handles tsb_Fechar.Click
        Close()
    End Sub

#End Region

#Region "Procedimentos Gerais - Carrega Tabelas"

    Private Sub Carrega_Tabelas()
        Dim strSQL As New System.Text.StringBuilder

        strSQL.Append("SELECT TABLE_NAME 'Tabela', TABLE_COMMENT 'Descrição' ")
        strSQL.Append("  FROM " & Falcon_Sup.Clas_MySQL.MySql_Information_Schema & "." & _
                      Falcon_Sup.Clas_MySQL.MySql_Schema_Tables)
        strSQL.Append(" WHERE TABLE_SCHEMA = '" & Falcon_Sup.Clas_Main.Integracao.BD_Mcpse_Nss & "' ")
        strSQL.Append("  AND TABLE_TYPE = 'BASE TABLE' ")
        strSQL.Append("  AND TABLE_NAME NOT IN ('cm', 'cm_d1', 'cm_d2', 'cm_d3', 'tipo_bem', 'tuc')")

        Falcon_Sup.Clas_MySQL.FillDataGrid(strSQL.ToString, dwg_Tabelas)

        dwg_Tabelas.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
        ' Relies on the query returning at least one column; the name column fits its content and
        ' the rest fill the grid.
        dwg_Tabelas.Columns(0).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells

    End Sub

    Private Sub dwg_Tabelas_DoubleClick(sender As Object, e As System.EventArgs) Handles dwg_Tabelas.DoubleClick

        With dwg_Tabelas
            If .Rows.Count > 0 Then
                ' MultiSelect is off, so index 0 is the only selected row.
                If .SelectedRows.Count > 0 Then
                    ' "Tabela" is the alias given in the SELECT, so renaming it breaks this
                    ' lookup. Passing Me makes this form the owner of the window opened.
                    Dim frmNewCadastro As New frm_Cadastro_Dinamico("", .SelectedRows(0).Cells("Tabela").Value.ToString)
                    frmNewCadastro.Show(Me)
                End If
            End If
        End With
    End Sub
#End Region

End Class
