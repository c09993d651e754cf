<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Detalle_orden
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
        Me.Datagrid_detalle_archivos = New System.Windows.Forms.DataGridView()
        Me.Btn_volver = New System.Windows.Forms.Button()
        CType(Me.Datagrid_detalle_archivos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Datagrid_detalle_archivos
        '
        Me.Datagrid_detalle_archivos.AllowUserToAddRows = False
        Me.Datagrid_detalle_archivos.AllowUserToDeleteRows = False
        Me.Datagrid_detalle_archivos.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Datagrid_detalle_archivos.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.Datagrid_detalle_archivos.Location = New System.Drawing.Point(12, 12)
        Me.Datagrid_detalle_archivos.Name = "Datagrid_detalle_archivos"
        Me.Datagrid_detalle_archivos.ReadOnly = True
        Me.Datagrid_detalle_archivos.Size = New System.Drawing.Size(660, 300)
        Me.Datagrid_detalle_archivos.TabIndex = 0
        '
        'Btn_volver
        '
        Me.Btn_volver.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Btn_volver.Location = New System.Drawing.Point(304, 322)
        Me.Btn_volver.Name = "Btn_volver"
        Me.Btn_volver.Size = New System.Drawing.Size(75, 23)
        Me.Btn_volver.TabIndex = 1
        Me.Btn_volver.Text = "Volver"
        Me.Btn_volver.UseVisualStyleBackColor = True
        '
        'Detalle_orden
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(684, 355)
        Me.Controls.Add(Me.Btn_volver)
        Me.Controls.Add(Me.Datagrid_detalle_archivos)
        Me.Name = "Detalle_orden"
        Me.Text = "Detalle de la Orden"
        CType(Me.Datagrid_detalle_archivos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Datagrid_detalle_archivos As System.Windows.Forms.DataGridView
    Friend WithEvents Btn_volver As System.Windows.Forms.Button
End Class
