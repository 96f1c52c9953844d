<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormBuscadorCitas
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
        Me.components = New System.ComponentModel.Container()
        Me.PanelUp = New System.Windows.Forms.Panel()
        Me.RadioButtonTodas = New System.Windows.Forms.RadioButton()
        Me.RadioButtonProximas = New System.Windows.Forms.RadioButton()
        Me.ButtonBuscar = New System.Windows.Forms.Button()
        Me.TextBoxBuscar = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Dgv = New System.Windows.Forms.DataGridView()
        Me.TimerMensajin = New System.Windows.Forms.Timer(Me.components)
        Me.LabelMensajin = New System.Windows.Forms.Label()
        Me.PanelUp.SuspendLayout()
        CType(Me.Dgv, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PanelUp
        '
        Me.PanelUp.Controls.Add(Me.RadioButtonTodas)
        Me.PanelUp.Controls.Add(Me.RadioButtonProximas)
        Me.PanelUp.Controls.Add(Me.ButtonBuscar)
        Me.PanelUp.Controls.Add(Me.TextBoxBuscar)
        Me.PanelUp.Controls.Add(Me.Label1)
        Me.PanelUp.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelUp.Location = New System.Drawing.Point(0, 0)
        Me.PanelUp.Name = "PanelUp"
        Me.PanelUp.Size = New System.Drawing.Size(677, 55)
        Me.PanelUp.TabIndex = 0
        '
        'RadioButtonTodas
        '
        Me.RadioButtonTodas.AutoSize = True
        Me.RadioButtonTodas.Location = New System.Drawing.Point(367, 28)
        Me.RadioButtonTodas.Name = "RadioButtonTodas"
        Me.RadioButtonTodas.Size = New System.Drawing.Size(109, 17)
        Me.RadioButtonTodas.TabIndex = 4
        Me.RadioButtonTodas.Text = "Pasadas y futuras"
        Me.RadioButtonTodas.UseVisualStyleBackColor = True
        '
        'RadioButtonProximas
        '
        Me.RadioButtonProximas.AutoSize = True
        Me.RadioButtonProximas.Checked = True
        Me.RadioButtonProximas.Location = New System.Drawing.Point(367, 9)
        Me.RadioButtonProximas.Name = "RadioButtonProximas"
        Me.RadioButtonProximas.Size = New System.Drawing.Size(60, 17)
        Me.RadioButtonProximas.TabIndex = 3
        Me.RadioButtonProximas.TabStop = True
        Me.RadioButtonProximas.Text = "Futuras"
        Me.RadioButtonProximas.UseVisualStyleBackColor = True
        '
        'ButtonBuscar
        '
        Me.ButtonBuscar.Image = My.Resources.Resources.lupa16x16
        Me.ButtonBuscar.Location = New System.Drawing.Point(325, 22)
        Me.ButtonBuscar.Name = "ButtonBuscar"
        Me.ButtonBuscar.Size = New System.Drawing.Size(27, 23)
        Me.ButtonBuscar.TabIndex = 2
        Me.ButtonBuscar.UseVisualStyleBackColor = True
        '
        'TextBoxBuscar
        '
        Me.TextBoxBuscar.Location = New System.Drawing.Point(12, 25)
        Me.TextBoxBuscar.Name = "TextBoxBuscar"
        Me.TextBoxBuscar.Size = New System.Drawing.Size(307, 20)
        Me.TextBoxBuscar.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(49, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Paciente"
        '
        'Dgv
        '
        Me.Dgv.AllowUserToAddRows = False
        Me.Dgv.AllowUserToDeleteRows = False
        Me.Dgv.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.Dgv.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dgv.Location = New System.Drawing.Point(0, 55)
        Me.Dgv.Name = "Dgv"
        Me.Dgv.ReadOnly = True
        Me.Dgv.Size = New System.Drawing.Size(677, 485)
        Me.Dgv.TabIndex = 1
        '
        'TimerMensajin
        '
        Me.TimerMensajin.Interval = 10000
        '
        'LabelMensajin
        '
        Me.LabelMensajin.BackColor = System.Drawing.Color.Black
        Me.LabelMensajin.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.LabelMensajin.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelMensajin.ForeColor = System.Drawing.Color.White
        Me.LabelMensajin.Location = New System.Drawing.Point(0, 514)
        Me.LabelMensajin.Name = "LabelMensajin"
        Me.LabelMensajin.Size = New System.Drawing.Size(677, 26)
        Me.LabelMensajin.TabIndex = 6
        Me.LabelMensajin.Text = "LabelMensajin"
        Me.LabelMensajin.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LabelMensajin.Visible = False
        '
        'FormBuscadorCitas
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(677, 540)
        Me.Controls.Add(Me.LabelMensajin)
        Me.Controls.Add(Me.Dgv)
        Me.Controls.Add(Me.PanelUp)
        Me.Name = "FormBuscadorCitas"
        Me.Text = "Localizador de citas"
        Me.PanelUp.ResumeLayout(False)
        Me.PanelUp.PerformLayout()
        CType(Me.Dgv, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelUp As System.Windows.Forms.Panel
    Friend WithEvents ButtonBuscar As System.Windows.Forms.Button
    Friend WithEvents TextBoxBuscar As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Dgv As System.Windows.Forms.DataGridView
    Friend WithEvents RadioButtonTodas As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonProximas As System.Windows.Forms.RadioButton
    Friend WithEvents TimerMensajin As System.Windows.Forms.Timer
    Friend WithEvents LabelMensajin As System.Windows.Forms.Label
End Class
