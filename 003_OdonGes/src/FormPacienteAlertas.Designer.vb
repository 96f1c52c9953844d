<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormPacienteAlertas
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TextBoxAlerta1 = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TextBoxAlerta2 = New System.Windows.Forms.TextBox()
        Me.TextBoxAlerta3 = New System.Windows.Forms.TextBox()
        Me.TextBoxAlerta4 = New System.Windows.Forms.TextBox()
        Me.LabelPaciente = New System.Windows.Forms.Label()
        Me.ButtonCerrar = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 53)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(132, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "ALERTA 1 (Administrativa)"
        '
        'TextBoxAlerta1
        '
        Me.TextBoxAlerta1.Location = New System.Drawing.Point(12, 69)
        Me.TextBoxAlerta1.MaxLength = 50
        Me.TextBoxAlerta1.Name = "TextBoxAlerta1"
        Me.TextBoxAlerta1.Size = New System.Drawing.Size(389, 20)
        Me.TextBoxAlerta1.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 124)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(58, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "ALERTA 2"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 168)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(58, 13)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "ALERTA 3"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(12, 212)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(58, 13)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "ALERTA 4"
        '
        'TextBoxAlerta2
        '
        Me.TextBoxAlerta2.Location = New System.Drawing.Point(15, 140)
        Me.TextBoxAlerta2.MaxLength = 50
        Me.TextBoxAlerta2.Name = "TextBoxAlerta2"
        Me.TextBoxAlerta2.Size = New System.Drawing.Size(386, 20)
        Me.TextBoxAlerta2.TabIndex = 5
        '
        'TextBoxAlerta3
        '
        Me.TextBoxAlerta3.Location = New System.Drawing.Point(15, 184)
        Me.TextBoxAlerta3.MaxLength = 50
        Me.TextBoxAlerta3.Name = "TextBoxAlerta3"
        Me.TextBoxAlerta3.Size = New System.Drawing.Size(386, 20)
        Me.TextBoxAlerta3.TabIndex = 6
        '
        'TextBoxAlerta4
        '
        Me.TextBoxAlerta4.Location = New System.Drawing.Point(15, 228)
        Me.TextBoxAlerta4.MaxLength = 50
        Me.TextBoxAlerta4.Name = "TextBoxAlerta4"
        Me.TextBoxAlerta4.Size = New System.Drawing.Size(386, 20)
        Me.TextBoxAlerta4.TabIndex = 7
        '
        'LabelPaciente
        '
        Me.LabelPaciente.AutoSize = True
        Me.LabelPaciente.Location = New System.Drawing.Point(15, 13)
        Me.LabelPaciente.Name = "LabelPaciente"
        Me.LabelPaciente.Size = New System.Drawing.Size(49, 13)
        Me.LabelPaciente.TabIndex = 8
        Me.LabelPaciente.Text = "Paciente"
        '
        'ButtonCerrar
        '
        Me.ButtonCerrar.Location = New System.Drawing.Point(339, 271)
        Me.ButtonCerrar.Name = "ButtonCerrar"
        Me.ButtonCerrar.Size = New System.Drawing.Size(75, 23)
        Me.ButtonCerrar.TabIndex = 9
        Me.ButtonCerrar.Text = "Cerrar"
        Me.ButtonCerrar.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(40, 101)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(99, 13)
        Me.Label5.TabIndex = 10
        Me.Label5.Text = "(Sólo odontograma)"
        '
        'FormPacienteAlertas
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(420, 306)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.ButtonCerrar)
        Me.Controls.Add(Me.LabelPaciente)
        Me.Controls.Add(Me.TextBoxAlerta4)
        Me.Controls.Add(Me.TextBoxAlerta3)
        Me.Controls.Add(Me.TextBoxAlerta2)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.TextBoxAlerta1)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormPacienteAlertas"
        Me.Text = "Alertas paciente"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TextBoxAlerta1 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TextBoxAlerta2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxAlerta3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxAlerta4 As System.Windows.Forms.TextBox
    Friend WithEvents LabelPaciente As System.Windows.Forms.Label
    Friend WithEvents ButtonCerrar As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
End Class
