<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmConsulta
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.gbCriterio = New System.Windows.Forms.GroupBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.btnOK = New System.Windows.Forms.Button
        Me.txtValor = New System.Windows.Forms.TextBox
        Me.cboParametro = New System.Windows.Forms.ComboBox
        Me.cboCampo = New System.Windows.Forms.ComboBox
        Me.gbResultado = New System.Windows.Forms.GroupBox
        Me.gdvConsulta = New System.Windows.Forms.DataGridView
        Me.gbCriterio.SuspendLayout()
        Me.gbResultado.SuspendLayout()
        CType(Me.gdvConsulta, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'gbCriterio
        '
        Me.gbCriterio.Controls.Add(Me.Label3)
        Me.gbCriterio.Controls.Add(Me.Label2)
        Me.gbCriterio.Controls.Add(Me.Label1)
        Me.gbCriterio.Controls.Add(Me.btnOK)
        Me.gbCriterio.Controls.Add(Me.txtValor)
        Me.gbCriterio.Controls.Add(Me.cboParametro)
        Me.gbCriterio.Controls.Add(Me.cboCampo)
        Me.gbCriterio.Location = New System.Drawing.Point(13, 13)
        Me.gbCriterio.Name = "gbCriterio"
        Me.gbCriterio.Size = New System.Drawing.Size(495, 79)
        Me.gbCriterio.TabIndex = 0
        Me.gbCriterio.TabStop = False
        Me.gbCriterio.Text = "Critério"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(304, 20)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(31, 13)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "Valor"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(156, 20)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(55, 13)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Parâmetro"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(7, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(40, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Campo"
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(440, 38)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(38, 23)
        Me.btnOK.TabIndex = 3
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'txtValor
        '
        Me.txtValor.Location = New System.Drawing.Point(307, 41)
        Me.txtValor.Name = "txtValor"
        Me.txtValor.Size = New System.Drawing.Size(127, 20)
        Me.txtValor.TabIndex = 2
        '
        'cboParametro
        '
        Me.cboParametro.FormattingEnabled = True
        Me.cboParametro.Location = New System.Drawing.Point(159, 41)
        Me.cboParametro.Name = "cboParametro"
        Me.cboParametro.Size = New System.Drawing.Size(142, 21)
        Me.cboParametro.TabIndex = 1
        '
        'cboCampo
        '
        Me.cboCampo.FormattingEnabled = True
        Me.cboCampo.Location = New System.Drawing.Point(6, 41)
        Me.cboCampo.Name = "cboCampo"
        Me.cboCampo.Size = New System.Drawing.Size(147, 21)
        Me.cboCampo.TabIndex = 0
        '
        'gbResultado
        '
        Me.gbResultado.Controls.Add(Me.gdvConsulta)
        Me.gbResultado.Location = New System.Drawing.Point(13, 98)
        Me.gbResultado.Name = "gbResultado"
        Me.gbResultado.Size = New System.Drawing.Size(495, 237)
        Me.gbResultado.TabIndex = 1
        Me.gbResultado.TabStop = False
        Me.gbResultado.Text = "Resultado"
        '
        'gdvConsulta
        '
        Me.gdvConsulta.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gdvConsulta.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gdvConsulta.Location = New System.Drawing.Point(3, 16)
        Me.gdvConsulta.Name = "gdvConsulta"
        Me.gdvConsulta.Size = New System.Drawing.Size(489, 218)
        Me.gdvConsulta.TabIndex = 0
        '
        'frmConsulta
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(520, 347)
        Me.Controls.Add(Me.gbResultado)
        Me.Controls.Add(Me.gbCriterio)
        Me.Name = "frmConsulta"
        Me.Text = "Consulta"
        Me.gbCriterio.ResumeLayout(False)
        Me.gbCriterio.PerformLayout()
        Me.gbResultado.ResumeLayout(False)
        CType(Me.gdvConsulta, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents gbCriterio As System.Windows.Forms.GroupBox
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents txtValor As System.Windows.Forms.TextBox
    Friend WithEvents cboParametro As System.Windows.Forms.ComboBox
    Friend WithEvents cboCampo As System.Windows.Forms.ComboBox
    Friend WithEvents gbResultado As System.Windows.Forms.GroupBox
    Friend WithEvents gdvConsulta As System.Windows.Forms.DataGridView
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label

End Class
