<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormConfiHorizontal
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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
        Me.PanelUp = New System.Windows.Forms.Panel()
        Me.PanelDown = New System.Windows.Forms.Panel()
        Me.LabelMensajin = New System.Windows.Forms.Label()
        Me.Dgv = New System.Windows.Forms.DataGridView()
        Me.TimerMensajin = New System.Windows.Forms.Timer(Me.components)
        Me.ButtonLiberar = New System.Windows.Forms.Button()
        Me.PanelUp.SuspendLayout()
        Me.PanelDown.SuspendLayout()
        CType(Me.Dgv, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PanelUp
        '
        Me.PanelUp.Controls.Add(Me.ButtonLiberar)
        Me.PanelUp.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelUp.Location = New System.Drawing.Point(0, 0)
        Me.PanelUp.Name = "PanelUp"
        Me.PanelUp.Size = New System.Drawing.Size(800, 47)
        Me.PanelUp.TabIndex = 1
        '
        'PanelDown
        '
        Me.PanelDown.Controls.Add(Me.LabelMensajin)
        Me.PanelDown.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelDown.Location = New System.Drawing.Point(0, 425)
        Me.PanelDown.Name = "PanelDown"
        Me.PanelDown.Size = New System.Drawing.Size(800, 25)
        Me.PanelDown.TabIndex = 2
        '
        'LabelMensajin
        '
        Me.LabelMensajin.BackColor = System.Drawing.Color.Black
        Me.LabelMensajin.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.LabelMensajin.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelMensajin.ForeColor = System.Drawing.Color.White
        Me.LabelMensajin.Location = New System.Drawing.Point(0, -1)
        Me.LabelMensajin.Name = "LabelMensajin"
        Me.LabelMensajin.Size = New System.Drawing.Size(800, 26)
        Me.LabelMensajin.TabIndex = 2
        Me.LabelMensajin.Text = "LabelMensajin"
        Me.LabelMensajin.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LabelMensajin.Visible = False
        '
        'Dgv
        '
        Me.Dgv.AllowUserToAddRows = False
        Me.Dgv.AllowUserToDeleteRows = False
        Me.Dgv.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.Dgv.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dgv.Location = New System.Drawing.Point(0, 47)
        Me.Dgv.MultiSelect = False
        Me.Dgv.Name = "Dgv"
        Me.Dgv.Size = New System.Drawing.Size(800, 378)
        Me.Dgv.TabIndex = 3
        '
        'TimerMensajin
        '
        Me.TimerMensajin.Interval = 10000
        '
        'ButtonLiberar
        '
        Me.ButtonLiberar.Location = New System.Drawing.Point(12, 12)
        Me.ButtonLiberar.Name = "ButtonLiberar"
        Me.ButtonLiberar.Size = New System.Drawing.Size(164, 23)
        Me.ButtonLiberar.TabIndex = 0
        Me.ButtonLiberar.Text = "Eliminar equipo"
        Me.ButtonLiberar.UseVisualStyleBackColor = True
        '
        'FormConfiHorizontal
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(800, 450)
        Me.Controls.Add(Me.Dgv)
        Me.Controls.Add(Me.PanelDown)
        Me.Controls.Add(Me.PanelUp)
        Me.Name = "FormConfiHorizontal"
        Me.Text = "Configuración Horizontal"
        Me.PanelUp.ResumeLayout(False)
        Me.PanelDown.ResumeLayout(False)
        CType(Me.Dgv, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelUp As System.Windows.Forms.Panel
    Friend WithEvents PanelDown As System.Windows.Forms.Panel
    Friend WithEvents LabelMensajin As System.Windows.Forms.Label
    Friend WithEvents Dgv As System.Windows.Forms.DataGridView
    Friend WithEvents TimerMensajin As System.Windows.Forms.Timer
    Friend WithEvents ButtonLiberar As System.Windows.Forms.Button
End Class
