<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormGesDocDetalle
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
        Me.ButtonSeleccionarDoc = New System.Windows.Forms.Button()
        Me.LabelDocSeleccionado = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.ButtonGrabar = New System.Windows.Forms.Button()
        Me.ButtonCancelar = New System.Windows.Forms.Button()
        Me.LabelPaciente = New System.Windows.Forms.Label()
        Me.ComboBoxTipo = New System.Windows.Forms.ComboBox()
        Me.LabelFecha = New System.Windows.Forms.Label()
        Me.TextBoxNota = New System.Windows.Forms.TextBox()
        Me.LabelArchivo = New System.Windows.Forms.Label()
        Me.Ofd = New System.Windows.Forms.OpenFileDialog()
        Me.TimerMensajin = New System.Windows.Forms.Timer(Me.components)
        Me.LabelMensajin = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 57)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(37, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Fecha"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 107)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(30, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Nota"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 132)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(43, 13)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Archivo"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(12, 9)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(49, 13)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "Paciente"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(12, 82)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(28, 13)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "Tipo"
        '
        'ButtonSeleccionarDoc
        '
        Me.ButtonSeleccionarDoc.Location = New System.Drawing.Point(12, 168)
        Me.ButtonSeleccionarDoc.Name = "ButtonSeleccionarDoc"
        Me.ButtonSeleccionarDoc.Size = New System.Drawing.Size(188, 23)
        Me.ButtonSeleccionarDoc.TabIndex = 5
        Me.ButtonSeleccionarDoc.Text = "Seleccionar documento"
        Me.ButtonSeleccionarDoc.UseVisualStyleBackColor = True
        '
        'LabelDocSeleccionado
        '
        Me.LabelDocSeleccionado.BackColor = System.Drawing.Color.Gray
        Me.LabelDocSeleccionado.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelDocSeleccionado.Location = New System.Drawing.Point(12, 216)
        Me.LabelDocSeleccionado.Name = "LabelDocSeleccionado"
        Me.LabelDocSeleccionado.Size = New System.Drawing.Size(776, 23)
        Me.LabelDocSeleccionado.TabIndex = 6
        Me.LabelDocSeleccionado.Text = "Documento seleccionado"
        Me.LabelDocSeleccionado.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(11, 199)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(128, 13)
        Me.Label6.TabIndex = 7
        Me.Label6.Text = "Documento seleccionado"
        '
        'ButtonGrabar
        '
        Me.ButtonGrabar.Location = New System.Drawing.Point(713, 253)
        Me.ButtonGrabar.Name = "ButtonGrabar"
        Me.ButtonGrabar.Size = New System.Drawing.Size(75, 23)
        Me.ButtonGrabar.TabIndex = 8
        Me.ButtonGrabar.Text = "Grabar"
        Me.ButtonGrabar.UseVisualStyleBackColor = True
        '
        'ButtonCancelar
        '
        Me.ButtonCancelar.Location = New System.Drawing.Point(632, 253)
        Me.ButtonCancelar.Name = "ButtonCancelar"
        Me.ButtonCancelar.Size = New System.Drawing.Size(75, 23)
        Me.ButtonCancelar.TabIndex = 9
        Me.ButtonCancelar.Text = "Cancelar"
        Me.ButtonCancelar.UseVisualStyleBackColor = True
        '
        'LabelPaciente
        '
        Me.LabelPaciente.AutoSize = True
        Me.LabelPaciente.Location = New System.Drawing.Point(77, 9)
        Me.LabelPaciente.Name = "LabelPaciente"
        Me.LabelPaciente.Size = New System.Drawing.Size(75, 13)
        Me.LabelPaciente.TabIndex = 10
        Me.LabelPaciente.Text = "LabelPaciente"
        '
        'ComboBoxTipo
        '
        Me.ComboBoxTipo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxTipo.FormattingEnabled = True
        Me.ComboBoxTipo.Location = New System.Drawing.Point(79, 77)
        Me.ComboBoxTipo.Name = "ComboBoxTipo"
        Me.ComboBoxTipo.Size = New System.Drawing.Size(185, 21)
        Me.ComboBoxTipo.TabIndex = 11
        '
        'LabelFecha
        '
        Me.LabelFecha.AutoSize = True
        Me.LabelFecha.Location = New System.Drawing.Point(79, 57)
        Me.LabelFecha.Name = "LabelFecha"
        Me.LabelFecha.Size = New System.Drawing.Size(63, 13)
        Me.LabelFecha.TabIndex = 12
        Me.LabelFecha.Text = "LabelFecha"
        '
        'TextBoxNota
        '
        Me.TextBoxNota.Location = New System.Drawing.Point(80, 105)
        Me.TextBoxNota.Name = "TextBoxNota"
        Me.TextBoxNota.Size = New System.Drawing.Size(708, 20)
        Me.TextBoxNota.TabIndex = 13
        '
        'LabelArchivo
        '
        Me.LabelArchivo.AutoSize = True
        Me.LabelArchivo.Location = New System.Drawing.Point(77, 132)
        Me.LabelArchivo.Name = "LabelArchivo"
        Me.LabelArchivo.Size = New System.Drawing.Size(69, 13)
        Me.LabelArchivo.TabIndex = 14
        Me.LabelArchivo.Text = "LabelArchivo"
        '
        'Ofd
        '
        Me.Ofd.Filter = "Todos los archivos|*.*"
        Me.Ofd.Title = "Seleccionar documento"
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
        Me.LabelMensajin.Location = New System.Drawing.Point(0, 279)
        Me.LabelMensajin.Name = "LabelMensajin"
        Me.LabelMensajin.Size = New System.Drawing.Size(800, 26)
        Me.LabelMensajin.TabIndex = 56
        Me.LabelMensajin.Text = "LabelMensajin"
        Me.LabelMensajin.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LabelMensajin.Visible = False
        '
        'FormGesDocDetalle
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(800, 305)
        Me.Controls.Add(Me.LabelMensajin)
        Me.Controls.Add(Me.LabelArchivo)
        Me.Controls.Add(Me.TextBoxNota)
        Me.Controls.Add(Me.LabelFecha)
        Me.Controls.Add(Me.ComboBoxTipo)
        Me.Controls.Add(Me.LabelPaciente)
        Me.Controls.Add(Me.ButtonCancelar)
        Me.Controls.Add(Me.ButtonGrabar)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.LabelDocSeleccionado)
        Me.Controls.Add(Me.ButtonSeleccionarDoc)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Name = "FormGesDocDetalle"
        Me.Text = "Gestión documental. Detalle"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents ButtonSeleccionarDoc As System.Windows.Forms.Button
    Friend WithEvents LabelDocSeleccionado As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents ButtonGrabar As System.Windows.Forms.Button
    Friend WithEvents ButtonCancelar As System.Windows.Forms.Button
    Friend WithEvents LabelPaciente As System.Windows.Forms.Label
    Friend WithEvents ComboBoxTipo As System.Windows.Forms.ComboBox
    Friend WithEvents LabelFecha As System.Windows.Forms.Label
    Friend WithEvents TextBoxNota As System.Windows.Forms.TextBox
    Friend WithEvents LabelArchivo As System.Windows.Forms.Label
    Friend WithEvents Ofd As System.Windows.Forms.OpenFileDialog
    Friend WithEvents TimerMensajin As System.Windows.Forms.Timer
    Friend WithEvents LabelMensajin As System.Windows.Forms.Label
End Class
