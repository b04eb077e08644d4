<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgCallLog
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.lblTitle = New System.Windows.Forms.Label
        Me.btnSystem = New System.Windows.Forms.PictureBox
        Me.picTitleBar = New System.Windows.Forms.PictureBox
        Me.pnlPlatform = New System.Windows.Forms.Panel
        Me.btnDial = New ImageButton
        Me.vstType = New VSTabControl
        Me.tabAbandon = New System.Windows.Forms.TabPage
        Me.dgvAbandon = New System.Windows.Forms.DataGridView
        Me.tabCallback = New System.Windows.Forms.TabPage
        Me.dgvCallback = New System.Windows.Forms.DataGridView
        Me.btnCallClose = New ImageButton
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.btnOK = New ImageButton
        Me.btnClose = New ImageButton
        CType(Me.btnSystem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picTitleBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlPlatform.SuspendLayout()
        Me.vstType.SuspendLayout()
        Me.tabAbandon.SuspendLayout()
        CType(Me.dgvAbandon, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabCallback.SuspendLayout()
        CType(Me.dgvCallback, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblTitle
        '
        Me.lblTitle.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblTitle.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblTitle.Location = New System.Drawing.Point(15, 1)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(354, 20)
        Me.lblTitle.TabIndex = 16
        Me.lblTitle.Text = "Abandoned Call / Callback Request Log"
        Me.lblTitle.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnSystem
        '
        Me.btnSystem.BackColor = System.Drawing.Color.Transparent
        Me.btnSystem.Image = My.Resources.Resources.System_Icon1
        Me.btnSystem.Location = New System.Drawing.Point(0, 0)
        Me.btnSystem.Name = "btnSystem"
        Me.btnSystem.Size = New System.Drawing.Size(13, 20)
        Me.btnSystem.TabIndex = 15
        Me.btnSystem.TabStop = False
        '
        'picTitleBar
        '
        Me.picTitleBar.BackgroundImage = My.Resources.Resources.Title_BG
        Me.picTitleBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.picTitleBar.Image = My.Resources.Resources.Title_BG
        Me.picTitleBar.Location = New System.Drawing.Point(0, 0)
        Me.picTitleBar.Name = "picTitleBar"
        Me.picTitleBar.Size = New System.Drawing.Size(399, 22)
        Me.picTitleBar.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picTitleBar.TabIndex = 14
        Me.picTitleBar.TabStop = False
        '
        'pnlPlatform
        '
        Me.pnlPlatform.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlPlatform.BackColor = System.Drawing.Color.FromArgb(CType(CType(233, Byte), Integer), CType(CType(233, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.pnlPlatform.Controls.Add(Me.btnDial)
        Me.pnlPlatform.Controls.Add(Me.vstType)
        Me.pnlPlatform.Controls.Add(Me.btnCallClose)
        Me.pnlPlatform.ForeColor = System.Drawing.SystemColors.ControlText
        Me.pnlPlatform.Location = New System.Drawing.Point(5, 27)
        Me.pnlPlatform.Margin = New System.Windows.Forms.Padding(5)
        Me.pnlPlatform.MaximumSize = New System.Drawing.Size(390, 208)
        Me.pnlPlatform.Name = "pnlPlatform"
        Me.pnlPlatform.Padding = New System.Windows.Forms.Padding(5)
        Me.pnlPlatform.Size = New System.Drawing.Size(390, 208)
        Me.pnlPlatform.TabIndex = 20
        '
        'btnDial
        '
        Me.btnDial.BackColor = System.Drawing.Color.Transparent
        Me.btnDial.BackgroundImage = My.Resources.Resources.EditBtn_Enabled
        Me.btnDial.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btnDial.DisabledBackground = My.Resources.Resources.EditBtn_Disabled
        Me.btnDial.DisabledColor = System.Drawing.Color.DimGray
        Me.btnDial.DisabledImage = Nothing
        Me.btnDial.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDial.HoverBackground = My.Resources.Resources.EditBtn_Enabled_Hover
        Me.btnDial.HoverColor = System.Drawing.Color.MediumBlue
        Me.btnDial.HoverImage = Nothing
        Me.btnDial.Image = Nothing
        Me.btnDial.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDial.Location = New System.Drawing.Point(73, 176)
        Me.btnDial.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.btnDial.Name = "btnDial"
        Me.btnDial.PressedBackground = My.Resources.Resources.EditBtn_Enabled_Pressed
        Me.btnDial.PressedColor = System.Drawing.Color.WhiteSmoke
        Me.btnDial.PressedImage = Nothing
        Me.btnDial.Size = New System.Drawing.Size(84, 24)
        Me.btnDial.TabIndex = 25
        Me.btnDial.Text = "&Dial"
        Me.btnDial.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnDial.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        '
        'vstType
        '
        Me.vstType.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.vstType.Controls.Add(Me.tabAbandon)
        Me.vstType.Controls.Add(Me.tabCallback)
        Me.vstType.ItemSize = New System.Drawing.Size(0, 15)
        Me.vstType.Location = New System.Drawing.Point(8, 8)
        Me.vstType.Multiline = True
        Me.vstType.Name = "vstType"
        Me.vstType.Padding = New System.Drawing.Point(9, 0)
        Me.vstType.SelectedIndex = 0
        Me.vstType.Size = New System.Drawing.Size(374, 162)
        Me.vstType.TabIndex = 24
        '
        'tabAbandon
        '
        Me.tabAbandon.BackColor = System.Drawing.Color.Lavender
        Me.tabAbandon.Controls.Add(Me.dgvAbandon)
        Me.tabAbandon.Location = New System.Drawing.Point(4, 19)
        Me.tabAbandon.Name = "tabAbandon"
        Me.tabAbandon.Padding = New System.Windows.Forms.Padding(3)
        Me.tabAbandon.Size = New System.Drawing.Size(366, 139)
        Me.tabAbandon.TabIndex = 0
        Me.tabAbandon.Text = "Abandoned Calls"
        Me.tabAbandon.UseVisualStyleBackColor = True
        '
        'dgvAbandon
        '
        Me.dgvAbandon.AllowUserToAddRows = False
        Me.dgvAbandon.AllowUserToDeleteRows = False
        Me.dgvAbandon.BackgroundColor = System.Drawing.Color.Lavender
        Me.dgvAbandon.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.MediumBlue
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.White
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvAbandon.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvAbandon.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvAbandon.DefaultCellStyle = DataGridViewCellStyle2
        Me.dgvAbandon.GridColor = System.Drawing.SystemColors.ControlText
        Me.dgvAbandon.Location = New System.Drawing.Point(6, 6)
        Me.dgvAbandon.MaximumSize = New System.Drawing.Size(350, 123)
        Me.dgvAbandon.MinimumSize = New System.Drawing.Size(350, 123)
        Me.dgvAbandon.Name = "dgvAbandon"
        Me.dgvAbandon.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.Single
        Me.dgvAbandon.RowHeadersVisible = False
        DataGridViewCellStyle7.BackColor = System.Drawing.Color.Azure
        Me.dgvAbandon.RowsDefaultCellStyle = DataGridViewCellStyle7
        Me.dgvAbandon.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.dgvAbandon.ShowCellErrors = False
        Me.dgvAbandon.ShowCellToolTips = False
        Me.dgvAbandon.ShowEditingIcon = False
        Me.dgvAbandon.ShowRowErrors = False
        Me.dgvAbandon.Size = New System.Drawing.Size(350, 123)
        Me.dgvAbandon.TabIndex = 1
        Me.dgvAbandon.VirtualMode = True
        '
        'tabCallback
        '
        Me.tabCallback.BackColor = System.Drawing.Color.SeaShell
        Me.tabCallback.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.tabCallback.Controls.Add(Me.dgvCallback)
        Me.tabCallback.Location = New System.Drawing.Point(4, 19)
        Me.tabCallback.Name = "tabCallback"
        Me.tabCallback.Padding = New System.Windows.Forms.Padding(3)
        Me.tabCallback.Size = New System.Drawing.Size(366, 139)
        Me.tabCallback.TabIndex = 1
        Me.tabCallback.Text = "Callback Requests"
        Me.tabCallback.UseVisualStyleBackColor = True
        '
        'dgvCallback
        '
        Me.dgvCallback.AllowUserToAddRows = False
        Me.dgvCallback.AllowUserToDeleteRows = False
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.dgvCallback.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle3
        Me.dgvCallback.BackgroundColor = System.Drawing.Color.SeaShell
        Me.dgvCallback.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.Color.Firebrick
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.Color.White
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.Color.Maroon
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvCallback.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.dgvCallback.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvCallback.DefaultCellStyle = DataGridViewCellStyle5
        Me.dgvCallback.GridColor = System.Drawing.SystemColors.ControlText
        Me.dgvCallback.Location = New System.Drawing.Point(6, 6)
        Me.dgvCallback.MaximumSize = New System.Drawing.Size(350, 123)
        Me.dgvCallback.MinimumSize = New System.Drawing.Size(350, 123)
        Me.dgvCallback.Name = "dgvCallback"
        Me.dgvCallback.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.Single
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvCallback.RowHeadersDefaultCellStyle = DataGridViewCellStyle6
        Me.dgvCallback.RowHeadersVisible = False
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle8.BackColor = System.Drawing.Color.Azure
        Me.dgvCallback.RowsDefaultCellStyle = DataGridViewCellStyle8
        Me.dgvCallback.RowTemplate.DefaultCellStyle.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.dgvCallback.ShowCellErrors = False
        Me.dgvCallback.ShowCellToolTips = False
        Me.dgvCallback.ShowEditingIcon = False
        Me.dgvCallback.ShowRowErrors = False
        Me.dgvCallback.Size = New System.Drawing.Size(350, 123)
        Me.dgvCallback.TabIndex = 1
        Me.dgvCallback.VirtualMode = True
        '
        'btnCallClose
        '
        Me.btnCallClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCallClose.BackColor = System.Drawing.Color.Transparent
        Me.btnCallClose.BackgroundImage = My.Resources.Resources.EditBtnWide_Enabled
        Me.btnCallClose.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnCallClose.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btnCallClose.DisabledBackground = My.Resources.Resources.EditBtnWide_Disabled
        Me.btnCallClose.DisabledColor = System.Drawing.Color.DimGray
        Me.btnCallClose.DisabledImage = Nothing
        Me.btnCallClose.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCallClose.HoverBackground = My.Resources.Resources.EditBtnWide_Enabled_Hover
        Me.btnCallClose.HoverColor = System.Drawing.Color.MediumBlue
        Me.btnCallClose.HoverImage = Nothing
        Me.btnCallClose.Image = Nothing
        Me.btnCallClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCallClose.Location = New System.Drawing.Point(206, 176)
        Me.btnCallClose.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.btnCallClose.Name = "btnCallClose"
        Me.btnCallClose.PressedBackground = My.Resources.Resources.EditBtnWide_Enabled_Pressed
        Me.btnCallClose.PressedColor = System.Drawing.Color.WhiteSmoke
        Me.btnCallClose.PressedImage = Nothing
        Me.btnCallClose.Size = New System.Drawing.Size(121, 24)
        Me.btnCallClose.TabIndex = 23
        Me.btnCallClose.Text = "&Close Call"
        Me.btnCallClose.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnCallClose.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.Location = New System.Drawing.Point(5, 244)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(390, 2)
        Me.GroupBox2.TabIndex = 21
        Me.GroupBox2.TabStop = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox1.Image = My.Resources.Resources.Top_Border_Img_Tile
        Me.PictureBox1.Location = New System.Drawing.Point(0, 20)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(405, 49)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 22
        Me.PictureBox1.TabStop = False
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.BackColor = System.Drawing.Color.Transparent
        Me.btnOK.BackgroundImage = My.Resources.Resources.OKBtn_Enabled
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btnOK.DisabledBackground = My.Resources.Resources.OKBtn_Disabled
        Me.btnOK.DisabledColor = System.Drawing.Color.DimGray
        Me.btnOK.DisabledImage = Nothing
        Me.btnOK.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOK.HoverBackground = My.Resources.Resources.OKBtn_Enabled_Hover
        Me.btnOK.HoverColor = System.Drawing.Color.MediumBlue
        Me.btnOK.HoverImage = Nothing
        Me.btnOK.Image = Nothing
        Me.btnOK.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOK.Location = New System.Drawing.Point(157, 252)
        Me.btnOK.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.PressedBackground = My.Resources.Resources.OKBtn_Enabled_Pressed
        Me.btnOK.PressedColor = System.Drawing.Color.WhiteSmoke
        Me.btnOK.PressedImage = Nothing
        Me.btnOK.Size = New System.Drawing.Size(84, 24)
        Me.btnOK.TabIndex = 1
        Me.btnOK.Text = "&OK"
        Me.btnOK.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnOK.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        '
        'btnClose
        '
        Me.btnClose.BackColor = System.Drawing.Color.Transparent
        Me.btnClose.BackgroundImage = My.Resources.Resources.CloseOnly_Enabled
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btnClose.DisabledBackground = My.Resources.Resources.CloseOnly_Disabled
        Me.btnClose.DisabledColor = System.Drawing.Color.Black
        Me.btnClose.DisabledImage = Nothing
        Me.btnClose.HoverBackground = My.Resources.Resources.CloseOnly_Enabled_Hover
        Me.btnClose.HoverColor = System.Drawing.Color.Black
        Me.btnClose.HoverImage = Nothing
        Me.btnClose.Image = Nothing
        Me.btnClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.Location = New System.Drawing.Point(378, 0)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.PressedBackground = My.Resources.Resources.CloseOnly_Enabled_Pressed
        Me.btnClose.PressedColor = System.Drawing.Color.Black
        Me.btnClose.PressedImage = Nothing
        Me.btnClose.Size = New System.Drawing.Size(17, 18)
        Me.btnClose.TabIndex = 23
        Me.btnClose.Text = Nothing
        Me.btnClose.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnClose.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        '
        'dlgCallLog
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources.Bottom_Img_Tile
        Me.ClientSize = New System.Drawing.Size(399, 280)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.pnlPlatform)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.lblTitle)
        Me.Controls.Add(Me.btnSystem)
        Me.Controls.Add(Me.picTitleBar)
        Me.Controls.Add(Me.PictureBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(405, 286)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(405, 286)
        Me.Name = "dlgCallLog"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.TopMost = True
        CType(Me.btnSystem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picTitleBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlPlatform.ResumeLayout(False)
        Me.vstType.ResumeLayout(False)
        Me.tabAbandon.ResumeLayout(False)
        CType(Me.dgvAbandon, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabCallback.ResumeLayout(False)
        CType(Me.dgvCallback, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents btnSystem As System.Windows.Forms.PictureBox
    Friend WithEvents picTitleBar As System.Windows.Forms.PictureBox
    Friend WithEvents pnlPlatform As System.Windows.Forms.Panel
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents btnOK As ImageButton
    Friend WithEvents btnCallClose As ImageButton
    Friend WithEvents vstType As VSTabControl
    Friend WithEvents tabAbandon As System.Windows.Forms.TabPage
    Friend WithEvents tabCallback As System.Windows.Forms.TabPage
    Friend WithEvents dgvAbandon As System.Windows.Forms.DataGridView
    Friend WithEvents dgvCallback As System.Windows.Forms.DataGridView
    Friend WithEvents btnClose As ImageButton
    Friend WithEvents btnDial As ImageButton

End Class
