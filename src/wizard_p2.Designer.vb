<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class wizard_p2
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
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(wizard_p2))
        Me.Btn_Abrir = New System.Windows.Forms.Button()
        Me.Btn_Siguiente = New System.Windows.Forms.Button()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.DataGrid_archivos = New System.Windows.Forms.DataGridView()
        Me.Txt_comentario = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Text_precios = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.CheckBox_uni_cant = New System.Windows.Forms.CheckBox()
        Me.combo_uni_cant = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.txt_uni_cant = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.btn_volver = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Cmb_tipo_trabajo = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        CType(Me.DataGrid_archivos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Btn_Abrir
        '
        Me.Btn_Abrir.Location = New System.Drawing.Point(12, 27)
        Me.Btn_Abrir.Name = "Btn_Abrir"
        Me.Btn_Abrir.Size = New System.Drawing.Size(87, 54)
        Me.Btn_Abrir.TabIndex = 0
        Me.Btn_Abrir.Text = "Seleccionar Archivos"
        Me.Btn_Abrir.UseVisualStyleBackColor = True
        '
        'Btn_Siguiente
        '
        Me.Btn_Siguiente.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Btn_Siguiente.Location = New System.Drawing.Point(829, 399)
        Me.Btn_Siguiente.Name = "Btn_Siguiente"
        Me.Btn_Siguiente.Size = New System.Drawing.Size(75, 22)
        Me.Btn_Siguiente.TabIndex = 2
        Me.Btn_Siguiente.Text = "Siguiente"
        Me.Btn_Siguiente.UseVisualStyleBackColor = True
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        Me.OpenFileDialog1.Multiselect = True
        '
        'DataGrid_archivos
        '
        Me.DataGrid_archivos.AllowDrop = True
        Me.DataGrid_archivos.AllowUserToAddRows = False
        Me.DataGrid_archivos.AllowUserToDeleteRows = False
        Me.DataGrid_archivos.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGrid_archivos.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.DataGrid_archivos.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGrid_archivos.DefaultCellStyle = DataGridViewCellStyle4
        Me.DataGrid_archivos.Location = New System.Drawing.Point(12, 87)
        Me.DataGrid_archivos.Name = "DataGrid_archivos"
        Me.DataGrid_archivos.Size = New System.Drawing.Size(901, 307)
        Me.DataGrid_archivos.TabIndex = 9
        '
        'Txt_comentario
        '
        Me.Txt_comentario.Location = New System.Drawing.Point(103, 42)
        Me.Txt_comentario.Margin = New System.Windows.Forms.Padding(2)
        Me.Txt_comentario.MaxLength = 100
        Me.Txt_comentario.Multiline = True
        Me.Txt_comentario.Name = "Txt_comentario"
        Me.Txt_comentario.Size = New System.Drawing.Size(481, 40)
        Me.Txt_comentario.TabIndex = 10
        '
        'Label1
        '
        Me.Label1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(298, 27)
        Me.Label1.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(0, 13)
        Me.Label1.TabIndex = 11
        '
        'Text_precios
        '
        Me.Text_precios.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Text_precios.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text_precios.ForeColor = System.Drawing.Color.Red
        Me.Text_precios.Location = New System.Drawing.Point(858, 40)
        Me.Text_precios.Margin = New System.Windows.Forms.Padding(2)
        Me.Text_precios.Name = "Text_precios"
        Me.Text_precios.ReadOnly = True
        Me.Text_precios.Size = New System.Drawing.Size(48, 20)
        Me.Text_precios.TabIndex = 12
        Me.Text_precios.Visible = False
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(853, 27)
        Me.Label2.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(56, 13)
        Me.Label2.TabIndex = 13
        Me.Label2.Text = "Cotizacion"
        Me.Label2.Visible = False
        '
        'CheckBox_uni_cant
        '
        Me.CheckBox_uni_cant.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CheckBox_uni_cant.AutoSize = True
        Me.CheckBox_uni_cant.Location = New System.Drawing.Point(737, 65)
        Me.CheckBox_uni_cant.Margin = New System.Windows.Forms.Padding(2)
        Me.CheckBox_uni_cant.Name = "CheckBox_uni_cant"
        Me.CheckBox_uni_cant.Size = New System.Drawing.Size(118, 17)
        Me.CheckBox_uni_cant.TabIndex = 14
        Me.CheckBox_uni_cant.Text = "Unificar Cantidades"
        Me.CheckBox_uni_cant.UseVisualStyleBackColor = True
        '
        'combo_uni_cant
        '
        Me.combo_uni_cant.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.combo_uni_cant.FormattingEnabled = True
        Me.combo_uni_cant.Location = New System.Drawing.Point(738, 39)
        Me.combo_uni_cant.Margin = New System.Windows.Forms.Padding(2)
        Me.combo_uni_cant.Name = "combo_uni_cant"
        Me.combo_uni_cant.Size = New System.Drawing.Size(49, 21)
        Me.combo_uni_cant.TabIndex = 15
        Me.combo_uni_cant.Visible = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.ForeColor = System.Drawing.Color.Red
        Me.Label3.Location = New System.Drawing.Point(12, 408)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(0, 13)
        Me.Label3.TabIndex = 16
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ProgressBar1.Location = New System.Drawing.Point(415, 408)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(100, 22)
        Me.ProgressBar1.TabIndex = 17
        Me.ProgressBar1.Visible = False
        '
        'txt_uni_cant
        '
        Me.txt_uni_cant.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_uni_cant.Location = New System.Drawing.Point(858, 63)
        Me.txt_uni_cant.Name = "txt_uni_cant"
        Me.txt_uni_cant.Size = New System.Drawing.Size(48, 20)
        Me.txt_uni_cant.TabIndex = 18
        '
        'Label4
        '
        Me.Label4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Red
        Me.Label4.Location = New System.Drawing.Point(88, 4)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(0, 20)
        Me.Label4.TabIndex = 19
        '
        'btn_volver
        '
        Me.btn_volver.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_volver.BackColor = System.Drawing.Color.Yellow
        Me.btn_volver.Location = New System.Drawing.Point(748, 395)
        Me.btn_volver.Name = "btn_volver"
        Me.btn_volver.Size = New System.Drawing.Size(75, 37)
        Me.btn_volver.TabIndex = 20
        Me.btn_volver.Text = "Volver atras"
        Me.btn_volver.UseVisualStyleBackColor = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(9, 408)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(39, 13)
        Me.Label5.TabIndex = 21
        Me.Label5.Text = "Label5"
        '
        'Cmb_tipo_trabajo
        '
        Me.Cmb_tipo_trabajo.FormattingEnabled = True
        Me.Cmb_tipo_trabajo.Items.AddRange(New Object() {"Imprimir solo Foto", "Imprimir solo Texto", "Imprimir Foto y Texto"})
        Me.Cmb_tipo_trabajo.Location = New System.Drawing.Point(589, 61)
        Me.Cmb_tipo_trabajo.Name = "Cmb_tipo_trabajo"
        Me.Cmb_tipo_trabajo.Size = New System.Drawing.Size(121, 21)
        Me.Cmb_tipo_trabajo.TabIndex = 22
        Me.Cmb_tipo_trabajo.Visible = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.ForeColor = System.Drawing.Color.Red
        Me.Label6.Location = New System.Drawing.Point(590, 42)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(111, 13)
        Me.Label6.TabIndex = 23
        Me.Label6.Text = "Elegir Tipo de Trabajo"
        Me.Label6.Visible = False
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(699, 24)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(134, 13)
        Me.Label7.TabIndex = 24
        Me.Label7.Text = "Selecciona Cant de copias"
        '
        'wizard_p2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(922, 434)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Cmb_tipo_trabajo)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.btn_volver)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txt_uni_cant)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.combo_uni_cant)
        Me.Controls.Add(Me.CheckBox_uni_cant)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Text_precios)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Txt_comentario)
        Me.Controls.Add(Me.DataGrid_archivos)
        Me.Controls.Add(Me.Btn_Siguiente)
        Me.Controls.Add(Me.Btn_Abrir)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "wizard_p2"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Orden de Trabajo"
        CType(Me.DataGrid_archivos, System.ComponentModel.ISupportInitialize).EndInit
        Me.ResumeLayout(false)
        Me.PerformLayout

End Sub
    Friend WithEvents Btn_Abrir As Button
    Friend WithEvents Btn_Siguiente As Button
    Friend WithEvents OpenFileDialog1 As OpenFileDialog
    Friend WithEvents DataGrid_archivos As DataGridView
    Friend WithEvents Txt_comentario As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents Text_precios As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents CheckBox_uni_cant As CheckBox
    Friend WithEvents combo_uni_cant As ComboBox
    Friend WithEvents Label3 As Label
    Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
    Friend WithEvents ProgressBar1 As ProgressBar
    Friend WithEvents txt_uni_cant As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents Timer1 As Timer
    Friend WithEvents btn_volver As Button
    Friend WithEvents Label5 As Label
    Friend WithEvents Cmb_tipo_trabajo As ComboBox
    Friend WithEvents Label6 As Label
    Friend WithEvents Label7 As Label
End Class
