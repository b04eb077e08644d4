<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgConference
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
        Dim ndeAgent As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Agent List")
        Dim ndeSplit As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Split List")
        Dim ndeFave As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Favorites")
        Me.lblTitle = New System.Windows.Forms.Label
        Me.btnSystem = New System.Windows.Forms.PictureBox
        Me.picTitleBar = New System.Windows.Forms.PictureBox
        Me.pnlPlatform = New System.Windows.Forms.Panel
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.chkBlind = New System.Windows.Forms.CheckBox
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.trvACDList = New System.Windows.Forms.TreeView
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtNumber = New System.Windows.Forms.TextBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.lvAgentList = New System.Windows.Forms.ListView
        Me.btnClose = New ixneVex.ImageButton
        Me.btnCancel = New ixneVex.ImageButton
        Me.btnSave = New ixneVex.ImageButton
        CType(Me.btnSystem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picTitleBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlPlatform.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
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
        Me.lblTitle.Size = New System.Drawing.Size(209, 20)
        Me.lblTitle.TabIndex = 16
        Me.lblTitle.Text = "Create Conference"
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
        Me.picTitleBar.Size = New System.Drawing.Size(254, 22)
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
        Me.pnlPlatform.Controls.Add(Me.GroupBox1)
        Me.pnlPlatform.ForeColor = System.Drawing.SystemColors.ControlText
        Me.pnlPlatform.Location = New System.Drawing.Point(5, 27)
        Me.pnlPlatform.Margin = New System.Windows.Forms.Padding(5)
        Me.pnlPlatform.MaximumSize = New System.Drawing.Size(243, 283)
        Me.pnlPlatform.Name = "pnlPlatform"
        Me.pnlPlatform.Padding = New System.Windows.Forms.Padding(5)
        Me.pnlPlatform.Size = New System.Drawing.Size(243, 283)
        Me.pnlPlatform.TabIndex = 20
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.chkBlind)
        Me.GroupBox1.Controls.Add(Me.GroupBox3)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.trvACDList)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.txtNumber)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 8)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(5)
        Me.GroupBox1.Size = New System.Drawing.Size(228, 267)
        Me.GroupBox1.TabIndex = 25
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Choose a destination"
        '
        'chkBlind
        '
        Me.chkBlind.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkBlind.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkBlind.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkBlind.Location = New System.Drawing.Point(8, 242)
        Me.chkBlind.Name = "chkBlind"
        Me.chkBlind.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.chkBlind.Size = New System.Drawing.Size(212, 17)
        Me.chkBlind.TabIndex = 23
        Me.chkBlind.Text = "Add to conference blindly"
        Me.chkBlind.UseVisualStyleBackColor = True
        Me.chkBlind.Visible = False
        '
        'GroupBox3
        '
        Me.GroupBox3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox3.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox3.Location = New System.Drawing.Point(8, 50)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(212, 2)
        Me.GroupBox3.TabIndex = 22
        Me.GroupBox3.TabStop = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(8, 18)
        Me.Label1.MaximumSize = New System.Drawing.Size(211, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(175, 26)
        Me.Label1.TabIndex = 18
        Me.Label1.Text = "Enter a number to call, or choose a destination from the box below."
        '
        'Label2
        '
        Me.Label2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.BackColor = System.Drawing.Color.MediumSlateBlue
        Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.Label2.Location = New System.Drawing.Point(9, 61)
        Me.Label2.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.Label2.MaximumSize = New System.Drawing.Size(211, 16)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(211, 16)
        Me.Label2.TabIndex = 17
        Me.Label2.Text = "Split / Agent / Favorite Selection"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'trvACDList
        '
        Me.trvACDList.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.trvACDList.BackColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.trvACDList.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.trvACDList.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.trvACDList.FullRowSelect = True
        Me.trvACDList.HideSelection = False
        Me.trvACDList.LineColor = System.Drawing.Color.MediumSlateBlue
        Me.trvACDList.Location = New System.Drawing.Point(9, 77)
        Me.trvACDList.Margin = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.trvACDList.MaximumSize = New System.Drawing.Size(211, 156)
        Me.trvACDList.Name = "trvACDList"
        ndeAgent.Name = "ndeAgent"
        ndeAgent.Text = "Agent List"
        ndeSplit.Name = "ndeSplit"
        ndeSplit.Text = "Split List"
        ndeFave.Name = "ndeFave"
        ndeFave.Text = "Favorites"
        Me.trvACDList.Nodes.AddRange(New System.Windows.Forms.TreeNode() {ndeAgent, ndeSplit, ndeFave})
        Me.trvACDList.Size = New System.Drawing.Size(211, 133)
        Me.trvACDList.TabIndex = 16
        '
        'Label3
        '
        Me.Label3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(19, 218)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(92, 13)
        Me.Label3.TabIndex = 15
        Me.Label3.Text = "Conference Party:"
        '
        'txtNumber
        '
        Me.txtNumber.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtNumber.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtNumber.Location = New System.Drawing.Point(117, 216)
        Me.txtNumber.Name = "txtNumber"
        Me.txtNumber.Size = New System.Drawing.Size(103, 20)
        Me.txtNumber.TabIndex = 4
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.Location = New System.Drawing.Point(5, 322)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(245, 2)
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
        Me.PictureBox1.Size = New System.Drawing.Size(260, 49)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 22
        Me.PictureBox1.TabStop = False
        '
        'lvAgentList
        '
        Me.lvAgentList.Location = New System.Drawing.Point(5, 352)
        Me.lvAgentList.Name = "lvAgentList"
        Me.lvAgentList.Size = New System.Drawing.Size(243, 97)
        Me.lvAgentList.TabIndex = 24
        Me.lvAgentList.UseCompatibleStateImageBehavior = False
        Me.lvAgentList.Visible = False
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
        Me.btnClose.Location = New System.Drawing.Point(231, 0)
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
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.BackColor = System.Drawing.Color.Transparent
        Me.btnCancel.BackgroundImage = My.Resources.Resources.CancelBtn_Enabled
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.DisabledBackground = My.Resources.Resources.CancelBtn_Disabled
        Me.btnCancel.DisabledColor = System.Drawing.Color.DimGray
        Me.btnCancel.DisabledImage = Nothing
        Me.btnCancel.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancel.HoverBackground = My.Resources.Resources.CancelBtn_Enabled_Hover
        Me.btnCancel.HoverColor = System.Drawing.Color.MediumBlue
        Me.btnCancel.HoverImage = Nothing
        Me.btnCancel.Image = Nothing
        Me.btnCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.Location = New System.Drawing.Point(151, 330)
        Me.btnCancel.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.PressedBackground = My.Resources.Resources.CancelBtn_Enabled_Pressed
        Me.btnCancel.PressedColor = System.Drawing.Color.WhiteSmoke
        Me.btnCancel.PressedImage = Nothing
        Me.btnCancel.Size = New System.Drawing.Size(84, 24)
        Me.btnCancel.TabIndex = 2
        Me.btnCancel.Text = "&Cancel"
        Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.BackColor = System.Drawing.Color.Transparent
        Me.btnSave.BackgroundImage = My.Resources.Resources.WideOKBtn_Enabled
        Me.btnSave.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btnSave.DisabledBackground = My.Resources.Resources.WideOKBtn_Disabled
        Me.btnSave.DisabledColor = System.Drawing.Color.DimGray
        Me.btnSave.DisabledImage = Nothing
        Me.btnSave.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSave.HoverBackground = My.Resources.Resources.WideOKBtn_Enabled_Hover
        Me.btnSave.HoverColor = System.Drawing.Color.MediumBlue
        Me.btnSave.HoverImage = Nothing
        Me.btnSave.Image = Nothing
        Me.btnSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.Location = New System.Drawing.Point(36, 330)
        Me.btnSave.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.PressedBackground = My.Resources.Resources.WideOKBtn_Enabled_Pressed
        Me.btnSave.PressedColor = System.Drawing.Color.WhiteSmoke
        Me.btnSave.PressedImage = Nothing
        Me.btnSave.Size = New System.Drawing.Size(107, 24)
        Me.btnSave.TabIndex = 1
        Me.btnSave.Text = "&Conference"
        Me.btnSave.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnSave.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        '
        'dlgConference
        '
        Me.AcceptButton = Me.btnSave
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources.Bottom_Img_Tile
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(254, 359)
        Me.ControlBox = False
        Me.Controls.Add(Me.lvAgentList)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.pnlPlatform)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.lblTitle)
        Me.Controls.Add(Me.btnSystem)
        Me.Controls.Add(Me.picTitleBar)
        Me.Controls.Add(Me.PictureBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(260, 500)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(260, 365)
        Me.Name = "dlgConference"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.TopMost = True
        CType(Me.btnSystem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picTitleBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlPlatform.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents btnSystem As System.Windows.Forms.PictureBox
    Friend WithEvents picTitleBar As System.Windows.Forms.PictureBox
    Friend WithEvents pnlPlatform As System.Windows.Forms.Panel
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents btnSave As ixneVex.ImageButton
    Friend WithEvents btnCancel As ixneVex.ImageButton
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtNumber As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnClose As ixneVex.ImageButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents chkBlind As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents trvACDList As System.Windows.Forms.TreeView
    Friend WithEvents lvAgentList As System.Windows.Forms.ListView
End Class
