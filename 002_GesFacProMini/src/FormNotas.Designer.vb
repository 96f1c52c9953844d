<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormNotas
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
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

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.LabelLeyendaPublicas = New System.Windows.Forms.Label()
        Me.TextBoxPublicas = New System.Windows.Forms.TextBox()
        Me.TextBoxPrivadas = New System.Windows.Forms.TextBox()
        Me.LabelLeyendaPrivadas = New System.Windows.Forms.Label()
        Me.ButtonAceptar = New System.Windows.Forms.Button()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.SuspendLayout()
        '
        'LabelLeyendaPublicas
        '
        Me.LabelLeyendaPublicas.AutoSize = True
        Me.LabelLeyendaPublicas.Location = New System.Drawing.Point(6, 6)
        Me.LabelLeyendaPublicas.Name = "LabelLeyendaPublicas"
        Me.LabelLeyendaPublicas.Size = New System.Drawing.Size(77, 13)
        Me.LabelLeyendaPublicas.TabIndex = 0
        Me.LabelLeyendaPublicas.Text = "Notas públicas"
        '
        'TextBoxPublicas
        '
        Me.TextBoxPublicas.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxPublicas.Location = New System.Drawing.Point(9, 22)
        Me.TextBoxPublicas.Multiline = True
        Me.TextBoxPublicas.Name = "TextBoxPublicas"
        Me.TextBoxPublicas.Size = New System.Drawing.Size(740, 150)
        Me.TextBoxPublicas.TabIndex = 1
        '
        'TextBoxPrivadas
        '
        Me.TextBoxPrivadas.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxPrivadas.Location = New System.Drawing.Point(9, 22)
        Me.TextBoxPrivadas.Multiline = True
        Me.TextBoxPrivadas.Name = "TextBoxPrivadas"
        Me.TextBoxPrivadas.Size = New System.Drawing.Size(740, 150)
        Me.TextBoxPrivadas.TabIndex = 3
        '
        'LabelLeyendaPrivadas
        '
        Me.LabelLeyendaPrivadas.AutoSize = True
        Me.LabelLeyendaPrivadas.Location = New System.Drawing.Point(6, 6)
        Me.LabelLeyendaPrivadas.Name = "LabelLeyendaPrivadas"
        Me.LabelLeyendaPrivadas.Size = New System.Drawing.Size(78, 13)
        Me.LabelLeyendaPrivadas.TabIndex = 2
        Me.LabelLeyendaPrivadas.Text = "Notas privadas"
        '
        'ButtonAceptar
        '
        Me.ButtonAceptar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonAceptar.Location = New System.Drawing.Point(680, 380)
        Me.ButtonAceptar.Name = "ButtonAceptar"
        Me.ButtonAceptar.Size = New System.Drawing.Size(75, 23)
        Me.ButtonAceptar.TabIndex = 23
        Me.ButtonAceptar.Text = "Cerrar"
        Me.ButtonAceptar.UseVisualStyleBackColor = True
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SplitContainer1.Location = New System.Drawing.Point(6, 8)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.LabelLeyendaPublicas)
        Me.SplitContainer1.Panel1.Controls.Add(Me.TextBoxPublicas)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.LabelLeyendaPrivadas)
        Me.SplitContainer1.Panel2.Controls.Add(Me.TextBoxPrivadas)
        Me.SplitContainer1.Size = New System.Drawing.Size(763, 364)
        Me.SplitContainer1.SplitterDistance = 180
        Me.SplitContainer1.TabIndex = 24
        '
        'FormNotas
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(772, 412)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.ButtonAceptar)
        Me.MinimizeBox = False
        Me.Name = "FormNotas"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Notas"
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.Panel2.PerformLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LabelLeyendaPublicas As System.Windows.Forms.Label
    Friend WithEvents TextBoxPublicas As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxPrivadas As System.Windows.Forms.TextBox
    Friend WithEvents LabelLeyendaPrivadas As System.Windows.Forms.Label
    Friend WithEvents ButtonAceptar As System.Windows.Forms.Button
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer

End Class
