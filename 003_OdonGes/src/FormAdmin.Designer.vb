<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormAdmin
    Inherits System.Windows.Forms.Form

    'Form override dispose to clean up the component list.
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
        Me.components = New System.ComponentModel.Container()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TbNombreCorto = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.ComboBoxGenero = New System.Windows.Forms.ComboBox()
        Me.LabelRepitaClave = New System.Windows.Forms.Label()
        Me.TbClaveRepita = New System.Windows.Forms.TextBox()
        Me.TbClave = New System.Windows.Forms.TextBox()
        Me.TbIniciales = New System.Windows.Forms.TextBox()
        Me.TbNombre = New System.Windows.Forms.TextBox()
        Me.LabelClave = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ButtonGrabar = New System.Windows.Forms.Button()
        Me.LabelMensajin = New System.Windows.Forms.Label()
        Me.TimerMensajin = New System.Windows.Forms.Timer(Me.components)
        Me.SuspendLayout()
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(12, 73)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(42, 13)
        Me.Label5.TabIndex = 27
        Me.Label5.Text = "Género"
        '
        'TbNombreCorto
        '
        Me.TbNombreCorto.Location = New System.Drawing.Point(89, 42)
        Me.TbNombreCorto.MaxLength = 10
        Me.TbNombreCorto.Name = "TbNombreCorto"
        Me.TbNombreCorto.Size = New System.Drawing.Size(132, 20)
        Me.TbNombreCorto.TabIndex = 2
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(12, 45)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(71, 13)
        Me.Label6.TabIndex = 29
        Me.Label6.Text = "Nombre corto"
        '
        'ComboBoxGenero
        '
        Me.ComboBoxGenero.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxGenero.FormattingEnabled = True
        Me.ComboBoxGenero.Items.AddRange(New Object() {"Mujer", "Hombre"})
        Me.ComboBoxGenero.Location = New System.Drawing.Point(89, 68)
        Me.ComboBoxGenero.Name = "ComboBoxGenero"
        Me.ComboBoxGenero.Size = New System.Drawing.Size(99, 21)
        Me.ComboBoxGenero.TabIndex = 4
        '
        'LabelRepitaClave
        '
        Me.LabelRepitaClave.AutoSize = True
        Me.LabelRepitaClave.Location = New System.Drawing.Point(194, 102)
        Me.LabelRepitaClave.Name = "LabelRepitaClave"
        Me.LabelRepitaClave.Size = New System.Drawing.Size(94, 13)
        Me.LabelRepitaClave.TabIndex = 26
        Me.LabelRepitaClave.Text = "Repita contraseña"
        '
        'TbClaveRepita
        '
        Me.TbClaveRepita.Location = New System.Drawing.Point(293, 99)
        Me.TbClaveRepita.MaxLength = 20
        Me.TbClaveRepita.Name = "TbClaveRepita"
        Me.TbClaveRepita.PasswordChar = "*"c
        Me.TbClaveRepita.Size = New System.Drawing.Size(100, 20)
        Me.TbClaveRepita.TabIndex = 6
        '
        'TbClave
        '
        Me.TbClave.Location = New System.Drawing.Point(89, 99)
        Me.TbClave.MaxLength = 20
        Me.TbClave.Name = "TbClave"
        Me.TbClave.PasswordChar = "*"c
        Me.TbClave.Size = New System.Drawing.Size(100, 20)
        Me.TbClave.TabIndex = 5
        '
        'TbIniciales
        '
        Me.TbIniciales.Location = New System.Drawing.Point(277, 42)
        Me.TbIniciales.MaxLength = 3
        Me.TbIniciales.Name = "TbIniciales"
        Me.TbIniciales.Size = New System.Drawing.Size(46, 20)
        Me.TbIniciales.TabIndex = 3
        '
        'TbNombre
        '
        Me.TbNombre.Location = New System.Drawing.Point(89, 15)
        Me.TbNombre.MaxLength = 50
        Me.TbNombre.Name = "TbNombre"
        Me.TbNombre.Size = New System.Drawing.Size(520, 20)
        Me.TbNombre.TabIndex = 1
        '
        'LabelClave
        '
        Me.LabelClave.AutoSize = True
        Me.LabelClave.Location = New System.Drawing.Point(12, 102)
        Me.LabelClave.Name = "LabelClave"
        Me.LabelClave.Size = New System.Drawing.Size(61, 13)
        Me.LabelClave.TabIndex = 23
        Me.LabelClave.Text = "Contraseña"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(227, 45)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(45, 13)
        Me.Label2.TabIndex = 21
        Me.Label2.Text = "Iniciales"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 18)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(44, 13)
        Me.Label1.TabIndex = 19
        Me.Label1.Text = "Nombre"
        '
        'ButtonGrabar
        '
        Me.ButtonGrabar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ButtonGrabar.Location = New System.Drawing.Point(529, 135)
        Me.ButtonGrabar.Name = "ButtonGrabar"
        Me.ButtonGrabar.Size = New System.Drawing.Size(75, 23)
        Me.ButtonGrabar.TabIndex = 1012
        Me.ButtonGrabar.Text = "Grabar"
        Me.ButtonGrabar.UseVisualStyleBackColor = True
        '
        'LabelMensajin
        '
        Me.LabelMensajin.BackColor = System.Drawing.Color.Black
        Me.LabelMensajin.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.LabelMensajin.ForeColor = System.Drawing.Color.Red
        Me.LabelMensajin.Location = New System.Drawing.Point(0, 169)
        Me.LabelMensajin.Name = "LabelMensajin"
        Me.LabelMensajin.Size = New System.Drawing.Size(616, 20)
        Me.LabelMensajin.TabIndex = 1013
        Me.LabelMensajin.Text = "MENSAJE DE ERROR"
        Me.LabelMensajin.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LabelMensajin.Visible = False
        '
        'TimerMensajin
        '
        Me.TimerMensajin.Interval = 10000
        '
        'FormAdmin
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(616, 189)
        Me.Controls.Add(Me.ButtonGrabar)
        Me.Controls.Add(Me.LabelMensajin)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.TbNombreCorto)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.ComboBoxGenero)
        Me.Controls.Add(Me.LabelRepitaClave)
        Me.Controls.Add(Me.TbClaveRepita)
        Me.Controls.Add(Me.TbClave)
        Me.Controls.Add(Me.TbIniciales)
        Me.Controls.Add(Me.TbNombre)
        Me.Controls.Add(Me.LabelClave)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "FormAdmin"
        Me.Text = "Ficha inicial administrador"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TbNombreCorto As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents ComboBoxGenero As System.Windows.Forms.ComboBox
    Friend WithEvents LabelRepitaClave As System.Windows.Forms.Label
    Friend WithEvents TbClaveRepita As System.Windows.Forms.TextBox
    Friend WithEvents TbClave As System.Windows.Forms.TextBox
    Friend WithEvents TbIniciales As System.Windows.Forms.TextBox
    Friend WithEvents TbNombre As System.Windows.Forms.TextBox
    Friend WithEvents LabelClave As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ButtonGrabar As System.Windows.Forms.Button
    Friend WithEvents LabelMensajin As System.Windows.Forms.Label
    Friend WithEvents TimerMensajin As System.Windows.Forms.Timer
End Class
