<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgLogin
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
        Me.lblTitle = New System.Windows.Forms.Label
        Me.btnSystem = New System.Windows.Forms.PictureBox
        Me.picTitleBar = New System.Windows.Forms.PictureBox
        Me.pnlPlatform = New System.Windows.Forms.Panel
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.clbSplits = New System.Windows.Forms.CheckedListBox
        Me.lblSplits = New System.Windows.Forms.Label
        Me.mskPassword = New System.Windows.Forms.MaskedTextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtDevice = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtAgentID = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.btnCancel = New ixneVex.ImageButton
        Me.btnLogin = New ixneVex.ImageButton
        Me.btnClose = New ixneVex.ImageButton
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
        Me.lblTitle.Size = New System.Drawing.Size(207, 20)
        Me.lblTitle.TabIndex = 16
        Me.lblTitle.Text = "Agent Login"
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
        Me.picTitleBar.Size = New System.Drawing.Size(252, 22)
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
        Me.pnlPlatform.Name = "pnlPlatform"
        Me.pnlPlatform.Padding = New System.Windows.Forms.Padding(5)
        Me.pnlPlatform.Size = New System.Drawing.Size(243, 139)
        Me.pnlPlatform.TabIndex = 20
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.clbSplits)
        Me.GroupBox1.Controls.Add(Me.lblSplits)
        Me.GroupBox1.Controls.Add(Me.mskPassword)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.txtDevice)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.txtAgentID)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 8)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(5)
        Me.GroupBox1.Size = New System.Drawing.Size(228, 111)
        Me.GroupBox1.TabIndex = 25
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Login"
        '
        'clbSplits
        '
        Me.clbSplits.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.clbSplits.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.clbSplits.CheckOnClick = True
        Me.clbSplits.FormattingEnabled = True
        Me.clbSplits.Location = New System.Drawing.Point(8, 120)
        Me.clbSplits.Name = "clbSplits"
        Me.clbSplits.Size = New System.Drawing.Size(212, 122)
        Me.clbSplits.TabIndex = 4
        Me.clbSplits.Visible = False
        '
        'lblSplits
        '
        Me.lblSplits.BackColor = System.Drawing.Color.Transparent
        Me.lblSplits.Location = New System.Drawing.Point(8, 104)
        Me.lblSplits.Name = "lblSplits"
        Me.lblSplits.Size = New System.Drawing.Size(212, 13)
        Me.lblSplits.TabIndex = 22
        Me.lblSplits.Text = "Splits:"
        Me.lblSplits.Visible = False
        '
        'mskPassword
        '
        Me.mskPassword.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.mskPassword.Location = New System.Drawing.Point(109, 78)
        Me.mskPassword.Name = "mskPassword"
        Me.mskPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.mskPassword.Size = New System.Drawing.Size(111, 20)
        Me.mskPassword.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(0, 81)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(103, 13)
        Me.Label3.TabIndex = 19
        Me.Label3.Text = "Password:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtDevice
        '
        Me.txtDevice.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDevice.Location = New System.Drawing.Point(109, 48)
        Me.txtDevice.Name = "txtDevice"
        Me.txtDevice.Size = New System.Drawing.Size(111, 20)
        Me.txtDevice.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(0, 51)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(103, 13)
        Me.Label2.TabIndex = 18
        Me.Label2.Text = "Extension:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtAgentID
        '
        Me.txtAgentID.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtAgentID.Location = New System.Drawing.Point(109, 18)
        Me.txtAgentID.Name = "txtAgentID"
        Me.txtAgentID.Size = New System.Drawing.Size(111, 20)
        Me.txtAgentID.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(0, 21)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(103, 13)
        Me.Label1.TabIndex = 17
        Me.Label1.Text = "Agent ID:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.Location = New System.Drawing.Point(5, 175)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(243, 2)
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
        Me.PictureBox1.Size = New System.Drawing.Size(258, 49)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 22
        Me.PictureBox1.TabStop = False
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
        Me.btnCancel.Location = New System.Drawing.Point(149, 183)
        Me.btnCancel.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.PressedBackground = My.Resources.Resources.CancelBtn_Enabled_Pressed
        Me.btnCancel.PressedColor = System.Drawing.Color.WhiteSmoke
        Me.btnCancel.PressedImage = Nothing
        Me.btnCancel.Size = New System.Drawing.Size(84, 24)
        Me.btnCancel.TabIndex = 6
        Me.btnCancel.Text = "&Cancel"
        Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        '
        'btnLogin
        '
        Me.btnLogin.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnLogin.BackColor = System.Drawing.Color.Transparent
        Me.btnLogin.BackgroundImage = My.Resources.Resources.OKBtn_Enabled
        Me.btnLogin.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btnLogin.DisabledBackground = My.Resources.Resources.OKBtn_Disabled
        Me.btnLogin.DisabledColor = System.Drawing.Color.DimGray
        Me.btnLogin.DisabledImage = Nothing
        Me.btnLogin.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnLogin.HoverBackground = My.Resources.Resources.OKBtn_Enabled_Hover
        Me.btnLogin.HoverColor = System.Drawing.Color.MediumBlue
        Me.btnLogin.HoverImage = Nothing
        Me.btnLogin.Image = Nothing
        Me.btnLogin.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnLogin.Location = New System.Drawing.Point(49, 183)
        Me.btnLogin.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.btnLogin.Name = "btnLogin"
        Me.btnLogin.PressedBackground = My.Resources.Resources.OKBtn_Enabled_Pressed
        Me.btnLogin.PressedColor = System.Drawing.Color.WhiteSmoke
        Me.btnLogin.PressedImage = Nothing
        Me.btnLogin.Size = New System.Drawing.Size(84, 24)
        Me.btnLogin.TabIndex = 5
        Me.btnLogin.Text = "&Login"
        Me.btnLogin.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnLogin.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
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
        Me.btnClose.Location = New System.Drawing.Point(231, 1)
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
        'dlgLogin
        '
        Me.AcceptButton = Me.btnLogin
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources.Bottom_Img_Tile
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(252, 211)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnLogin)
        Me.Controls.Add(Me.pnlPlatform)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.lblTitle)
        Me.Controls.Add(Me.btnSystem)
        Me.Controls.Add(Me.picTitleBar)
        Me.Controls.Add(Me.PictureBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgLogin"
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
    Friend WithEvents btnLogin As ixneVex.ImageButton
    Friend WithEvents btnCancel As ixneVex.ImageButton
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents clbSplits As System.Windows.Forms.CheckedListBox
    Friend WithEvents lblSplits As System.Windows.Forms.Label
    Public WithEvents mskPassword As System.Windows.Forms.MaskedTextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtDevice As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtAgentID As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnClose As ixneVex.ImageButton
End Class
