<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormEstadosCita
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
        Me.ButtonEditar = New System.Windows.Forms.Button()
        Me.ButtonNuevo = New System.Windows.Forms.Button()
        Me.LabelTitulo = New System.Windows.Forms.Label()
        Me.PanelDown = New System.Windows.Forms.Panel()
        Me.LabelMensajin = New System.Windows.Forms.Label()
        Me.TimerMensajin = New System.Windows.Forms.Timer(Me.components)
        Me.Dgv = New System.Windows.Forms.DataGridView()
        Me.PanelDetalle = New System.Windows.Forms.Panel()
        Me.LabelGrupoColorCodigo = New System.Windows.Forms.Label()
        Me.LabelGrupoColor = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.ButtonCancela = New System.Windows.Forms.Button()
        Me.ButtonOk = New System.Windows.Forms.Button()
        Me.ComboBoxOrden = New System.Windows.Forms.ComboBox()
        Me.LabelLeyendaOrden = New System.Windows.Forms.Label()
        Me.TextBoxLeyenda = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog()
        Me.PanelUp.SuspendLayout()
        Me.PanelDown.SuspendLayout()
        CType(Me.Dgv, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelDetalle.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelUp
        '
        Me.PanelUp.Controls.Add(Me.ButtonEditar)
        Me.PanelUp.Controls.Add(Me.ButtonNuevo)
        Me.PanelUp.Controls.Add(Me.LabelTitulo)
        Me.PanelUp.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelUp.Location = New System.Drawing.Point(0, 0)
        Me.PanelUp.Name = "PanelUp"
        Me.PanelUp.Size = New System.Drawing.Size(486, 50)
        Me.PanelUp.TabIndex = 3
        '
        'ButtonEditar
        '
        Me.ButtonEditar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonEditar.Image = My.Resources.Resources.editar_registro_16x16
        Me.ButtonEditar.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ButtonEditar.Location = New System.Drawing.Point(68, 4)
        Me.ButtonEditar.Name = "ButtonEditar"
        Me.ButtonEditar.Size = New System.Drawing.Size(63, 42)
        Me.ButtonEditar.TabIndex = 13
        Me.ButtonEditar.Text = "Editar"
        Me.ButtonEditar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ButtonEditar.UseVisualStyleBackColor = True
        '
        'ButtonNuevo
        '
        Me.ButtonNuevo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonNuevo.Image = My.Resources.Resources.nuevo_registro_16x16
        Me.ButtonNuevo.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ButtonNuevo.Location = New System.Drawing.Point(3, 4)
        Me.ButtonNuevo.Name = "ButtonNuevo"
        Me.ButtonNuevo.Size = New System.Drawing.Size(63, 42)
        Me.ButtonNuevo.TabIndex = 12
        Me.ButtonNuevo.Text = "Nuevo"
        Me.ButtonNuevo.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ButtonNuevo.UseVisualStyleBackColor = True
        '
        'LabelTitulo
        '
        Me.LabelTitulo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelTitulo.AutoSize = True
        Me.LabelTitulo.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelTitulo.Location = New System.Drawing.Point(349, 9)
        Me.LabelTitulo.Name = "LabelTitulo"
        Me.LabelTitulo.Size = New System.Drawing.Size(125, 24)
        Me.LabelTitulo.TabIndex = 3
        Me.LabelTitulo.Text = "Estados Cita"
        '
        'PanelDown
        '
        Me.PanelDown.Controls.Add(Me.LabelMensajin)
        Me.PanelDown.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelDown.Location = New System.Drawing.Point(0, 524)
        Me.PanelDown.Name = "PanelDown"
        Me.PanelDown.Size = New System.Drawing.Size(486, 26)
        Me.PanelDown.TabIndex = 4
        '
        'LabelMensajin
        '
        Me.LabelMensajin.BackColor = System.Drawing.Color.Black
        Me.LabelMensajin.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.LabelMensajin.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelMensajin.ForeColor = System.Drawing.Color.White
        Me.LabelMensajin.Location = New System.Drawing.Point(0, 0)
        Me.LabelMensajin.Name = "LabelMensajin"
        Me.LabelMensajin.Size = New System.Drawing.Size(486, 26)
        Me.LabelMensajin.TabIndex = 1
        Me.LabelMensajin.Text = "LabelMensajin"
        Me.LabelMensajin.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LabelMensajin.Visible = False
        '
        'TimerMensajin
        '
        Me.TimerMensajin.Interval = 10000
        '
        'Dgv
        '
        Me.Dgv.AllowUserToAddRows = False
        Me.Dgv.AllowUserToDeleteRows = False
        Me.Dgv.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.Dgv.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dgv.Location = New System.Drawing.Point(0, 50)
        Me.Dgv.Name = "Dgv"
        Me.Dgv.ReadOnly = True
        Me.Dgv.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.Dgv.Size = New System.Drawing.Size(486, 474)
        Me.Dgv.TabIndex = 5
        '
        'PanelDetalle
        '
        Me.PanelDetalle.Controls.Add(Me.LabelGrupoColorCodigo)
        Me.PanelDetalle.Controls.Add(Me.LabelGrupoColor)
        Me.PanelDetalle.Controls.Add(Me.Label3)
        Me.PanelDetalle.Controls.Add(Me.ButtonCancela)
        Me.PanelDetalle.Controls.Add(Me.ButtonOk)
        Me.PanelDetalle.Controls.Add(Me.ComboBoxOrden)
        Me.PanelDetalle.Controls.Add(Me.LabelLeyendaOrden)
        Me.PanelDetalle.Controls.Add(Me.TextBoxLeyenda)
        Me.PanelDetalle.Controls.Add(Me.Label1)
        Me.PanelDetalle.Location = New System.Drawing.Point(12, 62)
        Me.PanelDetalle.Name = "PanelDetalle"
        Me.PanelDetalle.Size = New System.Drawing.Size(378, 170)
        Me.PanelDetalle.TabIndex = 6
        Me.PanelDetalle.Visible = False
        '
        'LabelGrupoColorCodigo
        '
        Me.LabelGrupoColorCodigo.AutoSize = True
        Me.LabelGrupoColorCodigo.Location = New System.Drawing.Point(79, 92)
        Me.LabelGrupoColorCodigo.Name = "LabelGrupoColorCodigo"
        Me.LabelGrupoColorCodigo.Size = New System.Drawing.Size(119, 13)
        Me.LabelGrupoColorCodigo.TabIndex = 27
        Me.LabelGrupoColorCodigo.Text = "LabelGrupoColorCodigo"
        Me.LabelGrupoColorCodigo.Visible = False
        '
        'LabelGrupoColor
        '
        Me.LabelGrupoColor.BackColor = System.Drawing.Color.White
        Me.LabelGrupoColor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelGrupoColor.Location = New System.Drawing.Point(50, 83)
        Me.LabelGrupoColor.Name = "LabelGrupoColor"
        Me.LabelGrupoColor.Size = New System.Drawing.Size(23, 22)
        Me.LabelGrupoColor.TabIndex = 26
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(13, 92)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(31, 13)
        Me.Label3.TabIndex = 13
        Me.Label3.Text = "Color"
        '
        'ButtonCancela
        '
        Me.ButtonCancela.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonCancela.Image = My.Resources.Resources.cancelar
        Me.ButtonCancela.Location = New System.Drawing.Point(337, 7)
        Me.ButtonCancela.Name = "ButtonCancela"
        Me.ButtonCancela.Size = New System.Drawing.Size(33, 27)
        Me.ButtonCancela.TabIndex = 12
        Me.ButtonCancela.UseVisualStyleBackColor = True
        '
        'ButtonOk
        '
        Me.ButtonOk.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonOk.Image = My.Resources.Resources.check
        Me.ButtonOk.Location = New System.Drawing.Point(307, 120)
        Me.ButtonOk.Name = "ButtonOk"
        Me.ButtonOk.Size = New System.Drawing.Size(63, 42)
        Me.ButtonOk.TabIndex = 11
        Me.ButtonOk.UseVisualStyleBackColor = True
        '
        'ComboBoxOrden
        '
        Me.ComboBoxOrden.FormattingEnabled = True
        Me.ComboBoxOrden.Location = New System.Drawing.Point(16, 132)
        Me.ComboBoxOrden.Name = "ComboBoxOrden"
        Me.ComboBoxOrden.Size = New System.Drawing.Size(86, 21)
        Me.ComboBoxOrden.TabIndex = 3
        '
        'LabelLeyendaOrden
        '
        Me.LabelLeyendaOrden.AutoSize = True
        Me.LabelLeyendaOrden.Location = New System.Drawing.Point(13, 116)
        Me.LabelLeyendaOrden.Name = "LabelLeyendaOrden"
        Me.LabelLeyendaOrden.Size = New System.Drawing.Size(89, 13)
        Me.LabelLeyendaOrden.TabIndex = 2
        Me.LabelLeyendaOrden.Text = "Número de orden"
        '
        'TextBoxLeyenda
        '
        Me.TextBoxLeyenda.Location = New System.Drawing.Point(16, 60)
        Me.TextBoxLeyenda.MaxLength = 20
        Me.TextBoxLeyenda.Name = "TextBoxLeyenda"
        Me.TextBoxLeyenda.Size = New System.Drawing.Size(330, 20)
        Me.TextBoxLeyenda.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(13, 44)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(48, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Leyenda"
        '
        'FormEstadosCita
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(486, 550)
        Me.Controls.Add(Me.PanelDetalle)
        Me.Controls.Add(Me.Dgv)
        Me.Controls.Add(Me.PanelUp)
        Me.Controls.Add(Me.PanelDown)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormEstadosCita"
        Me.Text = "Estados de la cita"
        Me.PanelUp.ResumeLayout(False)
        Me.PanelUp.PerformLayout()
        Me.PanelDown.ResumeLayout(False)
        CType(Me.Dgv, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelDetalle.ResumeLayout(False)
        Me.PanelDetalle.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelUp As System.Windows.Forms.Panel
    Friend WithEvents LabelTitulo As System.Windows.Forms.Label
    Friend WithEvents PanelDown As System.Windows.Forms.Panel
    Friend WithEvents LabelMensajin As System.Windows.Forms.Label
    Friend WithEvents TimerMensajin As System.Windows.Forms.Timer
    Friend WithEvents Dgv As System.Windows.Forms.DataGridView
    Friend WithEvents PanelDetalle As System.Windows.Forms.Panel
    Friend WithEvents ComboBoxOrden As System.Windows.Forms.ComboBox
    Friend WithEvents LabelLeyendaOrden As System.Windows.Forms.Label
    Friend WithEvents TextBoxLeyenda As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ButtonCancela As System.Windows.Forms.Button
    Friend WithEvents ButtonOk As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents LabelGrupoColorCodigo As System.Windows.Forms.Label
    Friend WithEvents LabelGrupoColor As System.Windows.Forms.Label
    Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog
    Friend WithEvents ButtonEditar As System.Windows.Forms.Button
    Friend WithEvents ButtonNuevo As System.Windows.Forms.Button
End Class
