<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormDetallesImpuestos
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim Label7 As System.Windows.Forms.Label
        Me.bttnAceptar = New System.Windows.Forms.Button
        Me.dgvDetalles = New System.Windows.Forms.DataGridView
        Me.btnExcel = New System.Windows.Forms.Button
        Me.tsDetalleImpuestos = New CydaVik.DetalleImpuestos
        Me.RfcAnaImpDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.RfcAnaImpBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.DetallesBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.lblVersion = New System.Windows.Forms.Label
        Label7 = New System.Windows.Forms.Label
        CType(Me.dgvDetalles, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tsDetalleImpuestos, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RfcAnaImpBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DetallesBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label7
        '
        Label7.AutoSize = True
        Label7.Location = New System.Drawing.Point(67, 695)
        Label7.Name = "Label7"
        Label7.Size = New System.Drawing.Size(0, 13)
        Label7.TabIndex = 11
        '
        'bttnAceptar
        '
        Me.bttnAceptar.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.bttnAceptar.Location = New System.Drawing.Point(350, 671)
        Me.bttnAceptar.Name = "bttnAceptar"
        Me.bttnAceptar.Size = New System.Drawing.Size(126, 21)
        Me.bttnAceptar.TabIndex = 4
        Me.bttnAceptar.Text = "Aceptar"
        Me.bttnAceptar.UseVisualStyleBackColor = True
        '
        'dgvDetalles
        '
        Me.dgvDetalles.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvDetalles.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.RfcAnaImpDataGridViewTextBoxColumn})
        Me.dgvDetalles.DataSource = Me.RfcAnaImpBindingSource
        Me.dgvDetalles.Location = New System.Drawing.Point(12, 12)
        Me.dgvDetalles.Name = "dgvDetalles"
        Me.dgvDetalles.ReadOnly = True
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.BottomRight
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.Transparent
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvDetalles.RowHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvDetalles.RowHeadersWidth = 30
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.BottomRight
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvDetalles.RowsDefaultCellStyle = DataGridViewCellStyle2
        Me.dgvDetalles.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvDetalles.Size = New System.Drawing.Size(854, 653)
        Me.dgvDetalles.TabIndex = 5
        '
        'btnExcel
        '
        Me.btnExcel.BackgroundImage = Global.CydaVik.My.Resources.Resources.excel
        Me.btnExcel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnExcel.Location = New System.Drawing.Point(12, 671)
        Me.btnExcel.Name = "btnExcel"
        Me.btnExcel.Size = New System.Drawing.Size(28, 23)
        Me.btnExcel.TabIndex = 6
        Me.btnExcel.UseVisualStyleBackColor = True
        '
        'tsDetalleImpuestos
        '
        Me.tsDetalleImpuestos.DataSetName = "DetalleImpuestos"
        Me.tsDetalleImpuestos.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'RfcAnaImpDataGridViewTextBoxColumn
        '
        Me.RfcAnaImpDataGridViewTextBoxColumn.DataPropertyName = "RfcAnaImp"
        Me.RfcAnaImpDataGridViewTextBoxColumn.HeaderText = "RfcAnaImp"
        Me.RfcAnaImpDataGridViewTextBoxColumn.Name = "RfcAnaImpDataGridViewTextBoxColumn"
        Me.RfcAnaImpDataGridViewTextBoxColumn.ReadOnly = True
        '
        'RfcAnaImpBindingSource
        '
        Me.RfcAnaImpBindingSource.DataMember = "RfcAnaImp"
        Me.RfcAnaImpBindingSource.DataSource = Me.tsDetalleImpuestos
        '
        'DetallesBindingSource
        '
        Me.DetallesBindingSource.DataMember = "RfcAnaImp"
        Me.DetallesBindingSource.DataSource = Me.tsDetalleImpuestos
        '
        'lblVersion
        '
        Me.lblVersion.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVersion.Location = New System.Drawing.Point(669, 697)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Size = New System.Drawing.Size(197, 23)
        Me.lblVersion.TabIndex = 7
        Me.lblVersion.Text = "Version"
        Me.lblVersion.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'FormDetallesImpuestos
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(880, 697)
        Me.Controls.Add(Me.lblVersion)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnExcel)
        Me.Controls.Add(Me.dgvDetalles)
        Me.Controls.Add(Label7)
        Me.Controls.Add(Me.bttnAceptar)
        Me.Name = "FormDetallesImpuestos"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Detalles impuestos Facturas"
        CType(Me.dgvDetalles, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tsDetalleImpuestos, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RfcAnaImpBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DetallesBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents bttnAceptar As System.Windows.Forms.Button
    Friend WithEvents dgvDetalles As System.Windows.Forms.DataGridView
    Friend WithEvents btnExcel As System.Windows.Forms.Button
    Friend WithEvents tsDetalleImpuestos As CydaVik.DetalleImpuestos
    Friend WithEvents RfcAnaImpBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents RfcAnaImpDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DetallesBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents lblVersion As System.Windows.Forms.Label
End Class
