<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Subida_final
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Subida_final))
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker()
        Me.Btn_start_upload = New System.Windows.Forms.Button()
        Me.Btn_cancel_upload = New System.Windows.Forms.Button()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.lbl_porcentaje = New System.Windows.Forms.Label()
        Me.label_estado = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'BackgroundWorker1
        '
        '
        'Btn_start_upload
        '
        Me.Btn_start_upload.ForeColor = System.Drawing.Color.Red
        Me.Btn_start_upload.Location = New System.Drawing.Point(12, 12)
        Me.Btn_start_upload.Name = "Btn_start_upload"
        Me.Btn_start_upload.Size = New System.Drawing.Size(75, 40)
        Me.Btn_start_upload.TabIndex = 0
        Me.Btn_start_upload.Text = "Subir Archivos"
        Me.Btn_start_upload.UseVisualStyleBackColor = True
        '
        'Btn_cancel_upload
        '
        Me.Btn_cancel_upload.Enabled = False
        Me.Btn_cancel_upload.Location = New System.Drawing.Point(92, 12)
        Me.Btn_cancel_upload.Name = "Btn_cancel_upload"
        Me.Btn_cancel_upload.Size = New System.Drawing.Size(75, 40)
        Me.Btn_cancel_upload.TabIndex = 1
        Me.Btn_cancel_upload.Text = "Cancelar Subida"
        Me.Btn_cancel_upload.UseVisualStyleBackColor = True
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ProgressBar1.Location = New System.Drawing.Point(172, 29)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(100, 23)
        Me.ProgressBar1.TabIndex = 3
        '
        'lbl_porcentaje
        '
        Me.lbl_porcentaje.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbl_porcentaje.AutoSize = True
        Me.lbl_porcentaje.Location = New System.Drawing.Point(172, 13)
        Me.lbl_porcentaje.Name = "lbl_porcentaje"
        Me.lbl_porcentaje.Size = New System.Drawing.Size(21, 13)
        Me.lbl_porcentaje.TabIndex = 4
        Me.lbl_porcentaje.Text = "0%"
        '
        'label_estado
        '
        Me.label_estado.AutoSize = True
        Me.label_estado.Location = New System.Drawing.Point(172, 58)
        Me.label_estado.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.label_estado.MaximumSize = New System.Drawing.Size(200, 0)
        Me.label_estado.Name = "label_estado"
        Me.label_estado.Size = New System.Drawing.Size(0, 13)
        Me.label_estado.TabIndex = 5
        '
        'Subida_final
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(298, 83)
        Me.Controls.Add(Me.label_estado)
        Me.Controls.Add(Me.lbl_porcentaje)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.Btn_cancel_upload)
        Me.Controls.Add(Me.Btn_start_upload)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Subida_final"
        Me.Text = "Subida de Archivos"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
    Friend WithEvents Btn_start_upload As System.Windows.Forms.Button
    Friend WithEvents Btn_cancel_upload As System.Windows.Forms.Button
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents lbl_porcentaje As System.Windows.Forms.Label
    Friend WithEvents label_estado As System.Windows.Forms.Label
End Class
