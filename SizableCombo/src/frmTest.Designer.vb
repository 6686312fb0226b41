Partial Class frmTest
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Overloads Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents groupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents RightToLeftOp As System.Windows.Forms.RadioButton
    Friend WithEvents LeftToRightOp As System.Windows.Forms.RadioButton
    Friend WithEvents btnSelectItem As System.Windows.Forms.Button
    Friend WithEvents btnItemsCount As System.Windows.Forms.Button
    Friend WithEvents btnSelectedIndex As System.Windows.Forms.Button
    Friend WithEvents groupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btnLoad As System.Windows.Forms.Button
    Friend WithEvents dataGrid As System.Windows.Forms.DataGrid
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents KCombo1 As MKCombo.KCombo
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.groupBox3 = New System.Windows.Forms.GroupBox
        Me.KCombo1 = New MKCombo.KCombo
        Me.RightToLeftOp = New System.Windows.Forms.RadioButton
        Me.LeftToRightOp = New System.Windows.Forms.RadioButton
        Me.btnSelectItem = New System.Windows.Forms.Button
        Me.btnItemsCount = New System.Windows.Forms.Button
        Me.btnSelectedIndex = New System.Windows.Forms.Button
        Me.groupBox1 = New System.Windows.Forms.GroupBox
        Me.btnLoad = New System.Windows.Forms.Button
        Me.dataGrid = New System.Windows.Forms.DataGrid
        Me.btnClose = New System.Windows.Forms.Button
        Me.groupBox3.SuspendLayout()
        Me.groupBox1.SuspendLayout()
        CType(Me.dataGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'groupBox3
        '
        Me.groupBox3.Controls.Add(Me.KCombo1)
        Me.groupBox3.Controls.Add(Me.RightToLeftOp)
        Me.groupBox3.Controls.Add(Me.LeftToRightOp)
        Me.groupBox3.Controls.Add(Me.btnSelectItem)
        Me.groupBox3.Controls.Add(Me.btnItemsCount)
        Me.groupBox3.Controls.Add(Me.btnSelectedIndex)
        Me.groupBox3.Location = New System.Drawing.Point(16, 8)
        Me.groupBox3.Name = "groupBox3"
        Me.groupBox3.Size = New System.Drawing.Size(512, 88)
        Me.groupBox3.TabIndex = 18
        Me.groupBox3.TabStop = False
        Me.groupBox3.Text = "Example (1)"
        '
        'KCombo1
        '
        Me.KCombo1.cmbBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.KCombo1.cmbItemsCount = 0
        Me.KCombo1.cmbSelectedIndex = -1
        Me.KCombo1.cmbSelectedItem = Nothing
        Me.KCombo1.cmbText = "Combo1"
        Me.KCombo1.Location = New System.Drawing.Point(24, 32)
        Me.KCombo1.Name = "KCombo1"
        Me.KCombo1.Size = New System.Drawing.Size(112, 40)
        Me.KCombo1.TabIndex = 28
        '
        'RightToLeftOp
        '
        Me.RightToLeftOp.Location = New System.Drawing.Point(360, 16)
        Me.RightToLeftOp.Name = "RightToLeftOp"
        Me.RightToLeftOp.Size = New System.Drawing.Size(128, 24)
        Me.RightToLeftOp.TabIndex = 27
        Me.RightToLeftOp.Text = "Combo Right to Left"
        '
        'LeftToRightOp
        '
        Me.LeftToRightOp.Checked = True
        Me.LeftToRightOp.Location = New System.Drawing.Point(216, 16)
        Me.LeftToRightOp.Name = "LeftToRightOp"
        Me.LeftToRightOp.Size = New System.Drawing.Size(128, 24)
        Me.LeftToRightOp.TabIndex = 26
        Me.LeftToRightOp.TabStop = True
        Me.LeftToRightOp.Text = "Combo Left to Right"
        '
        'btnSelectItem
        '
        Me.btnSelectItem.Location = New System.Drawing.Point(384, 56)
        Me.btnSelectItem.Name = "btnSelectItem"
        Me.btnSelectItem.Size = New System.Drawing.Size(104, 20)
        Me.btnSelectItem.TabIndex = 20
        Me.btnSelectItem.Text = "Selected Item"
        '
        'btnItemsCount
        '
        Me.btnItemsCount.Location = New System.Drawing.Point(160, 56)
        Me.btnItemsCount.Name = "btnItemsCount"
        Me.btnItemsCount.Size = New System.Drawing.Size(104, 20)
        Me.btnItemsCount.TabIndex = 19
        Me.btnItemsCount.Text = "Items Count"
        '
        'btnSelectedIndex
        '
        Me.btnSelectedIndex.Location = New System.Drawing.Point(272, 56)
        Me.btnSelectedIndex.Name = "btnSelectedIndex"
        Me.btnSelectedIndex.Size = New System.Drawing.Size(104, 20)
        Me.btnSelectedIndex.TabIndex = 18
        Me.btnSelectedIndex.Text = "Selected Index"
        '
        'groupBox1
        '
        Me.groupBox1.Controls.Add(Me.btnLoad)
        Me.groupBox1.Controls.Add(Me.dataGrid)
        Me.groupBox1.Location = New System.Drawing.Point(15, 104)
        Me.groupBox1.Name = "groupBox1"
        Me.groupBox1.Size = New System.Drawing.Size(512, 296)
        Me.groupBox1.TabIndex = 29
        Me.groupBox1.TabStop = False
        Me.groupBox1.Text = "Example (2)"
        '
        'btnLoad
        '
        Me.btnLoad.Location = New System.Drawing.Point(24, 264)
        Me.btnLoad.Name = "btnLoad"
        Me.btnLoad.Size = New System.Drawing.Size(104, 20)
        Me.btnLoad.TabIndex = 21
        Me.btnLoad.Text = "Load Data"
        '
        'dataGrid
        '
        Me.dataGrid.CaptionFont = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dataGrid.CaptionForeColor = System.Drawing.Color.Maroon
        Me.dataGrid.CaptionText = "Resize any row to see how the ComboBox changes its Height"
        Me.dataGrid.DataMember = ""
        Me.dataGrid.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.dataGrid.Location = New System.Drawing.Point(16, 24)
        Me.dataGrid.Name = "dataGrid"
        Me.dataGrid.Size = New System.Drawing.Size(480, 232)
        Me.dataGrid.TabIndex = 1
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(408, 408)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(104, 20)
        Me.btnClose.TabIndex = 30
        Me.btnClose.Text = "Close"
        '
        'frmTest
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(542, 435)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.groupBox1)
        Me.Controls.Add(Me.groupBox3)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frmTest"
        Me.Text = "Test Sizable Combo"
        Me.groupBox3.ResumeLayout(False)
        Me.groupBox1.ResumeLayout(False)
        CType(Me.dataGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
