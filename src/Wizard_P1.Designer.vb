<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Wizard_P1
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Wizard_P1))
        Me.CheckedListBox_papel = New System.Windows.Forms.CheckedListBox()
        Me.Btn_Siguiente = New System.Windows.Forms.Button()
        Me.label_papel = New System.Windows.Forms.Label()
        Me.CheckedListBox_tamaño_papel = New System.Windows.Forms.CheckedListBox()
        Me.label_medidas = New System.Windows.Forms.Label()
        Me.label_bienvenidos = New System.Windows.Forms.Label()
        Me.Splitter1 = New System.Windows.Forms.Splitter()
        Me.Btn_tamaño_per = New System.Windows.Forms.Button()
        Me.txt_alto = New System.Windows.Forms.TextBox()
        Me.txt_largo = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.LinkLabel_historial = New System.Windows.Forms.LinkLabel()
        Me.Link_precios = New System.Windows.Forms.LinkLabel()
        Me.btn_volver = New System.Windows.Forms.Button()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.LinkLabel_edit_user = New System.Windows.Forms.LinkLabel()
        Me.TextBox_user_temp = New System.Windows.Forms.TextBox()
        Me.Combo_user_temp = New System.Windows.Forms.ComboBox()
        Me.L_user_temp = New System.Windows.Forms.Label()
        Me.CheckBox_user_existente = New System.Windows.Forms.CheckBox()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'CheckedListBox_papel
        '
        Me.CheckedListBox_papel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CheckedListBox_papel.FormattingEnabled = True
        Me.CheckedListBox_papel.Location = New System.Drawing.Point(202, 98)
        Me.CheckedListBox_papel.Name = "CheckedListBox_papel"
        Me.CheckedListBox_papel.Size = New System.Drawing.Size(338, 214)
        Me.CheckedListBox_papel.TabIndex = 0
        '
        'Btn_Siguiente
        '
        Me.Btn_Siguiente.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Btn_Siguiente.Location = New System.Drawing.Point(838, 402)
        Me.Btn_Siguiente.Name = "Btn_Siguiente"
        Me.Btn_Siguiente.Size = New System.Drawing.Size(75, 23)
        Me.Btn_Siguiente.TabIndex = 1
        Me.Btn_Siguiente.Text = "Siguiente"
        Me.Btn_Siguiente.UseVisualStyleBackColor = True
        '
        'label_papel
        '
        Me.label_papel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.label_papel.AutoSize = True
        Me.label_papel.Location = New System.Drawing.Point(199, 82)
        Me.label_papel.Name = "label_papel"
        Me.label_papel.Size = New System.Drawing.Size(135, 13)
        Me.label_papel.TabIndex = 2
        Me.label_papel.Text = "Seleccione el tipo de papel"
        '
        'CheckedListBox_tamaño_papel
        '
        Me.CheckedListBox_tamaño_papel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CheckedListBox_tamaño_papel.FormattingEnabled = True
        Me.CheckedListBox_tamaño_papel.Location = New System.Drawing.Point(572, 98)
        Me.CheckedListBox_tamaño_papel.Name = "CheckedListBox_tamaño_papel"
        Me.CheckedListBox_tamaño_papel.Size = New System.Drawing.Size(338, 214)
        Me.CheckedListBox_tamaño_papel.TabIndex = 3
        '
        'label_medidas
        '
        Me.label_medidas.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.label_medidas.AutoSize = True
        Me.label_medidas.Location = New System.Drawing.Point(569, 82)
        Me.label_medidas.Name = "label_medidas"
        Me.label_medidas.Size = New System.Drawing.Size(139, 13)
        Me.label_medidas.TabIndex = 4
        Me.label_medidas.Text = "Seleccione el o los tamaños"
        '
        'label_bienvenidos
        '
        Me.label_bienvenidos.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.label_bienvenidos.AutoSize = True
        Me.label_bienvenidos.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.label_bienvenidos.Location = New System.Drawing.Point(197, 9)
        Me.label_bienvenidos.Name = "label_bienvenidos"
        Me.label_bienvenidos.Size = New System.Drawing.Size(258, 25)
        Me.label_bienvenidos.TabIndex = 5
        Me.label_bienvenidos.Text = "Bienvenido al asistente"
        '
        'Splitter1
        '
        Me.Splitter1.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.Splitter1.Location = New System.Drawing.Point(0, 0)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(177, 434)
        Me.Splitter1.TabIndex = 6
        Me.Splitter1.TabStop = False
        '
        'Btn_tamaño_per
        '
        Me.Btn_tamaño_per.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Btn_tamaño_per.Location = New System.Drawing.Point(202, 390)
        Me.Btn_tamaño_per.Name = "Btn_tamaño_per"
        Me.Btn_tamaño_per.Size = New System.Drawing.Size(75, 34)
        Me.Btn_tamaño_per.TabIndex = 8
        Me.Btn_tamaño_per.Text = "Agregar Tamaño Personalizado"
        Me.Btn_tamaño_per.UseVisualStyleBackColor = True
        '
        'txt_alto
        '
        Me.txt_alto.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txt_alto.Location = New System.Drawing.Point(283, 404)
        Me.txt_alto.Name = "txt_alto"
        Me.txt_alto.Size = New System.Drawing.Size(31, 20)
        Me.txt_alto.TabIndex = 9
        '
        'txt_largo
        '
        Me.txt_largo.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txt_largo.Location = New System.Drawing.Point(320, 404)
        Me.txt_largo.Name = "txt_largo"
        Me.txt_largo.Size = New System.Drawing.Size(31, 20)
        Me.txt_largo.TabIndex = 10
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(286, 383)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(25, 13)
        Me.Label1.TabIndex = 11
        Me.Label1.Text = "Alto"
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(319, 383)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(34, 13)
        Me.Label2.TabIndex = 12
        Me.Label2.Text = "Largo"
        '
        'LinkLabel_historial
        '
        Me.LinkLabel_historial.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LinkLabel_historial.AutoSize = True
        Me.LinkLabel_historial.Location = New System.Drawing.Point(645, 9)
        Me.LinkLabel_historial.Name = "LinkLabel_historial"
        Me.LinkLabel_historial.Size = New System.Drawing.Size(119, 13)
        Me.LinkLabel_historial.TabIndex = 13
        Me.LinkLabel_historial.TabStop = True
        Me.LinkLabel_historial.Text = "Ver Historial de Pedidos"
        '
        'Link_precios
        '
        Me.Link_precios.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Link_precios.AutoSize = True
        Me.Link_precios.Location = New System.Drawing.Point(484, 9)
        Me.Link_precios.Name = "Link_precios"
        Me.Link_precios.Size = New System.Drawing.Size(134, 13)
        Me.Link_precios.TabIndex = 14
        Me.Link_precios.TabStop = True
        Me.Link_precios.Text = "Descargar Lista de Precios"
        '
        'btn_volver
        '
        Me.btn_volver.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_volver.BackColor = System.Drawing.Color.Yellow
        Me.btn_volver.Location = New System.Drawing.Point(757, 390)
        Me.btn_volver.Name = "btn_volver"
        Me.btn_volver.Size = New System.Drawing.Size(75, 37)
        Me.btn_volver.TabIndex = 15
        Me.btn_volver.Text = "Volver atras"
        Me.btn_volver.UseVisualStyleBackColor = False
        Me.btn_volver.Visible = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(0, 78)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(177, 254)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 16
        Me.PictureBox1.TabStop = False
        '
        'LinkLabel_edit_user
        '
        Me.LinkLabel_edit_user.AutoSize = True
        Me.LinkLabel_edit_user.Location = New System.Drawing.Point(780, 9)
        Me.LinkLabel_edit_user.Name = "LinkLabel_edit_user"
        Me.LinkLabel_edit_user.Size = New System.Drawing.Size(133, 13)
        Me.LinkLabel_edit_user.TabIndex = 17
        Me.LinkLabel_edit_user.TabStop = True
        Me.LinkLabel_edit_user.Text = "Modificar datos de Usuario"
        '
        'TextBox_user_temp
        '
        Me.TextBox_user_temp.Location = New System.Drawing.Point(202, 59)
        Me.TextBox_user_temp.Name = "TextBox_user_temp"
        Me.TextBox_user_temp.Size = New System.Drawing.Size(132, 20)
        Me.TextBox_user_temp.TabIndex = 18
        Me.TextBox_user_temp.Visible = False
        '
        'Combo_user_temp
        '
        Me.Combo_user_temp.Enabled = False
        Me.Combo_user_temp.FormattingEnabled = True
        Me.Combo_user_temp.Location = New System.Drawing.Point(340, 58)
        Me.Combo_user_temp.Name = "Combo_user_temp"
        Me.Combo_user_temp.Size = New System.Drawing.Size(121, 21)
        Me.Combo_user_temp.TabIndex = 19
        Me.Combo_user_temp.Visible = False
        '
        'L_user_temp
        '
        Me.L_user_temp.AutoSize = True
        Me.L_user_temp.Location = New System.Drawing.Point(202, 38)
        Me.L_user_temp.Name = "L_user_temp"
        Me.L_user_temp.Size = New System.Drawing.Size(126, 13)
        Me.L_user_temp.TabIndex = 20
        Me.L_user_temp.Text = "Ingrese usuario Temporal"
        Me.L_user_temp.Visible = False
        '
        'CheckBox_user_existente
        '
        Me.CheckBox_user_existente.AutoSize = True
        Me.CheckBox_user_existente.Location = New System.Drawing.Point(468, 59)
        Me.CheckBox_user_existente.Name = "CheckBox_user_existente"
        Me.CheckBox_user_existente.Size = New System.Drawing.Size(108, 17)
        Me.CheckBox_user_existente.TabIndex = 21
        Me.CheckBox_user_existente.Text = "Usuario Existente"
        Me.CheckBox_user_existente.UseVisualStyleBackColor = True
        Me.CheckBox_user_existente.Visible = False
        '
        'Wizard_P1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(922, 434)
        Me.Controls.Add(Me.CheckBox_user_existente)
        Me.Controls.Add(Me.L_user_temp)
        Me.Controls.Add(Me.Combo_user_temp)
        Me.Controls.Add(Me.TextBox_user_temp)
        Me.Controls.Add(Me.LinkLabel_edit_user)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.btn_volver)
        Me.Controls.Add(Me.Link_precios)
        Me.Controls.Add(Me.LinkLabel_historial)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txt_largo)
        Me.Controls.Add(Me.txt_alto)
        Me.Controls.Add(Me.Btn_tamaño_per)
        Me.Controls.Add(Me.Splitter1)
        Me.Controls.Add(Me.label_bienvenidos)
        Me.Controls.Add(Me.label_medidas)
        Me.Controls.Add(Me.CheckedListBox_tamaño_papel)
        Me.Controls.Add(Me.label_papel)
        Me.Controls.Add(Me.Btn_Siguiente)
        Me.Controls.Add(Me.CheckedListBox_papel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Wizard_P1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Orden de Trabajo"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Btn_Siguiente As System.Windows.Forms.Button
    Friend WithEvents label_papel As System.Windows.Forms.Label
    Friend WithEvents label_medidas As System.Windows.Forms.Label
    Friend WithEvents label_bienvenidos As System.Windows.Forms.Label
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Public WithEvents CheckedListBox_papel As System.Windows.Forms.CheckedListBox
    Public WithEvents CheckedListBox_tamaño_papel As System.Windows.Forms.CheckedListBox
    Friend WithEvents Btn_tamaño_per As System.Windows.Forms.Button
    Friend WithEvents txt_alto As System.Windows.Forms.TextBox
    Friend WithEvents txt_largo As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents LinkLabel_historial As System.Windows.Forms.LinkLabel
    Friend WithEvents Link_precios As System.Windows.Forms.LinkLabel
    Friend WithEvents btn_volver As System.Windows.Forms.Button
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents LinkLabel_edit_user As System.Windows.Forms.LinkLabel
    Friend WithEvents TextBox_user_temp As System.Windows.Forms.TextBox
    Friend WithEvents Combo_user_temp As System.Windows.Forms.ComboBox
    Friend WithEvents L_user_temp As System.Windows.Forms.Label
    Friend WithEvents CheckBox_user_existente As System.Windows.Forms.CheckBox
End Class
