<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormImprimirDocumento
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormImprimirDocumento))
        Me.CheckBoxFacturaComoRecibo = New System.Windows.Forms.CheckBox()
        Me.CheckBoxOriginalCopia = New System.Windows.Forms.CheckBox()
        Me.ButtonImpresionA5 = New System.Windows.Forms.Button()
        Me.ButtonImpresionA4 = New System.Windows.Forms.Button()
        Me.ButtonImpresionDirectaA4 = New System.Windows.Forms.Button()
        Me.ButtonImpresionDirectaA5 = New System.Windows.Forms.Button()
        Me.ButtonCancelar = New System.Windows.Forms.Button()
        Me.CheckBoxSinPrecios = New System.Windows.Forms.CheckBox()
        Me.CheckBoxSinLogo = New System.Windows.Forms.CheckBox()
        Me.SuspendLayout()
        '
        'CheckBoxFacturaComoRecibo
        '
        Me.CheckBoxFacturaComoRecibo.AutoSize = True
        Me.CheckBoxFacturaComoRecibo.ForeColor = System.Drawing.Color.White
        Me.CheckBoxFacturaComoRecibo.Location = New System.Drawing.Point(12, 260)
        Me.CheckBoxFacturaComoRecibo.Name = "CheckBoxFacturaComoRecibo"
        Me.CheckBoxFacturaComoRecibo.Size = New System.Drawing.Size(60, 17)
        Me.CheckBoxFacturaComoRecibo.TabIndex = 74
        Me.CheckBoxFacturaComoRecibo.Text = "Recibo"
        Me.CheckBoxFacturaComoRecibo.UseVisualStyleBackColor = True
        '
        'CheckBoxOriginalCopia
        '
        Me.CheckBoxOriginalCopia.AutoSize = True
        Me.CheckBoxOriginalCopia.Checked = True
        Me.CheckBoxOriginalCopia.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBoxOriginalCopia.ForeColor = System.Drawing.Color.White
        Me.CheckBoxOriginalCopia.Location = New System.Drawing.Point(12, 96)
        Me.CheckBoxOriginalCopia.Name = "CheckBoxOriginalCopia"
        Me.CheckBoxOriginalCopia.Size = New System.Drawing.Size(100, 17)
        Me.CheckBoxOriginalCopia.TabIndex = 73
        Me.CheckBoxOriginalCopia.Text = "Original + Copia"
        Me.CheckBoxOriginalCopia.UseVisualStyleBackColor = True
        '
        'ButtonImpresionA5
        '
        Me.ButtonImpresionA5.BackColor = System.Drawing.Color.Silver
        Me.ButtonImpresionA5.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonImpresionA5.Location = New System.Drawing.Point(12, 172)
        Me.ButtonImpresionA5.Name = "ButtonImpresionA5"
        Me.ButtonImpresionA5.Size = New System.Drawing.Size(261, 36)
        Me.ButtonImpresionA5.TabIndex = 71
        Me.ButtonImpresionA5.Text = "VISTA PREVIA DOBLE"
        Me.ButtonImpresionA5.UseVisualStyleBackColor = False
        '
        'ButtonImpresionA4
        '
        Me.ButtonImpresionA4.BackColor = System.Drawing.Color.Silver
        Me.ButtonImpresionA4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonImpresionA4.Location = New System.Drawing.Point(12, 54)
        Me.ButtonImpresionA4.Name = "ButtonImpresionA4"
        Me.ButtonImpresionA4.Size = New System.Drawing.Size(261, 36)
        Me.ButtonImpresionA4.TabIndex = 70
        Me.ButtonImpresionA4.Text = "VISTA PREVIA"
        Me.ButtonImpresionA4.UseVisualStyleBackColor = False
        '
        'ButtonImpresionDirectaA4
        '
        Me.ButtonImpresionDirectaA4.BackColor = System.Drawing.Color.Silver
        Me.ButtonImpresionDirectaA4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonImpresionDirectaA4.Location = New System.Drawing.Point(12, 12)
        Me.ButtonImpresionDirectaA4.Name = "ButtonImpresionDirectaA4"
        Me.ButtonImpresionDirectaA4.Size = New System.Drawing.Size(261, 36)
        Me.ButtonImpresionDirectaA4.TabIndex = 69
        Me.ButtonImpresionDirectaA4.Text = "DIRECTO"
        Me.ButtonImpresionDirectaA4.UseVisualStyleBackColor = False
        '
        'ButtonImpresionDirectaA5
        '
        Me.ButtonImpresionDirectaA5.BackColor = System.Drawing.Color.Silver
        Me.ButtonImpresionDirectaA5.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonImpresionDirectaA5.Location = New System.Drawing.Point(12, 130)
        Me.ButtonImpresionDirectaA5.Name = "ButtonImpresionDirectaA5"
        Me.ButtonImpresionDirectaA5.Size = New System.Drawing.Size(261, 36)
        Me.ButtonImpresionDirectaA5.TabIndex = 68
        Me.ButtonImpresionDirectaA5.Text = "DIRECTO DOBLE"
        Me.ButtonImpresionDirectaA5.UseVisualStyleBackColor = False
        '
        'ButtonCancelar
        '
        Me.ButtonCancelar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ButtonCancelar.FlatAppearance.BorderSize = 0
        Me.ButtonCancelar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonCancelar.Image = CType(resources.GetObject("ButtonCancelar.Image"), System.Drawing.Image)
        Me.ButtonCancelar.Location = New System.Drawing.Point(12, 290)
        Me.ButtonCancelar.Name = "ButtonCancelar"
        Me.ButtonCancelar.Padding = New System.Windows.Forms.Padding(2)
        Me.ButtonCancelar.Size = New System.Drawing.Size(261, 32)
        Me.ButtonCancelar.TabIndex = 72
        Me.ButtonCancelar.UseVisualStyleBackColor = False
        '
        'CheckBoxSinPrecios
        '
        Me.CheckBoxSinPrecios.AutoSize = True
        Me.CheckBoxSinPrecios.ForeColor = System.Drawing.Color.White
        Me.CheckBoxSinPrecios.Location = New System.Drawing.Point(12, 214)
        Me.CheckBoxSinPrecios.Name = "CheckBoxSinPrecios"
        Me.CheckBoxSinPrecios.Size = New System.Drawing.Size(78, 17)
        Me.CheckBoxSinPrecios.TabIndex = 75
        Me.CheckBoxSinPrecios.Text = "Sin precios"
        Me.CheckBoxSinPrecios.UseVisualStyleBackColor = True
        '
        'CheckBoxSinLogo
        '
        Me.CheckBoxSinLogo.AutoSize = True
        Me.CheckBoxSinLogo.ForeColor = System.Drawing.Color.White
        Me.CheckBoxSinLogo.Location = New System.Drawing.Point(12, 237)
        Me.CheckBoxSinLogo.Name = "CheckBoxSinLogo"
        Me.CheckBoxSinLogo.Size = New System.Drawing.Size(81, 17)
        Me.CheckBoxSinLogo.TabIndex = 76
        Me.CheckBoxSinLogo.Text = "Sin logotipo"
        Me.CheckBoxSinLogo.UseVisualStyleBackColor = True
        '
        'FormImprimirDocumento
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.SteelBlue
        Me.ClientSize = New System.Drawing.Size(285, 336)
        Me.Controls.Add(Me.CheckBoxSinLogo)
        Me.Controls.Add(Me.CheckBoxSinPrecios)
        Me.Controls.Add(Me.CheckBoxFacturaComoRecibo)
        Me.Controls.Add(Me.CheckBoxOriginalCopia)
        Me.Controls.Add(Me.ButtonCancelar)
        Me.Controls.Add(Me.ButtonImpresionA5)
        Me.Controls.Add(Me.ButtonImpresionA4)
        Me.Controls.Add(Me.ButtonImpresionDirectaA4)
        Me.Controls.Add(Me.ButtonImpresionDirectaA5)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "FormImprimirDocumento"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Imprimir documento"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents CheckBoxFacturaComoRecibo As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxOriginalCopia As System.Windows.Forms.CheckBox
    Friend WithEvents ButtonCancelar As System.Windows.Forms.Button
    Friend WithEvents ButtonImpresionA5 As System.Windows.Forms.Button
    Friend WithEvents ButtonImpresionA4 As System.Windows.Forms.Button
    Friend WithEvents ButtonImpresionDirectaA4 As System.Windows.Forms.Button
    Friend WithEvents ButtonImpresionDirectaA5 As System.Windows.Forms.Button
    Friend WithEvents CheckBoxSinPrecios As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxSinLogo As System.Windows.Forms.CheckBox
End Class
