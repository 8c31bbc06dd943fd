<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class winMain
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(winMain))
        Me.btnApplyPreset = New System.Windows.Forms.Button
        Me.btnUpdatePreset = New System.Windows.Forms.Button
        Me.lstPresets = New System.Windows.Forms.ListBox
        Me.btnDelPreset = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'btnApplyPreset
        '
        Me.btnApplyPreset.BackColor = System.Drawing.Color.Maroon
        Me.btnApplyPreset.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnApplyPreset.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnApplyPreset.Location = New System.Drawing.Point(86, 432)
        Me.btnApplyPreset.Name = "btnApplyPreset"
        Me.btnApplyPreset.Size = New System.Drawing.Size(210, 26)
        Me.btnApplyPreset.TabIndex = 0
        Me.btnApplyPreset.Text = "Apply preset and launch game"
        Me.btnApplyPreset.UseVisualStyleBackColor = False
        '
        'btnUpdatePreset
        '
        Me.btnUpdatePreset.BackColor = System.Drawing.Color.Silver
        Me.btnUpdatePreset.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnUpdatePreset.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnUpdatePreset.Location = New System.Drawing.Point(85, 389)
        Me.btnUpdatePreset.Name = "btnUpdatePreset"
        Me.btnUpdatePreset.Size = New System.Drawing.Size(142, 37)
        Me.btnUpdatePreset.TabIndex = 1
        Me.btnUpdatePreset.Text = "Copy current game config to selected preset"
        Me.btnUpdatePreset.UseVisualStyleBackColor = False
        '
        'lstPresets
        '
        Me.lstPresets.BackColor = System.Drawing.Color.White
        Me.lstPresets.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lstPresets.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstPresets.ForeColor = System.Drawing.Color.Black
        Me.lstPresets.FormattingEnabled = True
        Me.lstPresets.ItemHeight = 18
        Me.lstPresets.Location = New System.Drawing.Point(55, 195)
        Me.lstPresets.Name = "lstPresets"
        Me.lstPresets.Size = New System.Drawing.Size(271, 180)
        Me.lstPresets.Sorted = True
        Me.lstPresets.TabIndex = 2
        '
        'btnDelPreset
        '
        Me.btnDelPreset.BackColor = System.Drawing.Color.Silver
        Me.btnDelPreset.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDelPreset.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnDelPreset.Location = New System.Drawing.Point(233, 389)
        Me.btnDelPreset.Name = "btnDelPreset"
        Me.btnDelPreset.Size = New System.Drawing.Size(63, 37)
        Me.btnDelPreset.TabIndex = 3
        Me.btnDelPreset.Text = "Delete selected"
        Me.btnDelPreset.UseVisualStyleBackColor = False
        '
        'winMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ClientSize = New System.Drawing.Size(380, 479)
        Me.Controls.Add(Me.btnDelPreset)
        Me.Controls.Add(Me.lstPresets)
        Me.Controls.Add(Me.btnUpdatePreset)
        Me.Controls.Add(Me.btnApplyPreset)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "winMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "UT3 Config Manager 1.0"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnApplyPreset As System.Windows.Forms.Button
    Friend WithEvents btnUpdatePreset As System.Windows.Forms.Button
    Friend WithEvents lstPresets As System.Windows.Forms.ListBox
    Friend WithEvents btnDelPreset As System.Windows.Forms.Button

End Class
