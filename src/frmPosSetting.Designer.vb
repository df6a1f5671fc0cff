<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPosSetting
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPosSetting))
        Me.lblTextOnGlass = New System.Windows.Forms.Label
        Me.picGlassArea = New System.Windows.Forms.PictureBox
        Me.picGlassIcon = New System.Windows.Forms.PictureBox
        Me.lblLine = New System.Windows.Forms.Label
        Me.DataGridView1 = New System.Windows.Forms.DataGridView
        Me.btnCancel = New DevExpress.XtraEditors.SimpleButton
        Me.btnSaveClose = New DevExpress.XtraEditors.SimpleButton
        CType(Me.picGlassArea, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picGlassIcon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblTextOnGlass
        '
        Me.lblTextOnGlass.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblTextOnGlass.BackColor = System.Drawing.SystemColors.Control
        Me.lblTextOnGlass.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.lblTextOnGlass.Location = New System.Drawing.Point(6, 6)
        Me.lblTextOnGlass.Name = "lblTextOnGlass"
        Me.lblTextOnGlass.Size = New System.Drawing.Size(450, 54)
        Me.lblTextOnGlass.TabIndex = 11
        Me.lblTextOnGlass.Text = "Application settings allow you to store and retrieve property settings " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "and other information" & _
            " for your application dynamically."
        Me.lblTextOnGlass.Visible = False
        '
        'picGlassArea
        '
        Me.picGlassArea.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.picGlassArea.BackColor = System.Drawing.Color.White
        Me.picGlassArea.Location = New System.Drawing.Point(0, 0)
        Me.picGlassArea.Name = "picGlassArea"
        Me.picGlassArea.Size = New System.Drawing.Size(547, 80)
        Me.picGlassArea.TabIndex = 10
        Me.picGlassArea.TabStop = False
        Me.picGlassArea.Visible = False
        '
        'picGlassIcon
        '
        Me.picGlassIcon.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.picGlassIcon.BackColor = System.Drawing.Color.Transparent
        Me.picGlassIcon.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picGlassIcon.Image = CType(resources.GetObject("picGlassIcon.Image"), System.Drawing.Image)
        Me.picGlassIcon.Location = New System.Drawing.Point(470, 5)
        Me.picGlassIcon.Name = "picGlassIcon"
        Me.picGlassIcon.Size = New System.Drawing.Size(64, 64)
        Me.picGlassIcon.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picGlassIcon.TabIndex = 16
        Me.picGlassIcon.TabStop = False
        '
        'lblLine
        '
        Me.lblLine.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblLine.BackColor = System.Drawing.SystemColors.ControlDark
        Me.lblLine.Location = New System.Drawing.Point(0, 78)
        Me.lblLine.Name = "lblLine"
        Me.lblLine.Size = New System.Drawing.Size(547, 1)
        Me.lblLine.TabIndex = 18
        Me.lblLine.Visible = False
        '
        'DataGridView1
        '
        Me.DataGridView1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Location = New System.Drawing.Point(9, 86)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.Size = New System.Drawing.Size(520, 315)
        Me.DataGridView1.TabIndex = 19
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancel.Appearance.Options.UseFont = True
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Image = CType(resources.GetObject("btnCancel.Image"), System.Drawing.Image)
        Me.btnCancel.Location = New System.Drawing.Point(424, 407)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(105, 38)
        Me.btnCancel.TabIndex = 21
        Me.btnCancel.Text = "&Cancel"
        '
        'btnSaveClose
        '
        Me.btnSaveClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSaveClose.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSaveClose.Appearance.Options.UseFont = True
        Me.btnSaveClose.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnSaveClose.Image = CType(resources.GetObject("btnSaveClose.Image"), System.Drawing.Image)
        Me.btnSaveClose.Location = New System.Drawing.Point(279, 407)
        Me.btnSaveClose.Name = "btnSaveClose"
        Me.btnSaveClose.Size = New System.Drawing.Size(139, 38)
        Me.btnSaveClose.TabIndex = 20
        Me.btnSaveClose.Text = "&Save and Close"
        '
        'frmPosSetting
        '
        Me.Appearance.BackColor = System.Drawing.SystemColors.Control
        Me.Appearance.Options.UseBackColor = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(541, 457)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnSaveClose)
        Me.Controls.Add(Me.lblLine)
        Me.Controls.Add(Me.picGlassIcon)
        Me.Controls.Add(Me.lblTextOnGlass)
        Me.Controls.Add(Me.picGlassArea)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmPosSetting"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Application Settings"
        Me.TopMost = True
        CType(Me.picGlassArea, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picGlassIcon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents lblTextOnGlass As System.Windows.Forms.Label
    Private WithEvents picGlassArea As System.Windows.Forms.PictureBox
    Friend WithEvents picGlassIcon As System.Windows.Forms.PictureBox
    Friend WithEvents lblLine As System.Windows.Forms.Label
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents btnCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnSaveClose As DevExpress.XtraEditors.SimpleButton
End Class
