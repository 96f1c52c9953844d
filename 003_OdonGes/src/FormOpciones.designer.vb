<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormOpciones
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormOpciones))
        Me.DGV = New System.Windows.Forms.DataGridView()
        Me.TexBuscar = New System.Windows.Forms.TextBox()
        Me.BtnBuscar = New System.Windows.Forms.Button()
        Me.PanelRegistro = New System.Windows.Forms.Panel()
        Me.ButtonCancelar = New System.Windows.Forms.Button()
        Me.ButtonAceptar = New System.Windows.Forms.Button()
        Me.TextBoxDescripcion = New System.Windows.Forms.TextBox()
        Me.LabelDescripcion = New System.Windows.Forms.Label()
        Me.PanelUp = New System.Windows.Forms.Panel()
        Me.ButtonEditar = New System.Windows.Forms.Button()
        Me.ButtonNuevo = New System.Windows.Forms.Button()
        Me.ButtonBorrar = New System.Windows.Forms.Button()
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelRegistro.SuspendLayout()
        Me.PanelUp.SuspendLayout()
        Me.SuspendLayout()
        '
        'DGV
        '
        Me.DGV.AllowUserToAddRows = False
        Me.DGV.AllowUserToDeleteRows = False
        Me.DGV.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.DGV.BackgroundColor = System.Drawing.Color.Gray
        Me.DGV.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.DGV.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.ControlDarkDark
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DGV.DefaultCellStyle = DataGridViewCellStyle1
        Me.DGV.Location = New System.Drawing.Point(70, 75)
        Me.DGV.MultiSelect = False
        Me.DGV.Name = "DGV"
        Me.DGV.ReadOnly = True
        Me.DGV.RowHeadersVisible = False
        Me.DGV.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DGV.Size = New System.Drawing.Size(123, 190)
        Me.DGV.TabIndex = 0
        '
        'TexBuscar
        '
        Me.TexBuscar.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TexBuscar.Location = New System.Drawing.Point(7, 7)
        Me.TexBuscar.Name = "TexBuscar"
        Me.TexBuscar.Size = New System.Drawing.Size(220, 22)
        Me.TexBuscar.TabIndex = 5
        '
        'BtnBuscar
        '
        Me.BtnBuscar.BackColor = System.Drawing.Color.Silver
        Me.BtnBuscar.Image = CType(resources.GetObject("BtnBuscar.Image"), System.Drawing.Image)
        Me.BtnBuscar.Location = New System.Drawing.Point(233, 6)
        Me.BtnBuscar.Name = "BtnBuscar"
        Me.BtnBuscar.Size = New System.Drawing.Size(26, 25)
        Me.BtnBuscar.TabIndex = 6
        Me.BtnBuscar.UseVisualStyleBackColor = False
        '
        'PanelRegistro
        '
        Me.PanelRegistro.Controls.Add(Me.ButtonBorrar)
        Me.PanelRegistro.Controls.Add(Me.ButtonCancelar)
        Me.PanelRegistro.Controls.Add(Me.ButtonAceptar)
        Me.PanelRegistro.Controls.Add(Me.TextBoxDescripcion)
        Me.PanelRegistro.Controls.Add(Me.LabelDescripcion)
        Me.PanelRegistro.Location = New System.Drawing.Point(11, 42)
        Me.PanelRegistro.Name = "PanelRegistro"
        Me.PanelRegistro.Size = New System.Drawing.Size(365, 124)
        Me.PanelRegistro.TabIndex = 10
        '
        'ButtonCancelar
        '
        Me.ButtonCancelar.Image = My.Resources.Resources.cancelar
        Me.ButtonCancelar.Location = New System.Drawing.Point(245, 58)
        Me.ButtonCancelar.Name = "ButtonCancelar"
        Me.ButtonCancelar.Size = New System.Drawing.Size(50, 50)
        Me.ButtonCancelar.TabIndex = 3
        Me.ButtonCancelar.UseVisualStyleBackColor = True
        '
        'ButtonAceptar
        '
        Me.ButtonAceptar.Image = My.Resources.Resources.check
        Me.ButtonAceptar.Location = New System.Drawing.Point(301, 58)
        Me.ButtonAceptar.Name = "ButtonAceptar"
        Me.ButtonAceptar.Size = New System.Drawing.Size(50, 50)
        Me.ButtonAceptar.TabIndex = 2
        Me.ButtonAceptar.UseVisualStyleBackColor = True
        '
        'TextBoxDescripcion
        '
        Me.TextBoxDescripcion.Location = New System.Drawing.Point(14, 30)
        Me.TextBoxDescripcion.Name = "TextBoxDescripcion"
        Me.TextBoxDescripcion.Size = New System.Drawing.Size(337, 22)
        Me.TextBoxDescripcion.TabIndex = 1
        '
        'LabelDescripcion
        '
        Me.LabelDescripcion.AutoSize = True
        Me.LabelDescripcion.Location = New System.Drawing.Point(11, 11)
        Me.LabelDescripcion.Name = "LabelDescripcion"
        Me.LabelDescripcion.Size = New System.Drawing.Size(80, 16)
        Me.LabelDescripcion.TabIndex = 0
        Me.LabelDescripcion.Text = "Descripcion"
        '
        'PanelUp
        '
        Me.PanelUp.Controls.Add(Me.ButtonEditar)
        Me.PanelUp.Controls.Add(Me.ButtonNuevo)
        Me.PanelUp.Controls.Add(Me.TexBuscar)
        Me.PanelUp.Controls.Add(Me.BtnBuscar)
        Me.PanelUp.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelUp.Location = New System.Drawing.Point(0, 0)
        Me.PanelUp.Name = "PanelUp"
        Me.PanelUp.Size = New System.Drawing.Size(389, 36)
        Me.PanelUp.TabIndex = 11
        '
        'ButtonEditar
        '
        Me.ButtonEditar.BackColor = System.Drawing.Color.Silver
        Me.ButtonEditar.Image = My.Resources.Resources.editar_registro_16x16
        Me.ButtonEditar.Location = New System.Drawing.Point(313, 8)
        Me.ButtonEditar.Name = "ButtonEditar"
        Me.ButtonEditar.Size = New System.Drawing.Size(26, 25)
        Me.ButtonEditar.TabIndex = 11
        Me.ButtonEditar.UseVisualStyleBackColor = False
        '
        'ButtonNuevo
        '
        Me.ButtonNuevo.BackColor = System.Drawing.Color.Silver
        Me.ButtonNuevo.Image = My.Resources.Resources.nuevo_registro_16x16
        Me.ButtonNuevo.Location = New System.Drawing.Point(281, 7)
        Me.ButtonNuevo.Name = "ButtonNuevo"
        Me.ButtonNuevo.Size = New System.Drawing.Size(26, 25)
        Me.ButtonNuevo.TabIndex = 10
        Me.ButtonNuevo.UseVisualStyleBackColor = False
        '
        'ButtonBorrar
        '
        Me.ButtonBorrar.Image = My.Resources.Resources.goma_borrar
        Me.ButtonBorrar.Location = New System.Drawing.Point(14, 58)
        Me.ButtonBorrar.Name = "ButtonBorrar"
        Me.ButtonBorrar.Size = New System.Drawing.Size(50, 50)
        Me.ButtonBorrar.TabIndex = 4
        Me.ButtonBorrar.UseVisualStyleBackColor = True
        '
        'FormOpciones
        '
        Me.AllowDrop = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(389, 336)
        Me.Controls.Add(Me.PanelUp)
        Me.Controls.Add(Me.PanelRegistro)
        Me.Controls.Add(Me.DGV)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "FormOpciones"
        Me.Text = "FrmOpciones"
        Me.TransparencyKey = System.Drawing.Color.Fuchsia
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelRegistro.ResumeLayout(False)
        Me.PanelRegistro.PerformLayout()
        Me.PanelUp.ResumeLayout(False)
        Me.PanelUp.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DGV As System.Windows.Forms.DataGridView
    Friend WithEvents TexBuscar As System.Windows.Forms.TextBox
    Friend WithEvents BtnBuscar As System.Windows.Forms.Button
    Friend WithEvents PanelRegistro As System.Windows.Forms.Panel
    Friend WithEvents ButtonCancelar As System.Windows.Forms.Button
    Friend WithEvents ButtonAceptar As System.Windows.Forms.Button
    Friend WithEvents TextBoxDescripcion As System.Windows.Forms.TextBox
    Friend WithEvents LabelDescripcion As System.Windows.Forms.Label
    Friend WithEvents PanelUp As System.Windows.Forms.Panel
    Friend WithEvents ButtonEditar As System.Windows.Forms.Button
    Friend WithEvents ButtonNuevo As System.Windows.Forms.Button
    Friend WithEvents ButtonBorrar As System.Windows.Forms.Button
End Class
