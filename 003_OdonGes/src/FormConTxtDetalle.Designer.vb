<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormConTxtDetalle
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
        Me.TextBoxTitulo = New System.Windows.Forms.TextBox()
        Me.TextBoxContenido = New System.Windows.Forms.TextBox()
        Me.ButtonGrabar = New System.Windows.Forms.Button()
        Me.ButtonCancelar = New System.Windows.Forms.Button()
        Me.TimerMensajin = New System.Windows.Forms.Timer(Me.components)
        Me.LabelMensajin = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ComboBoxParametros = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.ButtonInsertarParametro = New System.Windows.Forms.Button()
        Me.ButtonQuitarParametro = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(13, 13)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(35, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Título"
        '
        'TextBoxTitulo
        '
        Me.TextBoxTitulo.Location = New System.Drawing.Point(54, 10)
        Me.TextBoxTitulo.MaxLength = 80
        Me.TextBoxTitulo.Name = "TextBoxTitulo"
        Me.TextBoxTitulo.Size = New System.Drawing.Size(724, 20)
        Me.TextBoxTitulo.TabIndex = 1
        '
        'TextBoxContenido
        '
        Me.TextBoxContenido.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxContenido.Location = New System.Drawing.Point(16, 70)
        Me.TextBoxContenido.Multiline = True
        Me.TextBoxContenido.Name = "TextBoxContenido"
        Me.TextBoxContenido.Size = New System.Drawing.Size(772, 328)
        Me.TextBoxContenido.TabIndex = 2
        '
        'ButtonGrabar
        '
        Me.ButtonGrabar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonGrabar.Location = New System.Drawing.Point(713, 404)
        Me.ButtonGrabar.Name = "ButtonGrabar"
        Me.ButtonGrabar.Size = New System.Drawing.Size(75, 23)
        Me.ButtonGrabar.TabIndex = 3
        Me.ButtonGrabar.Text = "Grabar"
        Me.ButtonGrabar.UseVisualStyleBackColor = True
        '
        'ButtonCancelar
        '
        Me.ButtonCancelar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonCancelar.Location = New System.Drawing.Point(632, 404)
        Me.ButtonCancelar.Name = "ButtonCancelar"
        Me.ButtonCancelar.Size = New System.Drawing.Size(75, 23)
        Me.ButtonCancelar.TabIndex = 4
        Me.ButtonCancelar.Text = "Cancelar"
        Me.ButtonCancelar.UseVisualStyleBackColor = True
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
        Me.LabelMensajin.Location = New System.Drawing.Point(0, 435)
        Me.LabelMensajin.Name = "LabelMensajin"
        Me.LabelMensajin.Size = New System.Drawing.Size(800, 26)
        Me.LabelMensajin.TabIndex = 5
        Me.LabelMensajin.Text = "LabelMensajin"
        Me.LabelMensajin.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LabelMensajin.Visible = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(13, 54)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(55, 13)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Contenido"
        '
        'ComboBoxParametros
        '
        Me.ComboBoxParametros.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ComboBoxParametros.FormattingEnabled = True
        Me.ComboBoxParametros.Location = New System.Drawing.Point(386, 43)
        Me.ComboBoxParametros.Name = "ComboBoxParametros"
        Me.ComboBoxParametros.Size = New System.Drawing.Size(160, 21)
        Me.ComboBoxParametros.TabIndex = 7
        '
        'Label3
        '
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(325, 46)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(60, 13)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "Parámetros"
        '
        'ButtonInsertarParametro
        '
        Me.ButtonInsertarParametro.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonInsertarParametro.Location = New System.Drawing.Point(552, 41)
        Me.ButtonInsertarParametro.Name = "ButtonInsertarParametro"
        Me.ButtonInsertarParametro.Size = New System.Drawing.Size(115, 23)
        Me.ButtonInsertarParametro.TabIndex = 9
        Me.ButtonInsertarParametro.Text = "Insertar parámetro"
        Me.ButtonInsertarParametro.UseVisualStyleBackColor = True
        '
        'ButtonQuitarParametro
        '
        Me.ButtonQuitarParametro.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonQuitarParametro.Location = New System.Drawing.Point(673, 41)
        Me.ButtonQuitarParametro.Name = "ButtonQuitarParametro"
        Me.ButtonQuitarParametro.Size = New System.Drawing.Size(115, 23)
        Me.ButtonQuitarParametro.TabIndex = 10
        Me.ButtonQuitarParametro.Text = "Eliminar parámetro"
        Me.ButtonQuitarParametro.UseVisualStyleBackColor = True
        '
        'FormConTxtDetalle
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(800, 461)
        Me.Controls.Add(Me.ButtonQuitarParametro)
        Me.Controls.Add(Me.ButtonInsertarParametro)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.ComboBoxParametros)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.LabelMensajin)
        Me.Controls.Add(Me.ButtonCancelar)
        Me.Controls.Add(Me.ButtonGrabar)
        Me.Controls.Add(Me.TextBoxContenido)
        Me.Controls.Add(Me.TextBoxTitulo)
        Me.Controls.Add(Me.Label1)
        Me.Name = "FormConTxtDetalle"
        Me.Text = "Consentimiento en formato TXT"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TextBoxTitulo As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxContenido As System.Windows.Forms.TextBox
    Friend WithEvents ButtonGrabar As System.Windows.Forms.Button
    Friend WithEvents ButtonCancelar As System.Windows.Forms.Button
    Friend WithEvents TimerMensajin As System.Windows.Forms.Timer
    Friend WithEvents LabelMensajin As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ComboBoxParametros As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ButtonInsertarParametro As System.Windows.Forms.Button
    Friend WithEvents ButtonQuitarParametro As System.Windows.Forms.Button
End Class
