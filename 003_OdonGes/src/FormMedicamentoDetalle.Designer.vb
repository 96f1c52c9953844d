<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormMedicamentoDetalle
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TextBoxNombre = New System.Windows.Forms.TextBox()
        Me.ComboBoxRMO = New System.Windows.Forms.ComboBox()
        Me.TextBoxEmpleo = New System.Windows.Forms.TextBox()
        Me.TextBoxDatos = New System.Windows.Forms.TextBox()
        Me.TextBoxCaracteristicas = New System.Windows.Forms.TextBox()
        Me.TextBoxMulti = New System.Windows.Forms.TextBox()
        Me.ButtonCancelar = New System.Windows.Forms.Button()
        Me.ButtonGrabar = New System.Windows.Forms.Button()
        Me.TimerMensajin = New System.Windows.Forms.Timer(Me.components)
        Me.LabelMensajin = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 18)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(92, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Nombre comercial"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 44)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(59, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Con receta"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 70)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(86, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Modo de empleo"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(12, 124)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(78, 13)
        Me.Label4.TabIndex = 5
        Me.Label4.Text = "Datos técnicos"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(12, 180)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(105, 13)
        Me.Label5.TabIndex = 6
        Me.Label5.Text = "Otras características"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(12, 236)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(76, 13)
        Me.Label6.TabIndex = 7
        Me.Label6.Text = "Multibúsqueda"
        '
        'TextBoxNombre
        '
        Me.TextBoxNombre.Location = New System.Drawing.Point(126, 11)
        Me.TextBoxNombre.MaxLength = 100
        Me.TextBoxNombre.Name = "TextBoxNombre"
        Me.TextBoxNombre.Size = New System.Drawing.Size(420, 20)
        Me.TextBoxNombre.TabIndex = 8
        '
        'ComboBoxRMO
        '
        Me.ComboBoxRMO.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxRMO.FormattingEnabled = True
        Me.ComboBoxRMO.Items.AddRange(New Object() {"No", "Si"})
        Me.ComboBoxRMO.Location = New System.Drawing.Point(126, 41)
        Me.ComboBoxRMO.Name = "ComboBoxRMO"
        Me.ComboBoxRMO.Size = New System.Drawing.Size(56, 21)
        Me.ComboBoxRMO.TabIndex = 9
        '
        'TextBoxEmpleo
        '
        Me.TextBoxEmpleo.Location = New System.Drawing.Point(126, 67)
        Me.TextBoxEmpleo.Multiline = True
        Me.TextBoxEmpleo.Name = "TextBoxEmpleo"
        Me.TextBoxEmpleo.Size = New System.Drawing.Size(420, 50)
        Me.TextBoxEmpleo.TabIndex = 10
        '
        'TextBoxDatos
        '
        Me.TextBoxDatos.Location = New System.Drawing.Point(126, 121)
        Me.TextBoxDatos.Multiline = True
        Me.TextBoxDatos.Name = "TextBoxDatos"
        Me.TextBoxDatos.Size = New System.Drawing.Size(420, 50)
        Me.TextBoxDatos.TabIndex = 11
        '
        'TextBoxCaracteristicas
        '
        Me.TextBoxCaracteristicas.Location = New System.Drawing.Point(127, 177)
        Me.TextBoxCaracteristicas.Multiline = True
        Me.TextBoxCaracteristicas.Name = "TextBoxCaracteristicas"
        Me.TextBoxCaracteristicas.Size = New System.Drawing.Size(420, 50)
        Me.TextBoxCaracteristicas.TabIndex = 12
        '
        'TextBoxMulti
        '
        Me.TextBoxMulti.Location = New System.Drawing.Point(127, 233)
        Me.TextBoxMulti.Multiline = True
        Me.TextBoxMulti.Name = "TextBoxMulti"
        Me.TextBoxMulti.Size = New System.Drawing.Size(420, 50)
        Me.TextBoxMulti.TabIndex = 13
        '
        'ButtonCancelar
        '
        Me.ButtonCancelar.Location = New System.Drawing.Point(392, 289)
        Me.ButtonCancelar.Name = "ButtonCancelar"
        Me.ButtonCancelar.Size = New System.Drawing.Size(75, 23)
        Me.ButtonCancelar.TabIndex = 1
        Me.ButtonCancelar.Text = "Cancelar"
        Me.ButtonCancelar.UseVisualStyleBackColor = True
        '
        'ButtonGrabar
        '
        Me.ButtonGrabar.Location = New System.Drawing.Point(473, 289)
        Me.ButtonGrabar.Name = "ButtonGrabar"
        Me.ButtonGrabar.Size = New System.Drawing.Size(75, 23)
        Me.ButtonGrabar.TabIndex = 2
        Me.ButtonGrabar.Text = "Grabar"
        Me.ButtonGrabar.UseVisualStyleBackColor = True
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
        Me.LabelMensajin.Location = New System.Drawing.Point(0, 316)
        Me.LabelMensajin.Name = "LabelMensajin"
        Me.LabelMensajin.Size = New System.Drawing.Size(559, 26)
        Me.LabelMensajin.TabIndex = 14
        Me.LabelMensajin.Text = "LabelMensajin"
        Me.LabelMensajin.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LabelMensajin.Visible = False
        '
        'FormMedicamentoDetalle
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(559, 342)
        Me.Controls.Add(Me.LabelMensajin)
        Me.Controls.Add(Me.ButtonGrabar)
        Me.Controls.Add(Me.TextBoxMulti)
        Me.Controls.Add(Me.ButtonCancelar)
        Me.Controls.Add(Me.TextBoxCaracteristicas)
        Me.Controls.Add(Me.TextBoxDatos)
        Me.Controls.Add(Me.TextBoxEmpleo)
        Me.Controls.Add(Me.ComboBoxRMO)
        Me.Controls.Add(Me.TextBoxNombre)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "FormMedicamentoDetalle"
        Me.Text = "Medicamento"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents TextBoxNombre As System.Windows.Forms.TextBox
    Friend WithEvents ComboBoxRMO As System.Windows.Forms.ComboBox
    Friend WithEvents TextBoxEmpleo As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxDatos As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxCaracteristicas As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxMulti As System.Windows.Forms.TextBox
    Friend WithEvents ButtonCancelar As System.Windows.Forms.Button
    Friend WithEvents ButtonGrabar As System.Windows.Forms.Button
    Friend WithEvents TimerMensajin As System.Windows.Forms.Timer
    Friend WithEvents LabelMensajin As System.Windows.Forms.Label
End Class
