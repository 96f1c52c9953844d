<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormFaltaMotor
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
        Me.PictureBoxMotor = New System.Windows.Forms.PictureBox()
        Me.LabelMotor = New System.Windows.Forms.Label()
        Me.ButtonAceptar = New System.Windows.Forms.Button()
        CType(Me.PictureBoxMotor, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PictureBoxMotor
        '
        Me.PictureBoxMotor.Image = My.Resources.Resources.descarga_motor_access
        Me.PictureBoxMotor.Location = New System.Drawing.Point(12, 12)
        Me.PictureBoxMotor.Name = "PictureBoxMotor"
        Me.PictureBoxMotor.Size = New System.Drawing.Size(64, 64)
        Me.PictureBoxMotor.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBoxMotor.TabIndex = 0
        Me.PictureBoxMotor.TabStop = False
        '
        'LabelMotor
        '
        Me.LabelMotor.Location = New System.Drawing.Point(88, 12)
        Me.LabelMotor.Name = "LabelMotor"
        Me.LabelMotor.Size = New System.Drawing.Size(330, 64)
        Me.LabelMotor.TabIndex = 1
        Me.LabelMotor.Text = "No se ha encontrado el motor de base de datos (Microsoft Access Database Engine, ACE OLEDB 12.0)." & _
            " Instálelo desde la web de Microsoft y vuelva a ejecutar el programa." & vbCrLf & "El programa finalizará."
        '
        'ButtonAceptar
        '
        Me.ButtonAceptar.Location = New System.Drawing.Point(343, 86)
        Me.ButtonAceptar.Name = "ButtonAceptar"
        Me.ButtonAceptar.Size = New System.Drawing.Size(75, 23)
        Me.ButtonAceptar.TabIndex = 2
        Me.ButtonAceptar.Text = "Aceptar"
        Me.ButtonAceptar.UseVisualStyleBackColor = True
        '
        'FormFaltaMotor
        '
        Me.AcceptButton = Me.ButtonAceptar
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(430, 121)
        Me.Controls.Add(Me.ButtonAceptar)
        Me.Controls.Add(Me.LabelMotor)
        Me.Controls.Add(Me.PictureBoxMotor)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormFaltaMotor"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Falta el motor de base de datos"
        CType(Me.PictureBoxMotor, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PictureBoxMotor As System.Windows.Forms.PictureBox
    Friend WithEvents LabelMotor As System.Windows.Forms.Label
    Friend WithEvents ButtonAceptar As System.Windows.Forms.Button
End Class
