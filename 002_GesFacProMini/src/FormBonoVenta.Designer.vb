<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormBonoVenta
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
        Me.LabelCliente = New System.Windows.Forms.Label()
        Me.PanelUp = New System.Windows.Forms.Panel()
        Me.ButtonSeleccionarCliente = New System.Windows.Forms.Button()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.LabelFactura = New System.Windows.Forms.Label()
        Me.ButtonBorrarItem = New System.Windows.Forms.Button()
        Me.ButtonNuevoItem = New System.Windows.Forms.Button()
        Me.LabelNumBono = New System.Windows.Forms.Label()
        Me.LabelFecha = New System.Windows.Forms.Label()
        Me.TextBoxConcepto = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.PanelDown = New System.Windows.Forms.Panel()
        Me.LabelBase = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.ButtonEliminarBono = New System.Windows.Forms.Button()
        Me.ButtonFacturar = New System.Windows.Forms.Button()
        Me.LabelMensajin = New System.Windows.Forms.Label()
        Me.ButtonGrabar = New System.Windows.Forms.Button()
        Me.LabelTotal = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Dgv = New System.Windows.Forms.DataGridView()
        Me.TimerMensajin = New System.Windows.Forms.Timer(Me.components)
        Me.PanelUp.SuspendLayout()
        Me.PanelDown.SuspendLayout()
        CType(Me.Dgv, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(52, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "CLIENTE"
        '
        'LabelCliente
        '
        Me.LabelCliente.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelCliente.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelCliente.Location = New System.Drawing.Point(12, 22)
        Me.LabelCliente.Name = "LabelCliente"
        Me.LabelCliente.Size = New System.Drawing.Size(417, 23)
        Me.LabelCliente.TabIndex = 1
        Me.LabelCliente.Tag = "0"
        Me.LabelCliente.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PanelUp
        '
        Me.PanelUp.Controls.Add(Me.ButtonSeleccionarCliente)
        Me.PanelUp.Controls.Add(Me.Label7)
        Me.PanelUp.Controls.Add(Me.LabelFactura)
        Me.PanelUp.Controls.Add(Me.ButtonBorrarItem)
        Me.PanelUp.Controls.Add(Me.ButtonNuevoItem)
        Me.PanelUp.Controls.Add(Me.LabelNumBono)
        Me.PanelUp.Controls.Add(Me.LabelFecha)
        Me.PanelUp.Controls.Add(Me.TextBoxConcepto)
        Me.PanelUp.Controls.Add(Me.Label4)
        Me.PanelUp.Controls.Add(Me.Label3)
        Me.PanelUp.Controls.Add(Me.Label2)
        Me.PanelUp.Controls.Add(Me.Label1)
        Me.PanelUp.Controls.Add(Me.LabelCliente)
        Me.PanelUp.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelUp.Location = New System.Drawing.Point(0, 0)
        Me.PanelUp.Name = "PanelUp"
        Me.PanelUp.Size = New System.Drawing.Size(884, 122)
        Me.PanelUp.TabIndex = 2
        '
        'ButtonSeleccionarCliente
        '
        Me.ButtonSeleccionarCliente.Image = My.Resources.Resources.lupa16x16
        Me.ButtonSeleccionarCliente.Location = New System.Drawing.Point(435, 19)
        Me.ButtonSeleccionarCliente.Name = "ButtonSeleccionarCliente"
        Me.ButtonSeleccionarCliente.Size = New System.Drawing.Size(30, 30)
        Me.ButtonSeleccionarCliente.TabIndex = 13
        Me.ButtonSeleccionarCliente.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(689, 86)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(72, 13)
        Me.Label7.TabIndex = 12
        Me.Label7.Text = "Nº FACTURA"
        Me.Label7.Visible = False
        '
        'LabelFactura
        '
        Me.LabelFactura.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelFactura.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelFactura.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelFactura.Location = New System.Drawing.Point(767, 76)
        Me.LabelFactura.Name = "LabelFactura"
        Me.LabelFactura.Size = New System.Drawing.Size(101, 23)
        Me.LabelFactura.TabIndex = 11
        Me.LabelFactura.Tag = "0"
        Me.LabelFactura.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.LabelFactura.Visible = False
        '
        'ButtonBorrarItem
        '
        Me.ButtonBorrarItem.Location = New System.Drawing.Point(130, 93)
        Me.ButtonBorrarItem.Name = "ButtonBorrarItem"
        Me.ButtonBorrarItem.Size = New System.Drawing.Size(112, 23)
        Me.ButtonBorrarItem.TabIndex = 10
        Me.ButtonBorrarItem.Text = "BORRAR ITEM"
        Me.ButtonBorrarItem.UseVisualStyleBackColor = True
        '
        'ButtonNuevoItem
        '
        Me.ButtonNuevoItem.Location = New System.Drawing.Point(12, 93)
        Me.ButtonNuevoItem.Name = "ButtonNuevoItem"
        Me.ButtonNuevoItem.Size = New System.Drawing.Size(112, 23)
        Me.ButtonNuevoItem.TabIndex = 8
        Me.ButtonNuevoItem.Text = "NUEVO ITEM"
        Me.ButtonNuevoItem.UseVisualStyleBackColor = True
        '
        'LabelNumBono
        '
        Me.LabelNumBono.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelNumBono.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelNumBono.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelNumBono.Location = New System.Drawing.Point(767, 9)
        Me.LabelNumBono.Name = "LabelNumBono"
        Me.LabelNumBono.Size = New System.Drawing.Size(101, 23)
        Me.LabelNumBono.TabIndex = 7
        Me.LabelNumBono.Tag = "0"
        Me.LabelNumBono.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelFecha
        '
        Me.LabelFecha.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelFecha.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelFecha.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelFecha.Location = New System.Drawing.Point(767, 41)
        Me.LabelFecha.Name = "LabelFecha"
        Me.LabelFecha.Size = New System.Drawing.Size(101, 23)
        Me.LabelFecha.TabIndex = 6
        Me.LabelFecha.Tag = "0"
        Me.LabelFecha.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TextBoxConcepto
        '
        Me.TextBoxConcepto.Location = New System.Drawing.Point(12, 67)
        Me.TextBoxConcepto.MaxLength = 50
        Me.TextBoxConcepto.Name = "TextBoxConcepto"
        Me.TextBoxConcepto.Size = New System.Drawing.Size(417, 20)
        Me.TextBoxConcepto.TabIndex = 5
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(12, 51)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(112, 13)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "NOMBRE DEL BONO"
        '
        'Label3
        '
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(719, 51)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(42, 13)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "FECHA"
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(708, 19)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(53, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Nº BONO"
        '
        'PanelDown
        '
        Me.PanelDown.Controls.Add(Me.LabelBase)
        Me.PanelDown.Controls.Add(Me.Label6)
        Me.PanelDown.Controls.Add(Me.ButtonEliminarBono)
        Me.PanelDown.Controls.Add(Me.ButtonFacturar)
        Me.PanelDown.Controls.Add(Me.LabelMensajin)
        Me.PanelDown.Controls.Add(Me.ButtonGrabar)
        Me.PanelDown.Controls.Add(Me.LabelTotal)
        Me.PanelDown.Controls.Add(Me.Label5)
        Me.PanelDown.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelDown.Location = New System.Drawing.Point(0, 471)
        Me.PanelDown.Name = "PanelDown"
        Me.PanelDown.Size = New System.Drawing.Size(884, 90)
        Me.PanelDown.TabIndex = 3
        '
        'LabelBase
        '
        Me.LabelBase.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelBase.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelBase.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelBase.Location = New System.Drawing.Point(771, 12)
        Me.LabelBase.Name = "LabelBase"
        Me.LabelBase.Size = New System.Drawing.Size(101, 23)
        Me.LabelBase.TabIndex = 27
        Me.LabelBase.Tag = "0"
        Me.LabelBase.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label6
        '
        Me.Label6.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(730, 22)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(35, 13)
        Me.Label6.TabIndex = 26
        Me.Label6.Text = "BASE"
        '
        'ButtonEliminarBono
        '
        Me.ButtonEliminarBono.Location = New System.Drawing.Point(252, 17)
        Me.ButtonEliminarBono.Name = "ButtonEliminarBono"
        Me.ButtonEliminarBono.Size = New System.Drawing.Size(112, 23)
        Me.ButtonEliminarBono.TabIndex = 25
        Me.ButtonEliminarBono.Text = "ELIMINAR BONO"
        Me.ButtonEliminarBono.UseVisualStyleBackColor = True
        '
        'ButtonFacturar
        '
        Me.ButtonFacturar.Location = New System.Drawing.Point(134, 17)
        Me.ButtonFacturar.Name = "ButtonFacturar"
        Me.ButtonFacturar.Size = New System.Drawing.Size(112, 23)
        Me.ButtonFacturar.TabIndex = 24
        Me.ButtonFacturar.Text = "FACTURAR BONO"
        Me.ButtonFacturar.UseVisualStyleBackColor = True
        '
        'LabelMensajin
        '
        Me.LabelMensajin.BackColor = System.Drawing.Color.Black
        Me.LabelMensajin.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.LabelMensajin.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelMensajin.ForeColor = System.Drawing.Color.White
        Me.LabelMensajin.Location = New System.Drawing.Point(0, 64)
        Me.LabelMensajin.Name = "LabelMensajin"
        Me.LabelMensajin.Size = New System.Drawing.Size(884, 26)
        Me.LabelMensajin.TabIndex = 23
        Me.LabelMensajin.Text = "LabelMensajin"
        Me.LabelMensajin.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LabelMensajin.Visible = False
        '
        'ButtonGrabar
        '
        Me.ButtonGrabar.Location = New System.Drawing.Point(16, 17)
        Me.ButtonGrabar.Name = "ButtonGrabar"
        Me.ButtonGrabar.Size = New System.Drawing.Size(112, 23)
        Me.ButtonGrabar.TabIndex = 12
        Me.ButtonGrabar.Text = "GRABAR BONO"
        Me.ButtonGrabar.UseVisualStyleBackColor = True
        '
        'LabelTotal
        '
        Me.LabelTotal.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelTotal.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelTotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelTotal.Location = New System.Drawing.Point(771, 41)
        Me.LabelTotal.Name = "LabelTotal"
        Me.LabelTotal.Size = New System.Drawing.Size(101, 23)
        Me.LabelTotal.TabIndex = 11
        Me.LabelTotal.Tag = "0"
        Me.LabelTotal.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label5
        '
        Me.Label5.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(709, 51)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(56, 13)
        Me.Label5.TabIndex = 11
        Me.Label5.Text = "IMPORTE"
        '
        'Dgv
        '
        Me.Dgv.AllowUserToAddRows = False
        Me.Dgv.AllowUserToDeleteRows = False
        Me.Dgv.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.Dgv.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dgv.Location = New System.Drawing.Point(0, 122)
        Me.Dgv.MultiSelect = False
        Me.Dgv.Name = "Dgv"
        Me.Dgv.ReadOnly = True
        Me.Dgv.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.Dgv.Size = New System.Drawing.Size(884, 349)
        Me.Dgv.TabIndex = 4
        '
        'TimerMensajin
        '
        Me.TimerMensajin.Interval = 10000
        '
        'FormBonoVenta
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(884, 561)
        Me.Controls.Add(Me.Dgv)
        Me.Controls.Add(Me.PanelDown)
        Me.Controls.Add(Me.PanelUp)
        Me.MinimizeBox = False
        Me.Name = "FormBonoVenta"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "FormBonoVenta"
        Me.PanelUp.ResumeLayout(False)
        Me.PanelUp.PerformLayout()
        Me.PanelDown.ResumeLayout(False)
        Me.PanelDown.PerformLayout()
        CType(Me.Dgv, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents LabelCliente As System.Windows.Forms.Label
    Friend WithEvents PanelUp As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TextBoxConcepto As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents LabelNumBono As System.Windows.Forms.Label
    Friend WithEvents LabelFecha As System.Windows.Forms.Label
    Friend WithEvents PanelDown As System.Windows.Forms.Panel
    Friend WithEvents Dgv As System.Windows.Forms.DataGridView
    Friend WithEvents ButtonBorrarItem As System.Windows.Forms.Button
    Friend WithEvents ButtonNuevoItem As System.Windows.Forms.Button
    Friend WithEvents LabelTotal As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents ButtonGrabar As System.Windows.Forms.Button
    Friend WithEvents LabelMensajin As System.Windows.Forms.Label
    Friend WithEvents TimerMensajin As System.Windows.Forms.Timer
    Friend WithEvents ButtonEliminarBono As System.Windows.Forms.Button
    Friend WithEvents ButtonFacturar As System.Windows.Forms.Button
    Friend WithEvents LabelBase As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents LabelFactura As System.Windows.Forms.Label
    Friend WithEvents ButtonSeleccionarCliente As System.Windows.Forms.Button
End Class
