<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormClave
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
        Me.PictureBoxLlave = New System.Windows.Forms.PictureBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ComboBoxUsuario = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TextBoxClave = New System.Windows.Forms.TextBox()
        Me.ButtonAceptar = New System.Windows.Forms.Button()
        Me.LabelIncorrecta = New System.Windows.Forms.Label()
        CType(Me.PictureBoxLlave, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PictureBoxLlave
        '
        Me.PictureBoxLlave.Image = My.Resources.Resources.candado_cerrado
        Me.PictureBoxLlave.Location = New System.Drawing.Point(12, 12)
        Me.PictureBoxLlave.Name = "PictureBoxLlave"
        Me.PictureBoxLlave.Size = New System.Drawing.Size(48, 48)
        Me.PictureBoxLlave.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBoxLlave.TabIndex = 0
        Me.PictureBoxLlave.TabStop = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(72, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(43, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Usuario"
        '
        'ComboBoxUsuario
        '
        Me.ComboBoxUsuario.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxUsuario.FormattingEnabled = True
        Me.ComboBoxUsuario.Location = New System.Drawing.Point(145, 12)
        Me.ComboBoxUsuario.Name = "ComboBoxUsuario"
        Me.ComboBoxUsuario.Size = New System.Drawing.Size(150, 21)
        Me.ComboBoxUsuario.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(72, 43)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(61, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Contraseña"
        '
        'TextBoxClave
        '
        Me.TextBoxClave.Location = New System.Drawing.Point(145, 40)
        Me.TextBoxClave.MaxLength = 50
        Me.TextBoxClave.Name = "TextBoxClave"
        Me.TextBoxClave.PasswordChar = "*"c
        Me.TextBoxClave.Size = New System.Drawing.Size(150, 20)
        Me.TextBoxClave.TabIndex = 4
        '
        'ButtonAceptar
        '
        Me.ButtonAceptar.Location = New System.Drawing.Point(220, 70)
        Me.ButtonAceptar.Name = "ButtonAceptar"
        Me.ButtonAceptar.Size = New System.Drawing.Size(75, 23)
        Me.ButtonAceptar.TabIndex = 5
        Me.ButtonAceptar.Text = "Aceptar"
        Me.ButtonAceptar.UseVisualStyleBackColor = True
        '
        'LabelIncorrecta
        '
        Me.LabelIncorrecta.AutoSize = True
        Me.LabelIncorrecta.BackColor = System.Drawing.Color.Black
        Me.LabelIncorrecta.ForeColor = System.Drawing.Color.Red
        Me.LabelIncorrecta.Location = New System.Drawing.Point(72, 75)
        Me.LabelIncorrecta.Name = "LabelIncorrecta"
        Me.LabelIncorrecta.Size = New System.Drawing.Size(140, 13)
        Me.LabelIncorrecta.TabIndex = 6
        Me.LabelIncorrecta.Text = "CONTRASEÑA INCORRECTA"
        Me.LabelIncorrecta.Visible = False
        '
        'FormClave
        '
        Me.AcceptButton = Me.ButtonAceptar
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(307, 105)
        Me.Controls.Add(Me.LabelIncorrecta)
        Me.Controls.Add(Me.ButtonAceptar)
        Me.Controls.Add(Me.TextBoxClave)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.ComboBoxUsuario)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.PictureBoxLlave)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormClave"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Identificación de usuario"
        CType(Me.PictureBoxLlave, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PictureBoxLlave As System.Windows.Forms.PictureBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ComboBoxUsuario As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TextBoxClave As System.Windows.Forms.TextBox
    Friend WithEvents ButtonAceptar As System.Windows.Forms.Button
    Friend WithEvents LabelIncorrecta As System.Windows.Forms.Label
End Class
