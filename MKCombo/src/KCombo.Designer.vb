Partial Class KCombo
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents ComboCtrl As System.Windows.Forms.ComboBox
    Friend WithEvents ComboHide As System.Windows.Forms.Panel
    Friend WithEvents ComboButton As System.Windows.Forms.Button
    Friend WithEvents ComboText As System.Windows.Forms.TextBox

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(KCombo))
        Me.ComboCtrl = New System.Windows.Forms.ComboBox
        Me.ComboHide = New System.Windows.Forms.Panel
        Me.ComboButton = New System.Windows.Forms.Button
        Me.ComboText = New System.Windows.Forms.TextBox
        Me.ComboHide.SuspendLayout()
        Me.SuspendLayout()
        '
        'ComboCtrl
        '
        Me.ComboCtrl.BackColor = System.Drawing.SystemColors.Window
        Me.ComboCtrl.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboCtrl.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboCtrl.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboCtrl.Location = New System.Drawing.Point(0, 0)
        Me.ComboCtrl.Name = "ComboCtrl"
        Me.ComboCtrl.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboCtrl.Size = New System.Drawing.Size(105, 22)
        Me.ComboCtrl.Sorted = True
        Me.ComboCtrl.TabIndex = 6
        Me.ComboCtrl.Text = "Combo1"
        '
        'ComboHide
        '
        Me.ComboHide.BackColor = System.Drawing.SystemColors.Window
        Me.ComboHide.Controls.Add(Me.ComboButton)
        Me.ComboHide.Controls.Add(Me.ComboText)
        Me.ComboHide.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboHide.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboHide.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboHide.Location = New System.Drawing.Point(0, 8)
        Me.ComboHide.Name = "ComboHide"
        Me.ComboHide.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboHide.Size = New System.Drawing.Size(112, 24)
        Me.ComboHide.TabIndex = 7
        Me.ComboHide.TabStop = True
        '
        'ComboButton
        '
        Me.ComboButton.BackColor = System.Drawing.SystemColors.Control
        Me.ComboButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboButton.Font = New System.Drawing.Font("Webdings", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.ComboButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ComboButton.Image = CType(resources.GetObject("ComboButton.Image"), System.Drawing.Image)
        Me.ComboButton.Location = New System.Drawing.Point(88, 0)
        Me.ComboButton.Name = "ComboButton"
        Me.ComboButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboButton.Size = New System.Drawing.Size(17, 19)
        Me.ComboButton.TabIndex = 1
        Me.ComboButton.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'ComboText
        '
        Me.ComboText.AcceptsReturn = True
        Me.ComboText.BackColor = System.Drawing.Color.White
        Me.ComboText.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ComboText.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.ComboText.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboText.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboText.Location = New System.Drawing.Point(0, 0)
        Me.ComboText.MaxLength = 0
        Me.ComboText.Name = "ComboText"
        Me.ComboText.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboText.Size = New System.Drawing.Size(89, 13)
        Me.ComboText.TabIndex = 0
        Me.ComboText.Text = ""
        '
        'KCombo
        '
        Me.Controls.Add(Me.ComboHide)
        Me.Controls.Add(Me.ComboCtrl)
        Me.Name = "KCombo"
        Me.Size = New System.Drawing.Size(112, 40)
        Me.ComboHide.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
