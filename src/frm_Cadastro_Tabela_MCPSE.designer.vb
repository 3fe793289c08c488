<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Cadastro_Tabela_MCPSE
    Inherits System.Windows.Forms.Form

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ts_Barra_Opcoes = New System.Windows.Forms.ToolStrip()
        Me.tsb_Fechar = New System.Windows.Forms.ToolStripButton()
        Me.gbx_Tabelas = New System.Windows.Forms.GroupBox()
        Me.dwg_Tabelas = New System.Windows.Forms.DataGridView()
        Me.ts_Barra_Opcoes.SuspendLayout()
        Me.gbx_Tabelas.SuspendLayout()
        CType(Me.dwg_Tabelas, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ts_Barra_Opcoes
        '
        Me.ts_Barra_Opcoes.ImageScalingSize = New System.Drawing.Size(32, 32)
        Me.ts_Barra_Opcoes.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsb_Fechar})
        Me.ts_Barra_Opcoes.Location = New System.Drawing.Point(0, 0)
        Me.ts_Barra_Opcoes.Name = "ts_Barra_Opcoes"
        Me.ts_Barra_Opcoes.Size = New System.Drawing.Size(933, 54)
        Me.ts_Barra_Opcoes.TabIndex = 0
        Me.ts_Barra_Opcoes.Text = "ToolStrip1"
        '
        'tsb_Fechar
        '
        Me.tsb_Fechar.Image = My.Resources.Resources.home
        Me.tsb_Fechar.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsb_Fechar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_Fechar.Name = "tsb_Fechar"
        Me.tsb_Fechar.Size = New System.Drawing.Size(46, 51)
        Me.tsb_Fechar.Text = "&Fechar"
        Me.tsb_Fechar.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'gbx_Tabelas
        '
        Me.gbx_Tabelas.Controls.Add(Me.dwg_Tabelas)
        Me.gbx_Tabelas.Location = New System.Drawing.Point(12, 57)
        Me.gbx_Tabelas.Name = "gbx_Tabelas"
        Me.gbx_Tabelas.Size = New System.Drawing.Size(909, 450)
        Me.gbx_Tabelas.TabIndex = 1
        Me.gbx_Tabelas.TabStop = False
        '
        'dwg_Tabelas
        '
        Me.dwg_Tabelas.AllowUserToAddRows = False
        Me.dwg_Tabelas.AllowUserToDeleteRows = False
        Me.dwg_Tabelas.AllowUserToOrderColumns = True
        Me.dwg_Tabelas.AllowUserToResizeRows = False
        Me.dwg_Tabelas.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dwg_Tabelas.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dwg_Tabelas.EnableHeadersVisualStyles = False
        Me.dwg_Tabelas.Location = New System.Drawing.Point(3, 19)
        Me.dwg_Tabelas.MultiSelect = False
        Me.dwg_Tabelas.Name = "dwg_Tabelas"
        Me.dwg_Tabelas.ReadOnly = True
        Me.dwg_Tabelas.RowHeadersVisible = False
        Me.dwg_Tabelas.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dwg_Tabelas.ShowCellErrors = False
        Me.dwg_Tabelas.ShowCellToolTips = False
        Me.dwg_Tabelas.ShowEditingIcon = False
        Me.dwg_Tabelas.ShowRowErrors = False
        Me.dwg_Tabelas.Size = New System.Drawing.Size(903, 428)
        Me.dwg_Tabelas.TabIndex = 2
        '
        'frm_Cadastro_Tabela_MCPSE
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(933, 519)
        Me.Controls.Add(Me.gbx_Tabelas)
        Me.Controls.Add(Me.ts_Barra_Opcoes)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_Cadastro_Tabela_MCPSE"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Cadastro de Tabela do Manual de Controle Patrimonial do Setor Elétrico"
        Me.ts_Barra_Opcoes.ResumeLayout(False)
        Me.ts_Barra_Opcoes.PerformLayout()
        Me.gbx_Tabelas.ResumeLayout(False)
        CType(Me.dwg_Tabelas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ts_Barra_Opcoes As System.Windows.Forms.ToolStrip
    Friend WithEvents tsb_Fechar As System.Windows.Forms.ToolStripButton
    Friend WithEvents gbx_Tabelas As System.Windows.Forms.GroupBox
    Friend WithEvents dwg_Tabelas As System.Windows.Forms.DataGridView
End Class
