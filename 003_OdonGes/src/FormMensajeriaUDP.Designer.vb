<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormMensajeriaUDP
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
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormMensajeriaUDP))
        Me.PanDestinatarios = New System.Windows.Forms.Panel()
        Me.LabCaption = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.BtnNiguno = New System.Windows.Forms.Button()
        Me.BtnTodos = New System.Windows.Forms.Button()
        Me.RichTextBox1 = New System.Windows.Forms.RichTextBox()
        Me.BtnMinimizar = New System.Windows.Forms.Button()
        Me.BtnBorrar = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TxtMensaje = New System.Windows.Forms.TextBox()
        Me.LabPuerto = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Timer500ms = New System.Windows.Forms.Timer(Me.components)
        Me.Label3 = New System.Windows.Forms.Label()
        Me.ComboBoxUsuarios = New System.Windows.Forms.ComboBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.LabGrupo = New System.Windows.Forms.Label()
        Me.LabPuesto = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.ButtonEnviar = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.ButtonCerrarMensajeria = New System.Windows.Forms.Button()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PanDestinatarios
        '
        Me.PanDestinatarios.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PanDestinatarios.AutoScroll = True
        Me.PanDestinatarios.Location = New System.Drawing.Point(644, 84)
        Me.PanDestinatarios.Name = "PanDestinatarios"
        Me.PanDestinatarios.Size = New System.Drawing.Size(168, 288)
        Me.PanDestinatarios.TabIndex = 50
        '
        'LabCaption
        '
        Me.LabCaption.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabCaption.ForeColor = System.Drawing.Color.Yellow
        Me.LabCaption.Location = New System.Drawing.Point(229, 30)
        Me.LabCaption.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LabCaption.Name = "LabCaption"
        Me.LabCaption.Size = New System.Drawing.Size(409, 16)
        Me.LabCaption.TabIndex = 39
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(123, 30)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(111, 16)
        Me.Label2.TabIndex = 49
        Me.Label2.Text = "Mensaje para :"
        '
        'BtnNiguno
        '
        Me.BtnNiguno.Location = New System.Drawing.Point(728, 50)
        Me.BtnNiguno.Name = "BtnNiguno"
        Me.BtnNiguno.Size = New System.Drawing.Size(75, 28)
        Me.BtnNiguno.TabIndex = 48
        Me.BtnNiguno.Text = "Ninguno"
        Me.BtnNiguno.UseVisualStyleBackColor = True
        '
        'BtnTodos
        '
        Me.BtnTodos.Location = New System.Drawing.Point(650, 50)
        Me.BtnTodos.Name = "BtnTodos"
        Me.BtnTodos.Size = New System.Drawing.Size(75, 28)
        Me.BtnTodos.TabIndex = 47
        Me.BtnTodos.Text = "Todos"
        Me.BtnTodos.UseVisualStyleBackColor = True
        '
        'RichTextBox1
        '
        Me.RichTextBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.RichTextBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RichTextBox1.Location = New System.Drawing.Point(3, 104)
        Me.RichTextBox1.Name = "RichTextBox1"
        Me.RichTextBox1.Size = New System.Drawing.Size(635, 321)
        Me.RichTextBox1.TabIndex = 46
        Me.RichTextBox1.TabStop = False
        Me.RichTextBox1.Text = ""
        '
        'BtnMinimizar
        '
        Me.BtnMinimizar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BtnMinimizar.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.BtnMinimizar.Image = CType(resources.GetObject("BtnMinimizar.Image"), System.Drawing.Image)
        Me.BtnMinimizar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnMinimizar.Location = New System.Drawing.Point(650, 423)
        Me.BtnMinimizar.Margin = New System.Windows.Forms.Padding(4)
        Me.BtnMinimizar.Name = "BtnMinimizar"
        Me.BtnMinimizar.Size = New System.Drawing.Size(132, 34)
        Me.BtnMinimizar.TabIndex = 44
        Me.BtnMinimizar.TabStop = False
        Me.BtnMinimizar.Text = "Minimizar (Esc)"
        Me.BtnMinimizar.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnMinimizar.UseVisualStyleBackColor = False
        '
        'BtnBorrar
        '
        Me.BtnBorrar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BtnBorrar.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.BtnBorrar.Image = CType(resources.GetObject("BtnBorrar.Image"), System.Drawing.Image)
        Me.BtnBorrar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnBorrar.Location = New System.Drawing.Point(650, 379)
        Me.BtnBorrar.Margin = New System.Windows.Forms.Padding(4)
        Me.BtnBorrar.Name = "BtnBorrar"
        Me.BtnBorrar.Size = New System.Drawing.Size(132, 34)
        Me.BtnBorrar.TabIndex = 43
        Me.BtnBorrar.TabStop = False
        Me.BtnBorrar.Text = "Borrar textos"
        Me.BtnBorrar.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnBorrar.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(641, 31)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(146, 16)
        Me.Label1.TabIndex = 42
        Me.Label1.Text = "Seleccionar destino"
        '
        'TxtMensaje
        '
        Me.TxtMensaje.Location = New System.Drawing.Point(123, 50)
        Me.TxtMensaje.Margin = New System.Windows.Forms.Padding(4)
        Me.TxtMensaje.Name = "TxtMensaje"
        Me.TxtMensaje.Size = New System.Drawing.Size(458, 20)
        Me.TxtMensaje.TabIndex = 36
        '
        'LabPuerto
        '
        Me.LabPuerto.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LabPuerto.AutoSize = True
        Me.LabPuerto.BackColor = System.Drawing.Color.LightSteelBlue
        Me.LabPuerto.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabPuerto.ForeColor = System.Drawing.Color.Teal
        Me.LabPuerto.Location = New System.Drawing.Point(10, 459)
        Me.LabPuerto.Name = "LabPuerto"
        Me.LabPuerto.Size = New System.Drawing.Size(30, 12)
        Me.LabPuerto.TabIndex = 45
        Me.LabPuerto.Text = "65000"
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.DarkGreen
        Me.PictureBox1.ErrorImage = Nothing
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(3, 4)
        Me.PictureBox1.Margin = New System.Windows.Forms.Padding(4)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(112, 68)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 38
        Me.PictureBox1.TabStop = False
        '
        'Timer500ms
        '
        Me.Timer500ms.Interval = 500
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(123, 9)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(64, 16)
        Me.Label3.TabIndex = 51
        Me.Label3.Text = "Emisor :"
        '
        'ComboBoxUsuarios
        '
        Me.ComboBoxUsuarios.FormattingEnabled = True
        Me.ComboBoxUsuarios.Location = New System.Drawing.Point(186, 4)
        Me.ComboBoxUsuarios.Name = "ComboBoxUsuarios"
        Me.ComboBoxUsuarios.Size = New System.Drawing.Size(192, 21)
        Me.ComboBoxUsuarios.TabIndex = 52
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(122, 75)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 53
        Me.Button1.Text = "OK"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(203, 75)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(75, 23)
        Me.Button2.TabIndex = 54
        Me.Button2.Text = "SIGUIENTE"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(284, 75)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(75, 23)
        Me.Button3.TabIndex = 55
        Me.Button3.Text = "VENGA"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'LabGrupo
        '
        Me.LabGrupo.AutoSize = True
        Me.LabGrupo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabGrupo.ForeColor = System.Drawing.Color.White
        Me.LabGrupo.Location = New System.Drawing.Point(53, 436)
        Me.LabGrupo.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LabGrupo.Name = "LabGrupo"
        Me.LabGrupo.Size = New System.Drawing.Size(62, 16)
        Me.LabGrupo.TabIndex = 56
        Me.LabGrupo.Text = "GRUPO"
        '
        'LabPuesto
        '
        Me.LabPuesto.AutoSize = True
        Me.LabPuesto.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabPuesto.ForeColor = System.Drawing.Color.White
        Me.LabPuesto.Location = New System.Drawing.Point(203, 436)
        Me.LabPuesto.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LabPuesto.Name = "LabPuesto"
        Me.LabPuesto.Size = New System.Drawing.Size(70, 16)
        Me.LabPuesto.TabIndex = 57
        Me.LabPuesto.Text = "PUESTO"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(12, 438)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(36, 13)
        Me.Label4.TabIndex = 58
        Me.Label4.Text = "Grupo"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(160, 438)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(40, 13)
        Me.Label5.TabIndex = 59
        Me.Label5.Text = "Puesto"
        '
        'ButtonEnviar
        '
        Me.ButtonEnviar.Image = Global.OdonGes.My.Resources.Resources.check
        Me.ButtonEnviar.Location = New System.Drawing.Point(588, 47)
        Me.ButtonEnviar.Name = "ButtonEnviar"
        Me.ButtonEnviar.Size = New System.Drawing.Size(29, 28)
        Me.ButtonEnviar.TabIndex = 60
        Me.ButtonEnviar.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(365, 75)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(75, 23)
        Me.Button4.TabIndex = 61
        Me.Button4.Text = "GRACIAS"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'ButtonCerrarMensajeria
        '
        Me.ButtonCerrarMensajeria.Location = New System.Drawing.Point(650, 5)
        Me.ButtonCerrarMensajeria.Name = "ButtonCerrarMensajeria"
        Me.ButtonCerrarMensajeria.Size = New System.Drawing.Size(168, 23)
        Me.ButtonCerrarMensajeria.TabIndex = 62
        Me.ButtonCerrarMensajeria.Text = "CERRAR"
        Me.ButtonCerrarMensajeria.UseVisualStyleBackColor = True
        Me.ButtonCerrarMensajeria.Visible = False
        '
        'FormMensajeriaUDP
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.LightSteelBlue
        Me.ClientSize = New System.Drawing.Size(824, 461)
        Me.Controls.Add(Me.ButtonCerrarMensajeria)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.ButtonEnviar)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.LabPuesto)
        Me.Controls.Add(Me.LabGrupo)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.ComboBoxUsuarios)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.PanDestinatarios)
        Me.Controls.Add(Me.LabCaption)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.BtnNiguno)
        Me.Controls.Add(Me.BtnTodos)
        Me.Controls.Add(Me.RichTextBox1)
        Me.Controls.Add(Me.BtnMinimizar)
        Me.Controls.Add(Me.BtnBorrar)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.TxtMensaje)
        Me.Controls.Add(Me.LabPuerto)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "FormMensajeriaUDP"
        Me.Text = "Mensajería"
        Me.WindowState = System.Windows.Forms.FormWindowState.Minimized
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PanDestinatarios As System.Windows.Forms.Panel
    Friend WithEvents LabCaption As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents BtnNiguno As System.Windows.Forms.Button
    Friend WithEvents BtnTodos As System.Windows.Forms.Button
    Friend WithEvents RichTextBox1 As System.Windows.Forms.RichTextBox
    Friend WithEvents BtnMinimizar As System.Windows.Forms.Button
    Friend WithEvents BtnBorrar As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TxtMensaje As System.Windows.Forms.TextBox
    Friend WithEvents LabPuerto As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Timer500ms As System.Windows.Forms.Timer
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ComboBoxUsuarios As System.Windows.Forms.ComboBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents LabGrupo As System.Windows.Forms.Label
    Friend WithEvents LabPuesto As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents ButtonEnviar As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents ButtonCerrarMensajeria As System.Windows.Forms.Button
End Class
