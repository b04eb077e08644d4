Partial Class dlgOptions
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.lblTitle = New System.Windows.Forms.Label
        Me.btnSystem = New System.Windows.Forms.PictureBox
        Me.picTitleBar = New System.Windows.Forms.PictureBox
        Me.pnlPlatform = New System.Windows.Forms.Panel
        Me.vstType = New ixneVex.VSTabControl
        Me.tabGeneral = New System.Windows.Forms.TabPage
        Me.txtDevice = New System.Windows.Forms.TextBox
        Me.txtAgtID = New System.Windows.Forms.TextBox
        Me.txtDelay = New System.Windows.Forms.TextBox
        Me.txtServer = New System.Windows.Forms.TextBox
        Me.Label26 = New System.Windows.Forms.Label
        Me.Label25 = New System.Windows.Forms.Label
        Me.cboNAD = New ixneVex.BetterFlatCombo
        Me.LabelNAD = New System.Windows.Forms.Label
        Me.Label24 = New System.Windows.Forms.Label
        Me.Label23 = New System.Windows.Forms.Label
        Me.cboBreak = New ixneVex.BetterFlatCombo
        Me.PictureBox10 = New System.Windows.Forms.PictureBox
        Me.Label21 = New System.Windows.Forms.Label
        Me.GroupBox13 = New System.Windows.Forms.GroupBox
        Me.Label22 = New System.Windows.Forms.Label
        Me.cboLanguage = New ixneVex.BetterFlatCombo
        Me.PictureBox8 = New System.Windows.Forms.PictureBox
        Me.Label17 = New System.Windows.Forms.Label
        Me.GroupBox9 = New System.Windows.Forms.GroupBox
        Me.Label18 = New System.Windows.Forms.Label
        Me.PictureBox7 = New System.Windows.Forms.PictureBox
        Me.Label15 = New System.Windows.Forms.Label
        Me.GroupBox8 = New System.Windows.Forms.GroupBox
        Me.Label16 = New System.Windows.Forms.Label
        Me.tabScreen = New System.Windows.Forms.TabPage
        Me.GroupBox17 = New System.Windows.Forms.GroupBox
        Me.TextBoxWav = New System.Windows.Forms.TextBox
        Me.btnBrowseWav = New ixneVex.ImageButton
        Me.GroupBox12 = New System.Windows.Forms.GroupBox
        Me.chkTopMost = New System.Windows.Forms.CheckBox
        Me.chkPop = New System.Windows.Forms.CheckBox
        Me.chkOpen = New System.Windows.Forms.CheckBox
        Me.chkSound = New System.Windows.Forms.CheckBox
        Me.GroupBox11 = New System.Windows.Forms.GroupBox
        Me.dgvInfo = New System.Windows.Forms.DataGridView
        Me.PictureBox9 = New System.Windows.Forms.PictureBox
        Me.Label19 = New System.Windows.Forms.Label
        Me.GroupBox10 = New System.Windows.Forms.GroupBox
        Me.Label20 = New System.Windows.Forms.Label
        Me.tabWallboard = New System.Windows.Forms.TabPage
        Me.PictureBox6 = New System.Windows.Forms.PictureBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.GroupBox7 = New System.Windows.Forms.GroupBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.lstAvailable = New System.Windows.Forms.ListBox
        Me.btnDown = New ixneVex.ImageButton
        Me.btnUp = New ixneVex.ImageButton
        Me.btnAllLeft = New ixneVex.ImageButton
        Me.btnLeft = New ixneVex.ImageButton
        Me.btnAllRight = New ixneVex.ImageButton
        Me.btnRight = New ixneVex.ImageButton
        Me.lstUsed = New System.Windows.Forms.ListBox
        Me.TabStats = New System.Windows.Forms.TabPage
        Me.PictureBox12 = New System.Windows.Forms.PictureBox
        Me.Label27 = New System.Windows.Forms.Label
        Me.GroupBox16 = New System.Windows.Forms.GroupBox
        Me.Label28 = New System.Windows.Forms.Label
        Me.lstAvailable1 = New System.Windows.Forms.ListBox
        Me.btnDown1 = New ixneVex.ImageButton
        Me.btnUp1 = New ixneVex.ImageButton
        Me.btnAllLeft1 = New ixneVex.ImageButton
        Me.btnLeft1 = New ixneVex.ImageButton
        Me.btnAllRight1 = New ixneVex.ImageButton
        Me.btnRight1 = New ixneVex.ImageButton
        Me.lstUsed1 = New System.Windows.Forms.ListBox
        Me.tabHotkey = New System.Windows.Forms.TabPage
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.cboKey = New ixneVex.BetterFlatCombo
        Me.Label13 = New System.Windows.Forms.Label
        Me.chkShift = New System.Windows.Forms.CheckBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.chkAlt = New System.Windows.Forms.CheckBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.chkCtrl = New System.Windows.Forms.CheckBox
        Me.lblAction = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.btnRemove = New ixneVex.ImageButton
        Me.btnAssign = New ixneVex.ImageButton
        Me.PictureBox5 = New System.Windows.Forms.PictureBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.dgvHotkeys = New System.Windows.Forms.DataGridView
        Me.tabDebug = New System.Windows.Forms.TabPage
        Me.PictureBox4 = New System.Windows.Forms.PictureBox
        Me.PictureBox3 = New System.Windows.Forms.PictureBox
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.btnBrowse = New ixneVex.ImageButton
        Me.btnDelete = New ixneVex.ImageButton
        Me.txtPath = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.cboLevel = New ixneVex.BetterFlatCombo
        Me.Label4 = New System.Windows.Forms.Label
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.LblGMSet = New System.Windows.Forms.Label
        Me.LblCIM = New System.Windows.Forms.Label
        Me.PictureBox11 = New System.Windows.Forms.PictureBox
        Me.BtnBrowseExe = New ixneVex.ImageButton
        Me.GroupBox14 = New System.Windows.Forms.GroupBox
        Me.GroupBox15 = New System.Windows.Forms.GroupBox
        Me.TextBoxExe = New System.Windows.Forms.TextBox
        Me.TextBoxIni = New System.Windows.Forms.TextBox
        Me.TextBoxPwd = New System.Windows.Forms.TextBox
        Me.TextBoxID = New System.Windows.Forms.TextBox
        Me.LblExe = New System.Windows.Forms.Label
        Me.BtnBrowseIni = New ixneVex.ImageButton
        Me.LblIni = New System.Windows.Forms.Label
        Me.LblPW = New System.Windows.Forms.Label
        Me.LblID = New System.Windows.Forms.Label
        Me.cboSelectCIM = New ixneVex.BetterFlatCombo
        Me.LblSetCIM = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.fbdPath = New System.Windows.Forms.FolderBrowserDialog
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.btnClose = New ixneVex.ImageButton
        Me.btnOK = New ixneVex.ImageButton
        CType(Me.btnSystem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picTitleBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlPlatform.SuspendLayout()
        Me.vstType.SuspendLayout()
        Me.tabGeneral.SuspendLayout()
        CType(Me.PictureBox10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox7, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabScreen.SuspendLayout()
        Me.GroupBox17.SuspendLayout()
        Me.GroupBox12.SuspendLayout()
        Me.GroupBox11.SuspendLayout()
        CType(Me.dgvInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox9, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabWallboard.SuspendLayout()
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabStats.SuspendLayout()
        CType(Me.PictureBox12, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabHotkey.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvHotkeys, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabDebug.SuspendLayout()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage1.SuspendLayout()
        CType(Me.PictureBox11, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.lblTitle.Size = New System.Drawing.Size(543, 20)
        Me.lblTitle.TabIndex = 16
        Me.lblTitle.Text = "AlroLio ACD Agent System Options"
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
        Me.picTitleBar.Size = New System.Drawing.Size(573, 22)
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
        Me.pnlPlatform.Controls.Add(Me.vstType)
        Me.pnlPlatform.ForeColor = System.Drawing.SystemColors.ControlText
        Me.pnlPlatform.Location = New System.Drawing.Point(5, 27)
        Me.pnlPlatform.Margin = New System.Windows.Forms.Padding(5)
        Me.pnlPlatform.Name = "pnlPlatform"
        Me.pnlPlatform.Padding = New System.Windows.Forms.Padding(5)
        Me.pnlPlatform.Size = New System.Drawing.Size(564, 299)
        Me.pnlPlatform.TabIndex = 20
        '
        'vstType
        '
        Me.vstType.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.vstType.Controls.Add(Me.tabGeneral)
        Me.vstType.Controls.Add(Me.tabScreen)
        Me.vstType.Controls.Add(Me.tabWallboard)
        Me.vstType.Controls.Add(Me.TabStats)
        Me.vstType.Controls.Add(Me.tabHotkey)
        Me.vstType.Controls.Add(Me.tabDebug)
        Me.vstType.Controls.Add(Me.TabPage1)
        Me.vstType.ItemSize = New System.Drawing.Size(0, 15)
        Me.vstType.Location = New System.Drawing.Point(3, 8)
        Me.vstType.Multiline = True
        Me.vstType.Name = "vstType"
        Me.vstType.Padding = New System.Drawing.Point(9, 0)
        Me.vstType.SelectedIndex = 0
        Me.vstType.Size = New System.Drawing.Size(559, 283)
        Me.vstType.TabIndex = 0
        '
        'tabGeneral
        '
        Me.tabGeneral.BackColor = System.Drawing.Color.Lavender
        Me.tabGeneral.Controls.Add(Me.txtDevice)
        Me.tabGeneral.Controls.Add(Me.txtAgtID)
        Me.tabGeneral.Controls.Add(Me.txtDelay)
        Me.tabGeneral.Controls.Add(Me.txtServer)
        Me.tabGeneral.Controls.Add(Me.Label26)
        Me.tabGeneral.Controls.Add(Me.Label25)
        Me.tabGeneral.Controls.Add(Me.cboNAD)
        Me.tabGeneral.Controls.Add(Me.LabelNAD)
        Me.tabGeneral.Controls.Add(Me.Label24)
        Me.tabGeneral.Controls.Add(Me.Label23)
        Me.tabGeneral.Controls.Add(Me.cboBreak)
        Me.tabGeneral.Controls.Add(Me.PictureBox10)
        Me.tabGeneral.Controls.Add(Me.Label21)
        Me.tabGeneral.Controls.Add(Me.GroupBox13)
        Me.tabGeneral.Controls.Add(Me.Label22)
        Me.tabGeneral.Controls.Add(Me.cboLanguage)
        Me.tabGeneral.Controls.Add(Me.PictureBox8)
        Me.tabGeneral.Controls.Add(Me.Label17)
        Me.tabGeneral.Controls.Add(Me.GroupBox9)
        Me.tabGeneral.Controls.Add(Me.Label18)
        Me.tabGeneral.Controls.Add(Me.PictureBox7)
        Me.tabGeneral.Controls.Add(Me.Label15)
        Me.tabGeneral.Controls.Add(Me.GroupBox8)
        Me.tabGeneral.Controls.Add(Me.Label16)
        Me.tabGeneral.Location = New System.Drawing.Point(4, 19)
        Me.tabGeneral.Name = "tabGeneral"
        Me.tabGeneral.Padding = New System.Windows.Forms.Padding(3)
        Me.tabGeneral.Size = New System.Drawing.Size(551, 260)
        Me.tabGeneral.TabIndex = 0
        Me.tabGeneral.Text = "General"
        Me.tabGeneral.UseVisualStyleBackColor = True
        '
        'txtDevice
        '
        Me.txtDevice.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDevice.Location = New System.Drawing.Point(86, 225)
        Me.txtDevice.MaxLength = 8
        Me.txtDevice.Name = "txtDevice"
        Me.txtDevice.Size = New System.Drawing.Size(65, 20)
        Me.txtDevice.TabIndex = 14
        '
        'txtAgtID
        '
        Me.txtAgtID.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtAgtID.Location = New System.Drawing.Point(86, 196)
        Me.txtAgtID.MaxLength = 8
        Me.txtAgtID.Name = "txtAgtID"
        Me.txtAgtID.Size = New System.Drawing.Size(65, 20)
        Me.txtAgtID.TabIndex = 12
        '
        'txtDelay
        '
        Me.txtDelay.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDelay.Location = New System.Drawing.Point(413, 195)
        Me.txtDelay.MaxLength = 5
        Me.txtDelay.Name = "txtDelay"
        Me.txtDelay.Size = New System.Drawing.Size(121, 20)
        Me.txtDelay.TabIndex = 18
        '
        'txtServer
        '
        Me.txtServer.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtServer.Location = New System.Drawing.Point(338, 36)
        Me.txtServer.Name = "txtServer"
        Me.txtServer.Size = New System.Drawing.Size(121, 20)
        Me.txtServer.TabIndex = 3
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.Location = New System.Drawing.Point(9, 230)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(67, 13)
        Me.Label26.TabIndex = 13
        Me.Label26.Text = "Extension:"
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.Location = New System.Drawing.Point(11, 199)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(67, 13)
        Me.Label25.TabIndex = 11
        Me.Label25.Text = "Agent ID :"
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cboNAD
        '
        Me.cboNAD.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cboNAD.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboNAD.FormattingEnabled = True
        Me.cboNAD.Items.AddRange(New Object() {"Set Agent To Break", "Leave Agent Available"})
        Me.cboNAD.Location = New System.Drawing.Point(413, 224)
        Me.cboNAD.Name = "cboNAD"
        Me.cboNAD.Size = New System.Drawing.Size(121, 21)
        Me.cboNAD.TabIndex = 20
        '
        'LabelNAD
        '
        Me.LabelNAD.AutoSize = True
        Me.LabelNAD.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelNAD.Location = New System.Drawing.Point(293, 228)
        Me.LabelNAD.Name = "LabelNAD"
        Me.LabelNAD.Size = New System.Drawing.Size(112, 13)
        Me.LabelNAD.TabIndex = 19
        Me.LabelNAD.Text = "No Answer Action:"
        Me.LabelNAD.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Verdana", 8.0!)
        Me.Label24.Location = New System.Drawing.Point(174, 198)
        Me.Label24.Margin = New System.Windows.Forms.Padding(3)
        Me.Label24.MaximumSize = New System.Drawing.Size(300, 0)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(236, 13)
        Me.Label24.TabIndex = 17
        Me.Label24.Text = "Delay before Auto Answer (in seconds):"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("Verdana", 8.0!)
        Me.Label23.Location = New System.Drawing.Point(285, 169)
        Me.Label23.Margin = New System.Windows.Forms.Padding(3)
        Me.Label23.MaximumSize = New System.Drawing.Size(300, 0)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(123, 13)
        Me.Label23.TabIndex = 15
        Me.Label23.Text = "Default Break Type:"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cboBreak
        '
        Me.cboBreak.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cboBreak.FormattingEnabled = True
        Me.cboBreak.Location = New System.Drawing.Point(413, 166)
        Me.cboBreak.Name = "cboBreak"
        Me.cboBreak.Size = New System.Drawing.Size(121, 21)
        Me.cboBreak.TabIndex = 16
        '
        'PictureBox10
        '
        Me.PictureBox10.Image = My.Resources.Resources.Agent
        Me.PictureBox10.Location = New System.Drawing.Point(29, 148)
        Me.PictureBox10.Name = "PictureBox10"
        Me.PictureBox10.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox10.TabIndex = 31
        Me.PictureBox10.TabStop = False
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Verdana", 8.0!)
        Me.Label21.Location = New System.Drawing.Point(127, 142)
        Me.Label21.Margin = New System.Windows.Forms.Padding(3)
        Me.Label21.MaximumSize = New System.Drawing.Size(300, 0)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(134, 13)
        Me.Label21.TabIndex = 10
        Me.Label21.Text = "Set agent preferences"
        '
        'GroupBox13
        '
        Me.GroupBox13.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox13.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.GroupBox13.Location = New System.Drawing.Point(130, 137)
        Me.GroupBox13.Margin = New System.Windows.Forms.Padding(10, 10, 10, 0)
        Me.GroupBox13.Name = "GroupBox13"
        Me.GroupBox13.Size = New System.Drawing.Size(412, 2)
        Me.GroupBox13.TabIndex = 9
        Me.GroupBox13.TabStop = False
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label22.Location = New System.Drawing.Point(10, 131)
        Me.Label22.Margin = New System.Windows.Forms.Padding(10, 10, 10, 0)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(100, 14)
        Me.Label22.TabIndex = 8
        Me.Label22.Text = "Agent Options"
        '
        'cboLanguage
        '
        Me.cboLanguage.Enabled = False
        Me.cboLanguage.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cboLanguage.FormattingEnabled = True
        Me.cboLanguage.Items.AddRange(New Object() {"English", "German"})
        Me.cboLanguage.Location = New System.Drawing.Point(338, 99)
        Me.cboLanguage.Name = "cboLanguage"
        Me.cboLanguage.Size = New System.Drawing.Size(121, 21)
        Me.cboLanguage.TabIndex = 7
        Me.cboLanguage.Text = "English"
        '
        'PictureBox8
        '
        Me.PictureBox8.Image = My.Resources.Resources.Options
        Me.PictureBox8.Location = New System.Drawing.Point(29, 86)
        Me.PictureBox8.Name = "PictureBox8"
        Me.PictureBox8.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox8.TabIndex = 25
        Me.PictureBox8.TabStop = False
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Verdana", 8.0!)
        Me.Label17.Location = New System.Drawing.Point(163, 80)
        Me.Label17.Margin = New System.Windows.Forms.Padding(3)
        Me.Label17.MaximumSize = New System.Drawing.Size(300, 0)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(215, 13)
        Me.Label17.TabIndex = 6
        Me.Label17.Text = "Choose the language for ACD Agent"
        '
        'GroupBox9
        '
        Me.GroupBox9.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox9.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.GroupBox9.Location = New System.Drawing.Point(166, 75)
        Me.GroupBox9.Margin = New System.Windows.Forms.Padding(10, 10, 10, 0)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(376, 2)
        Me.GroupBox9.TabIndex = 5
        Me.GroupBox9.TabStop = False
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label18.Location = New System.Drawing.Point(10, 69)
        Me.Label18.Margin = New System.Windows.Forms.Padding(10, 10, 10, 0)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(136, 14)
        Me.Label18.TabIndex = 4
        Me.Label18.Text = "Interface Language"
        '
        'PictureBox7
        '
        Me.PictureBox7.Image = My.Resources.Resources.Server
        Me.PictureBox7.Location = New System.Drawing.Point(29, 24)
        Me.PictureBox7.Name = "PictureBox7"
        Me.PictureBox7.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox7.TabIndex = 21
        Me.PictureBox7.TabStop = False
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Verdana", 8.0!)
        Me.Label15.Location = New System.Drawing.Point(121, 18)
        Me.Label15.Margin = New System.Windows.Forms.Padding(3)
        Me.Label15.MaximumSize = New System.Drawing.Size(300, 0)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(299, 26)
        Me.Label15.TabIndex = 2
        Me.Label15.Text = "Set the IP address or DNS name of the AlroLio ACD Server"
        '
        'GroupBox8
        '
        Me.GroupBox8.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox8.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.GroupBox8.Location = New System.Drawing.Point(124, 13)
        Me.GroupBox8.Margin = New System.Windows.Forms.Padding(10, 10, 10, 0)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(418, 2)
        Me.GroupBox8.TabIndex = 1
        Me.GroupBox8.TabStop = False
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label16.Location = New System.Drawing.Point(10, 7)
        Me.Label16.Margin = New System.Windows.Forms.Padding(10, 10, 10, 0)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(94, 14)
        Me.Label16.TabIndex = 0
        Me.Label16.Text = "Server Setup"
        '
        'tabScreen
        '
        Me.tabScreen.BackColor = System.Drawing.Color.LemonChiffon
        Me.tabScreen.Controls.Add(Me.GroupBox17)
        Me.tabScreen.Controls.Add(Me.GroupBox12)
        Me.tabScreen.Controls.Add(Me.GroupBox11)
        Me.tabScreen.Controls.Add(Me.PictureBox9)
        Me.tabScreen.Controls.Add(Me.Label19)
        Me.tabScreen.Controls.Add(Me.GroupBox10)
        Me.tabScreen.Controls.Add(Me.Label20)
        Me.tabScreen.Location = New System.Drawing.Point(4, 19)
        Me.tabScreen.Name = "tabScreen"
        Me.tabScreen.Size = New System.Drawing.Size(551, 260)
        Me.tabScreen.TabIndex = 1
        Me.tabScreen.Text = "Screen Pop"
        Me.tabScreen.UseVisualStyleBackColor = True
        '
        'GroupBox17
        '
        Me.GroupBox17.Controls.Add(Me.TextBoxWav)
        Me.GroupBox17.Controls.Add(Me.btnBrowseWav)
        Me.GroupBox17.Location = New System.Drawing.Point(29, 198)
        Me.GroupBox17.Margin = New System.Windows.Forms.Padding(10, 10, 10, 0)
        Me.GroupBox17.Name = "GroupBox17"
        Me.GroupBox17.Size = New System.Drawing.Size(213, 45)
        Me.GroupBox17.TabIndex = 4
        Me.GroupBox17.TabStop = False
        Me.GroupBox17.Text = "Select Ring Sound"
        '
        'TextBoxWav
        '
        Me.TextBoxWav.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBoxWav.Location = New System.Drawing.Point(9, 18)
        Me.TextBoxWav.Name = "TextBoxWav"
        Me.TextBoxWav.Size = New System.Drawing.Size(100, 20)
        Me.TextBoxWav.TabIndex = 0
        '
        'btnBrowseWav
        '
        Me.btnBrowseWav.BackColor = System.Drawing.Color.Transparent
        Me.btnBrowseWav.BackgroundImage = My.Resources.Resources.OKBtn_Enabled
        Me.btnBrowseWav.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btnBrowseWav.DisabledBackground = My.Resources.Resources.OKBtn_Disabled
        Me.btnBrowseWav.DisabledColor = System.Drawing.Color.DimGray
        Me.btnBrowseWav.DisabledImage = Nothing
        Me.btnBrowseWav.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBrowseWav.HoverBackground = My.Resources.Resources.OKBtn_Enabled_Hover
        Me.btnBrowseWav.HoverColor = System.Drawing.Color.MediumBlue
        Me.btnBrowseWav.HoverImage = Nothing
        Me.btnBrowseWav.Image = Nothing
        Me.btnBrowseWav.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnBrowseWav.Location = New System.Drawing.Point(121, 15)
        Me.btnBrowseWav.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.btnBrowseWav.Name = "btnBrowseWav"
        Me.btnBrowseWav.PressedBackground = My.Resources.Resources.OKBtn_Enabled_Pressed
        Me.btnBrowseWav.PressedColor = System.Drawing.Color.WhiteSmoke
        Me.btnBrowseWav.PressedImage = Nothing
        Me.btnBrowseWav.Size = New System.Drawing.Size(84, 24)
        Me.btnBrowseWav.TabIndex = 1
        Me.btnBrowseWav.Text = "&Browse"
        Me.btnBrowseWav.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnBrowseWav.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        '
        'GroupBox12
        '
        Me.GroupBox12.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox12.Controls.Add(Me.chkTopMost)
        Me.GroupBox12.Controls.Add(Me.chkPop)
        Me.GroupBox12.Controls.Add(Me.chkOpen)
        Me.GroupBox12.Controls.Add(Me.chkSound)
        Me.GroupBox12.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.GroupBox12.Location = New System.Drawing.Point(29, 67)
        Me.GroupBox12.Margin = New System.Windows.Forms.Padding(10, 10, 10, 0)
        Me.GroupBox12.Name = "GroupBox12"
        Me.GroupBox12.Size = New System.Drawing.Size(217, 122)
        Me.GroupBox12.TabIndex = 3
        Me.GroupBox12.TabStop = False
        Me.GroupBox12.Text = "Popup Window Settings"
        '
        'chkTopMost
        '
        Me.chkTopMost.AutoSize = True
        Me.chkTopMost.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkTopMost.Location = New System.Drawing.Point(13, 88)
        Me.chkTopMost.Margin = New System.Windows.Forms.Padding(10, 3, 3, 3)
        Me.chkTopMost.Name = "chkTopMost"
        Me.chkTopMost.Size = New System.Drawing.Size(93, 17)
        Me.chkTopMost.TabIndex = 3
        Me.chkTopMost.Text = "Always on Top"
        Me.chkTopMost.UseVisualStyleBackColor = True
        '
        'chkPop
        '
        Me.chkPop.AutoSize = True
        Me.chkPop.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkPop.Location = New System.Drawing.Point(13, 19)
        Me.chkPop.Margin = New System.Windows.Forms.Padding(10, 3, 3, 3)
        Me.chkPop.Name = "chkPop"
        Me.chkPop.Size = New System.Drawing.Size(160, 17)
        Me.chkPop.TabIndex = 0
        Me.chkPop.Text = "Screen Pop on Incoming Call"
        Me.chkPop.UseVisualStyleBackColor = True
        '
        'chkOpen
        '
        Me.chkOpen.AutoSize = True
        Me.chkOpen.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkOpen.Location = New System.Drawing.Point(13, 42)
        Me.chkOpen.Margin = New System.Windows.Forms.Padding(10, 3, 3, 3)
        Me.chkOpen.Name = "chkOpen"
        Me.chkOpen.Size = New System.Drawing.Size(174, 17)
        Me.chkOpen.TabIndex = 1
        Me.chkOpen.Text = "Bring up Agent on Incoming Call"
        Me.chkOpen.UseVisualStyleBackColor = True
        '
        'chkSound
        '
        Me.chkSound.AutoSize = True
        Me.chkSound.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkSound.Location = New System.Drawing.Point(13, 65)
        Me.chkSound.Margin = New System.Windows.Forms.Padding(10, 3, 3, 3)
        Me.chkSound.Name = "chkSound"
        Me.chkSound.Size = New System.Drawing.Size(158, 17)
        Me.chkSound.TabIndex = 2
        Me.chkSound.Text = "Play Sound on Incoming Call"
        Me.chkSound.UseVisualStyleBackColor = True
        '
        'GroupBox11
        '
        Me.GroupBox11.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox11.Controls.Add(Me.dgvInfo)
        Me.GroupBox11.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.GroupBox11.Location = New System.Drawing.Point(277, 67)
        Me.GroupBox11.Margin = New System.Windows.Forms.Padding(25, 10, 10, 0)
        Me.GroupBox11.Name = "GroupBox11"
        Me.GroupBox11.Size = New System.Drawing.Size(229, 176)
        Me.GroupBox11.TabIndex = 5
        Me.GroupBox11.TabStop = False
        Me.GroupBox11.Text = "Choose Fields To Display"
        '
        'dgvInfo
        '
        Me.dgvInfo.AllowUserToAddRows = False
        Me.dgvInfo.AllowUserToDeleteRows = False
        Me.dgvInfo.AllowUserToResizeRows = False
        Me.dgvInfo.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.dgvInfo.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.dgvInfo.BackgroundColor = System.Drawing.Color.LemonChiffon
        Me.dgvInfo.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleHorizontal
        Me.dgvInfo.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.Goldenrod
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.DarkGoldenrod
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvInfo.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvInfo.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.Cornsilk
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.Cornsilk
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvInfo.DefaultCellStyle = DataGridViewCellStyle2
        Me.dgvInfo.GridColor = System.Drawing.SystemColors.ControlText
        Me.dgvInfo.Location = New System.Drawing.Point(6, 19)
        Me.dgvInfo.MultiSelect = False
        Me.dgvInfo.Name = "dgvInfo"
        Me.dgvInfo.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.Single
        Me.dgvInfo.RowHeadersVisible = False
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.Cornsilk
        Me.dgvInfo.RowsDefaultCellStyle = DataGridViewCellStyle3
        Me.dgvInfo.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.dgvInfo.ShowCellErrors = False
        Me.dgvInfo.ShowCellToolTips = False
        Me.dgvInfo.ShowEditingIcon = False
        Me.dgvInfo.ShowRowErrors = False
        Me.dgvInfo.Size = New System.Drawing.Size(153, 151)
        Me.dgvInfo.TabIndex = 0
        Me.dgvInfo.VirtualMode = True
        '
        'PictureBox9
        '
        Me.PictureBox9.Image = My.Resources.Resources.Callers
        Me.PictureBox9.Location = New System.Drawing.Point(29, 24)
        Me.PictureBox9.Name = "PictureBox9"
        Me.PictureBox9.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox9.TabIndex = 33
        Me.PictureBox9.TabStop = False
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Verdana", 8.0!)
        Me.Label19.Location = New System.Drawing.Point(117, 18)
        Me.Label19.Margin = New System.Windows.Forms.Padding(3)
        Me.Label19.MaximumSize = New System.Drawing.Size(300, 0)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(258, 26)
        Me.Label19.TabIndex = 2
        Me.Label19.Text = "Determine how information is displayed for incoming calls"
        '
        'GroupBox10
        '
        Me.GroupBox10.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox10.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.GroupBox10.Location = New System.Drawing.Point(120, 13)
        Me.GroupBox10.Margin = New System.Windows.Forms.Padding(10, 10, 10, 0)
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.Size = New System.Drawing.Size(401, 2)
        Me.GroupBox10.TabIndex = 1
        Me.GroupBox10.TabStop = False
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label20.Location = New System.Drawing.Point(10, 7)
        Me.Label20.Margin = New System.Windows.Forms.Padding(10, 10, 10, 0)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(90, 14)
        Me.Label20.TabIndex = 0
        Me.Label20.Text = "Call Settings"
        '
        'tabWallboard
        '
        Me.tabWallboard.BackColor = System.Drawing.Color.SeaShell
        Me.tabWallboard.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.tabWallboard.Controls.Add(Me.PictureBox6)
        Me.tabWallboard.Controls.Add(Me.Label10)
        Me.tabWallboard.Controls.Add(Me.GroupBox7)
        Me.tabWallboard.Controls.Add(Me.Label14)
        Me.tabWallboard.Controls.Add(Me.lstAvailable)
        Me.tabWallboard.Controls.Add(Me.btnDown)
        Me.tabWallboard.Controls.Add(Me.btnUp)
        Me.tabWallboard.Controls.Add(Me.btnAllLeft)
        Me.tabWallboard.Controls.Add(Me.btnLeft)
        Me.tabWallboard.Controls.Add(Me.btnAllRight)
        Me.tabWallboard.Controls.Add(Me.btnRight)
        Me.tabWallboard.Controls.Add(Me.lstUsed)
        Me.tabWallboard.Location = New System.Drawing.Point(4, 19)
        Me.tabWallboard.Name = "tabWallboard"
        Me.tabWallboard.Padding = New System.Windows.Forms.Padding(3)
        Me.tabWallboard.Size = New System.Drawing.Size(551, 260)
        Me.tabWallboard.TabIndex = 1
        Me.tabWallboard.Text = "Split Stats"
        Me.tabWallboard.UseVisualStyleBackColor = True
        '
        'PictureBox6
        '
        Me.PictureBox6.Image = My.Resources.Resources.Wallboard
        Me.PictureBox6.Location = New System.Drawing.Point(29, 24)
        Me.PictureBox6.Name = "PictureBox6"
        Me.PictureBox6.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox6.TabIndex = 21
        Me.PictureBox6.TabStop = False
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Verdana", 8.0!)
        Me.Label10.Location = New System.Drawing.Point(144, 21)
        Me.Label10.Margin = New System.Windows.Forms.Padding(3)
        Me.Label10.MaximumSize = New System.Drawing.Size(300, 0)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(284, 26)
        Me.Label10.TabIndex = 2
        Me.Label10.Text = "Choose which stats will be displayed in the Split Stat window (Max. 7 Items)"
        '
        'GroupBox7
        '
        Me.GroupBox7.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox7.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.GroupBox7.Location = New System.Drawing.Point(147, 13)
        Me.GroupBox7.Margin = New System.Windows.Forms.Padding(10)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(376, 2)
        Me.GroupBox7.TabIndex = 1
        Me.GroupBox7.TabStop = False
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label14.Location = New System.Drawing.Point(10, 7)
        Me.Label14.Margin = New System.Windows.Forms.Padding(10, 10, 10, 0)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(102, 14)
        Me.Label14.TabIndex = 0
        Me.Label14.Text = "Split Statistics"
        '
        'lstAvailable
        '
        Me.lstAvailable.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lstAvailable.BackColor = System.Drawing.Color.Snow
        Me.lstAvailable.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lstAvailable.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.lstAvailable.FormattingEnabled = True
        Me.lstAvailable.ItemHeight = 12
        Me.lstAvailable.Location = New System.Drawing.Point(13, 66)
        Me.lstAvailable.Name = "lstAvailable"
        Me.lstAvailable.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lstAvailable.Size = New System.Drawing.Size(180, 146)
        Me.lstAvailable.TabIndex = 3
        '
        'btnDown
        '
        Me.btnDown.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDown.BackColor = System.Drawing.Color.Transparent
        Me.btnDown.BackgroundImage = My.Resources.Resources.MoveDownBtn_Enabled
        Me.btnDown.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btnDown.DisabledBackground = My.Resources.Resources.MoveDownBtn_Disabled
        Me.btnDown.DisabledColor = System.Drawing.Color.DimGray
        Me.btnDown.DisabledImage = Nothing
        Me.btnDown.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDown.HoverBackground = My.Resources.Resources.MoveDownBtn_Enabled_Hover
        Me.btnDown.HoverColor = System.Drawing.Color.MediumBlue
        Me.btnDown.HoverImage = Nothing
        Me.btnDown.Image = Nothing
        Me.btnDown.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDown.Location = New System.Drawing.Point(499, 107)
        Me.btnDown.Margin = New System.Windows.Forms.Padding(3, 10, 5, 10)
        Me.btnDown.Name = "btnDown"
        Me.btnDown.PressedBackground = My.Resources.Resources.MoveDownBtn_Enabled_Pressed
        Me.btnDown.PressedColor = System.Drawing.Color.WhiteSmoke
        Me.btnDown.PressedImage = Nothing
        Me.btnDown.Size = New System.Drawing.Size(38, 24)
        Me.btnDown.TabIndex = 10
        Me.btnDown.Text = Nothing
        Me.btnDown.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnDown.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        '
        'btnUp
        '
        Me.btnUp.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnUp.BackColor = System.Drawing.Color.Transparent
        Me.btnUp.BackgroundImage = My.Resources.Resources.MoveUpBtn_Enabled
        Me.btnUp.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btnUp.DisabledBackground = My.Resources.Resources.MoveUpBtn_Disabled
        Me.btnUp.DisabledColor = System.Drawing.Color.DimGray
        Me.btnUp.DisabledImage = Nothing
        Me.btnUp.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnUp.HoverBackground = My.Resources.Resources.MoveUpBtn_Enabled_Hover
        Me.btnUp.HoverColor = System.Drawing.Color.MediumBlue
        Me.btnUp.HoverImage = Nothing
        Me.btnUp.Image = Nothing
        Me.btnUp.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnUp.Location = New System.Drawing.Point(499, 70)
        Me.btnUp.Margin = New System.Windows.Forms.Padding(3, 10, 5, 10)
        Me.btnUp.Name = "btnUp"
        Me.btnUp.PressedBackground = My.Resources.Resources.MoveUpBtn_Enabled_Pressed
        Me.btnUp.PressedColor = System.Drawing.Color.WhiteSmoke
        Me.btnUp.PressedImage = Nothing
        Me.btnUp.Size = New System.Drawing.Size(38, 24)
        Me.btnUp.TabIndex = 9
        Me.btnUp.Text = Nothing
        Me.btnUp.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnUp.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        '
        'btnAllLeft
        '
        Me.btnAllLeft.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAllLeft.BackColor = System.Drawing.Color.Transparent
        Me.btnAllLeft.BackgroundImage = My.Resources.Resources.MoveAllLeftBtn_Enabled
        Me.btnAllLeft.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btnAllLeft.DisabledBackground = My.Resources.Resources.MoveAllLeftBtn_Disabled
        Me.btnAllLeft.DisabledColor = System.Drawing.Color.DimGray
        Me.btnAllLeft.DisabledImage = Nothing
        Me.btnAllLeft.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAllLeft.HoverBackground = My.Resources.Resources.MoveAllLeftBtn_Enabled_Hover
        Me.btnAllLeft.HoverColor = System.Drawing.Color.MediumBlue
        Me.btnAllLeft.HoverImage = Nothing
        Me.btnAllLeft.Image = Nothing
        Me.btnAllLeft.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAllLeft.Location = New System.Drawing.Point(232, 164)
        Me.btnAllLeft.Margin = New System.Windows.Forms.Padding(5)
        Me.btnAllLeft.Name = "btnAllLeft"
        Me.btnAllLeft.PressedBackground = My.Resources.Resources.MoveAllLeftBtn_Enabled_Pressed
        Me.btnAllLeft.PressedColor = System.Drawing.Color.WhiteSmoke
        Me.btnAllLeft.PressedImage = Nothing
        Me.btnAllLeft.Size = New System.Drawing.Size(38, 24)
        Me.btnAllLeft.TabIndex = 7
        Me.btnAllLeft.Text = Nothing
        Me.btnAllLeft.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnAllLeft.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        '
        'btnLeft
        '
        Me.btnLeft.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnLeft.BackColor = System.Drawing.Color.Transparent
        Me.btnLeft.BackgroundImage = My.Resources.Resources.MoveLeftBtn_Enabled
        Me.btnLeft.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btnLeft.DisabledBackground = My.Resources.Resources.MoveLeftBtn_Disabled
        Me.btnLeft.DisabledColor = System.Drawing.Color.DimGray
        Me.btnLeft.DisabledImage = Nothing
        Me.btnLeft.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnLeft.HoverBackground = My.Resources.Resources.MoveLeftBtn_Enabled_Hover
        Me.btnLeft.HoverColor = System.Drawing.Color.MediumBlue
        Me.btnLeft.HoverImage = Nothing
        Me.btnLeft.Image = Nothing
        Me.btnLeft.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnLeft.Location = New System.Drawing.Point(232, 127)
        Me.btnLeft.Margin = New System.Windows.Forms.Padding(5)
        Me.btnLeft.Name = "btnLeft"
        Me.btnLeft.PressedBackground = My.Resources.Resources.MoveLeftBtn_Enabled_Pressed
        Me.btnLeft.PressedColor = System.Drawing.Color.WhiteSmoke
        Me.btnLeft.PressedImage = Nothing
        Me.btnLeft.Size = New System.Drawing.Size(38, 24)
        Me.btnLeft.TabIndex = 6
        Me.btnLeft.Text = Nothing
        Me.btnLeft.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnLeft.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        '
        'btnAllRight
        '
        Me.btnAllRight.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAllRight.BackColor = System.Drawing.Color.Transparent
        Me.btnAllRight.BackgroundImage = My.Resources.Resources.MoveAllRightBtn_Enabled
        Me.btnAllRight.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btnAllRight.DisabledBackground = My.Resources.Resources.MoveAllRightBtn_Disabled
        Me.btnAllRight.DisabledColor = System.Drawing.Color.DimGray
        Me.btnAllRight.DisabledImage = Nothing
        Me.btnAllRight.Enabled = False
        Me.btnAllRight.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAllRight.HoverBackground = My.Resources.Resources.MoveAllRightBtn_Enabled_Hover
        Me.btnAllRight.HoverColor = System.Drawing.Color.MediumBlue
        Me.btnAllRight.HoverImage = Nothing
        Me.btnAllRight.Image = Nothing
        Me.btnAllRight.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAllRight.Location = New System.Drawing.Point(232, 215)
        Me.btnAllRight.Margin = New System.Windows.Forms.Padding(5)
        Me.btnAllRight.Name = "btnAllRight"
        Me.btnAllRight.PressedBackground = My.Resources.Resources.MoveAllRightBtn_Enabled_Pressed
        Me.btnAllRight.PressedColor = System.Drawing.Color.WhiteSmoke
        Me.btnAllRight.PressedImage = Nothing
        Me.btnAllRight.Size = New System.Drawing.Size(38, 24)
        Me.btnAllRight.TabIndex = 5
        Me.btnAllRight.Text = Nothing
        Me.btnAllRight.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnAllRight.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnAllRight.Visible = False
        '
        'btnRight
        '
        Me.btnRight.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnRight.BackColor = System.Drawing.Color.Transparent
        Me.btnRight.BackgroundImage = My.Resources.Resources.MoveRightBtn_Enabled
        Me.btnRight.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btnRight.DisabledBackground = My.Resources.Resources.MoveRightBtn_Disabled
        Me.btnRight.DisabledColor = System.Drawing.Color.DimGray
        Me.btnRight.DisabledImage = Nothing
        Me.btnRight.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRight.HoverBackground = My.Resources.Resources.MoveRightBtn_Enabled_Hover
        Me.btnRight.HoverColor = System.Drawing.Color.MediumBlue
        Me.btnRight.HoverImage = Nothing
        Me.btnRight.Image = Nothing
        Me.btnRight.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRight.Location = New System.Drawing.Point(232, 90)
        Me.btnRight.Margin = New System.Windows.Forms.Padding(5)
        Me.btnRight.Name = "btnRight"
        Me.btnRight.PressedBackground = My.Resources.Resources.MoveRightBtn_Enabled_Pressed
        Me.btnRight.PressedColor = System.Drawing.Color.WhiteSmoke
        Me.btnRight.PressedImage = Nothing
        Me.btnRight.Size = New System.Drawing.Size(38, 24)
        Me.btnRight.TabIndex = 4
        Me.btnRight.Text = Nothing
        Me.btnRight.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnRight.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        '
        'lstUsed
        '
        Me.lstUsed.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstUsed.BackColor = System.Drawing.Color.Snow
        Me.lstUsed.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lstUsed.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.lstUsed.FormattingEnabled = True
        Me.lstUsed.ItemHeight = 12
        Me.lstUsed.Location = New System.Drawing.Point(310, 66)
        Me.lstUsed.Name = "lstUsed"
        Me.lstUsed.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lstUsed.Size = New System.Drawing.Size(180, 146)
        Me.lstUsed.TabIndex = 8
        '
        'TabStats
        '
        Me.TabStats.Controls.Add(Me.PictureBox12)
        Me.TabStats.Controls.Add(Me.Label27)
        Me.TabStats.Controls.Add(Me.GroupBox16)
        Me.TabStats.Controls.Add(Me.Label28)
        Me.TabStats.Controls.Add(Me.lstAvailable1)
        Me.TabStats.Controls.Add(Me.btnDown1)
        Me.TabStats.Controls.Add(Me.btnUp1)
        Me.TabStats.Controls.Add(Me.btnAllLeft1)
        Me.TabStats.Controls.Add(Me.btnLeft1)
        Me.TabStats.Controls.Add(Me.btnAllRight1)
        Me.TabStats.Controls.Add(Me.btnRight1)
        Me.TabStats.Controls.Add(Me.lstUsed1)
        Me.TabStats.Location = New System.Drawing.Point(4, 19)
        Me.TabStats.Name = "TabStats"
        Me.TabStats.Padding = New System.Windows.Forms.Padding(3)
        Me.TabStats.Size = New System.Drawing.Size(551, 260)
        Me.TabStats.TabIndex = 5
        Me.TabStats.Text = "Agent Stats"
        Me.TabStats.UseVisualStyleBackColor = True
        '
        'PictureBox12
        '
        Me.PictureBox12.Image = My.Resources.Resources.Wallboard
        Me.PictureBox12.Location = New System.Drawing.Point(28, 24)
        Me.PictureBox12.Name = "PictureBox12"
        Me.PictureBox12.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox12.TabIndex = 33
        Me.PictureBox12.TabStop = False
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Font = New System.Drawing.Font("Verdana", 8.0!)
        Me.Label27.Location = New System.Drawing.Point(143, 21)
        Me.Label27.Margin = New System.Windows.Forms.Padding(3)
        Me.Label27.MaximumSize = New System.Drawing.Size(300, 0)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(292, 26)
        Me.Label27.TabIndex = 2
        Me.Label27.Text = "Choose which stats will be displayed in the Agent Stat Window (Max. 8 Items)"
        '
        'GroupBox16
        '
        Me.GroupBox16.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox16.BackColor = System.Drawing.Color.SeaShell
        Me.GroupBox16.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.GroupBox16.Location = New System.Drawing.Point(146, 13)
        Me.GroupBox16.Margin = New System.Windows.Forms.Padding(10)
        Me.GroupBox16.Name = "GroupBox16"
        Me.GroupBox16.Size = New System.Drawing.Size(377, 2)
        Me.GroupBox16.TabIndex = 1
        Me.GroupBox16.TabStop = False
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label28.Location = New System.Drawing.Point(9, 7)
        Me.Label28.Margin = New System.Windows.Forms.Padding(10, 10, 10, 0)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(110, 14)
        Me.Label28.TabIndex = 0
        Me.Label28.Text = "Agent Statistics"
        '
        'lstAvailable1
        '
        Me.lstAvailable1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lstAvailable1.BackColor = System.Drawing.Color.Snow
        Me.lstAvailable1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lstAvailable1.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.lstAvailable1.FormattingEnabled = True
        Me.lstAvailable1.ItemHeight = 12
        Me.lstAvailable1.Location = New System.Drawing.Point(13, 66)
        Me.lstAvailable1.Name = "lstAvailable1"
        Me.lstAvailable1.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lstAvailable1.Size = New System.Drawing.Size(180, 146)
        Me.lstAvailable1.TabIndex = 3
        '
        'btnDown1
        '
        Me.btnDown1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDown1.BackColor = System.Drawing.Color.Transparent
        Me.btnDown1.BackgroundImage = My.Resources.Resources.MoveDownBtn_Enabled
        Me.btnDown1.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btnDown1.DisabledBackground = My.Resources.Resources.MoveDownBtn_Disabled
        Me.btnDown1.DisabledColor = System.Drawing.Color.DimGray
        Me.btnDown1.DisabledImage = Nothing
        Me.btnDown1.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDown1.HoverBackground = My.Resources.Resources.MoveDownBtn_Enabled_Hover
        Me.btnDown1.HoverColor = System.Drawing.Color.MediumBlue
        Me.btnDown1.HoverImage = Nothing
        Me.btnDown1.Image = Nothing
        Me.btnDown1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDown1.Location = New System.Drawing.Point(499, 107)
        Me.btnDown1.Margin = New System.Windows.Forms.Padding(3, 10, 5, 10)
        Me.btnDown1.Name = "btnDown1"
        Me.btnDown1.PressedBackground = My.Resources.Resources.MoveDownBtn_Enabled_Pressed
        Me.btnDown1.PressedColor = System.Drawing.Color.WhiteSmoke
        Me.btnDown1.PressedImage = Nothing
        Me.btnDown1.Size = New System.Drawing.Size(38, 24)
        Me.btnDown1.TabIndex = 10
        Me.btnDown1.Text = Nothing
        Me.btnDown1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnDown1.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        '
        'btnUp1
        '
        Me.btnUp1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnUp1.BackColor = System.Drawing.Color.Transparent
        Me.btnUp1.BackgroundImage = My.Resources.Resources.MoveUpBtn_Enabled
        Me.btnUp1.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btnUp1.DisabledBackground = My.Resources.Resources.MoveUpBtn_Disabled
        Me.btnUp1.DisabledColor = System.Drawing.Color.DimGray
        Me.btnUp1.DisabledImage = Nothing
        Me.btnUp1.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnUp1.HoverBackground = My.Resources.Resources.MoveUpBtn_Enabled_Hover
        Me.btnUp1.HoverColor = System.Drawing.Color.MediumBlue
        Me.btnUp1.HoverImage = Nothing
        Me.btnUp1.Image = Nothing
        Me.btnUp1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnUp1.Location = New System.Drawing.Point(499, 70)
        Me.btnUp1.Margin = New System.Windows.Forms.Padding(3, 10, 5, 10)
        Me.btnUp1.Name = "btnUp1"
        Me.btnUp1.PressedBackground = My.Resources.Resources.MoveUpBtn_Enabled_Pressed
        Me.btnUp1.PressedColor = System.Drawing.Color.WhiteSmoke
        Me.btnUp1.PressedImage = Nothing
        Me.btnUp1.Size = New System.Drawing.Size(38, 24)
        Me.btnUp1.TabIndex = 9
        Me.btnUp1.Text = Nothing
        Me.btnUp1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnUp1.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        '
        'btnAllLeft1
        '
        Me.btnAllLeft1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAllLeft1.BackColor = System.Drawing.Color.Transparent
        Me.btnAllLeft1.BackgroundImage = My.Resources.Resources.MoveAllLeftBtn_Enabled
        Me.btnAllLeft1.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btnAllLeft1.DisabledBackground = My.Resources.Resources.MoveAllLeftBtn_Disabled
        Me.btnAllLeft1.DisabledColor = System.Drawing.Color.DimGray
        Me.btnAllLeft1.DisabledImage = Nothing
        Me.btnAllLeft1.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAllLeft1.HoverBackground = My.Resources.Resources.MoveAllLeftBtn_Enabled_Hover
        Me.btnAllLeft1.HoverColor = System.Drawing.Color.MediumBlue
        Me.btnAllLeft1.HoverImage = Nothing
        Me.btnAllLeft1.Image = Nothing
        Me.btnAllLeft1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAllLeft1.Location = New System.Drawing.Point(232, 164)
        Me.btnAllLeft1.Margin = New System.Windows.Forms.Padding(5)
        Me.btnAllLeft1.Name = "btnAllLeft1"
        Me.btnAllLeft1.PressedBackground = My.Resources.Resources.MoveAllLeftBtn_Enabled_Pressed
        Me.btnAllLeft1.PressedColor = System.Drawing.Color.WhiteSmoke
        Me.btnAllLeft1.PressedImage = Nothing
        Me.btnAllLeft1.Size = New System.Drawing.Size(38, 24)
        Me.btnAllLeft1.TabIndex = 7
        Me.btnAllLeft1.Text = Nothing
        Me.btnAllLeft1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnAllLeft1.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        '
        'btnLeft1
        '
        Me.btnLeft1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnLeft1.BackColor = System.Drawing.Color.Transparent
        Me.btnLeft1.BackgroundImage = My.Resources.Resources.MoveLeftBtn_Enabled
        Me.btnLeft1.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btnLeft1.DisabledBackground = My.Resources.Resources.MoveLeftBtn_Disabled
        Me.btnLeft1.DisabledColor = System.Drawing.Color.DimGray
        Me.btnLeft1.DisabledImage = Nothing
        Me.btnLeft1.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnLeft1.HoverBackground = My.Resources.Resources.MoveLeftBtn_Enabled_Hover
        Me.btnLeft1.HoverColor = System.Drawing.Color.MediumBlue
        Me.btnLeft1.HoverImage = Nothing
        Me.btnLeft1.Image = Nothing
        Me.btnLeft1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnLeft1.Location = New System.Drawing.Point(232, 127)
        Me.btnLeft1.Margin = New System.Windows.Forms.Padding(5)
        Me.btnLeft1.Name = "btnLeft1"
        Me.btnLeft1.PressedBackground = My.Resources.Resources.MoveLeftBtn_Enabled_Pressed
        Me.btnLeft1.PressedColor = System.Drawing.Color.WhiteSmoke
        Me.btnLeft1.PressedImage = Nothing
        Me.btnLeft1.Size = New System.Drawing.Size(38, 24)
        Me.btnLeft1.TabIndex = 6
        Me.btnLeft1.Text = Nothing
        Me.btnLeft1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnLeft1.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        '
        'btnAllRight1
        '
        Me.btnAllRight1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAllRight1.BackColor = System.Drawing.Color.Transparent
        Me.btnAllRight1.BackgroundImage = My.Resources.Resources.MoveAllRightBtn_Enabled
        Me.btnAllRight1.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btnAllRight1.DisabledBackground = My.Resources.Resources.MoveAllRightBtn_Disabled
        Me.btnAllRight1.DisabledColor = System.Drawing.Color.DimGray
        Me.btnAllRight1.DisabledImage = Nothing
        Me.btnAllRight1.Enabled = False
        Me.btnAllRight1.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAllRight1.HoverBackground = My.Resources.Resources.MoveAllRightBtn_Enabled_Hover
        Me.btnAllRight1.HoverColor = System.Drawing.Color.MediumBlue
        Me.btnAllRight1.HoverImage = Nothing
        Me.btnAllRight1.Image = Nothing
        Me.btnAllRight1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAllRight1.Location = New System.Drawing.Point(232, 215)
        Me.btnAllRight1.Margin = New System.Windows.Forms.Padding(5)
        Me.btnAllRight1.Name = "btnAllRight1"
        Me.btnAllRight1.PressedBackground = My.Resources.Resources.MoveAllRightBtn_Enabled_Pressed
        Me.btnAllRight1.PressedColor = System.Drawing.Color.WhiteSmoke
        Me.btnAllRight1.PressedImage = Nothing
        Me.btnAllRight1.Size = New System.Drawing.Size(38, 24)
        Me.btnAllRight1.TabIndex = 5
        Me.btnAllRight1.Text = Nothing
        Me.btnAllRight1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnAllRight1.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnAllRight1.Visible = False
        '
        'btnRight1
        '
        Me.btnRight1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnRight1.BackColor = System.Drawing.Color.Transparent
        Me.btnRight1.BackgroundImage = My.Resources.Resources.MoveRightBtn_Enabled
        Me.btnRight1.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btnRight1.DisabledBackground = My.Resources.Resources.MoveRightBtn_Disabled
        Me.btnRight1.DisabledColor = System.Drawing.Color.DimGray
        Me.btnRight1.DisabledImage = Nothing
        Me.btnRight1.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRight1.HoverBackground = My.Resources.Resources.MoveRightBtn_Enabled_Hover
        Me.btnRight1.HoverColor = System.Drawing.Color.MediumBlue
        Me.btnRight1.HoverImage = Nothing
        Me.btnRight1.Image = Nothing
        Me.btnRight1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRight1.Location = New System.Drawing.Point(232, 90)
        Me.btnRight1.Margin = New System.Windows.Forms.Padding(5)
        Me.btnRight1.Name = "btnRight1"
        Me.btnRight1.PressedBackground = My.Resources.Resources.MoveRightBtn_Enabled_Pressed
        Me.btnRight1.PressedColor = System.Drawing.Color.WhiteSmoke
        Me.btnRight1.PressedImage = Nothing
        Me.btnRight1.Size = New System.Drawing.Size(38, 24)
        Me.btnRight1.TabIndex = 4
        Me.btnRight1.Text = Nothing
        Me.btnRight1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnRight1.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        '
        'lstUsed1
        '
        Me.lstUsed1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstUsed1.BackColor = System.Drawing.Color.Snow
        Me.lstUsed1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lstUsed1.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.lstUsed1.FormattingEnabled = True
        Me.lstUsed1.ItemHeight = 12
        Me.lstUsed1.Location = New System.Drawing.Point(308, 66)
        Me.lstUsed1.Name = "lstUsed1"
        Me.lstUsed1.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lstUsed1.Size = New System.Drawing.Size(180, 146)
        Me.lstUsed1.TabIndex = 8
        '
        'tabHotkey
        '
        Me.tabHotkey.BackColor = System.Drawing.Color.Honeydew
        Me.tabHotkey.Controls.Add(Me.GroupBox6)
        Me.tabHotkey.Controls.Add(Me.PictureBox5)
        Me.tabHotkey.Controls.Add(Me.Label7)
        Me.tabHotkey.Controls.Add(Me.GroupBox5)
        Me.tabHotkey.Controls.Add(Me.Label8)
        Me.tabHotkey.Controls.Add(Me.dgvHotkeys)
        Me.tabHotkey.Location = New System.Drawing.Point(4, 19)
        Me.tabHotkey.Name = "tabHotkey"
        Me.tabHotkey.Size = New System.Drawing.Size(551, 260)
        Me.tabHotkey.TabIndex = 2
        Me.tabHotkey.Text = "Hotkeys"
        Me.tabHotkey.UseVisualStyleBackColor = True
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.cboKey)
        Me.GroupBox6.Controls.Add(Me.Label13)
        Me.GroupBox6.Controls.Add(Me.chkShift)
        Me.GroupBox6.Controls.Add(Me.Label12)
        Me.GroupBox6.Controls.Add(Me.chkAlt)
        Me.GroupBox6.Controls.Add(Me.Label11)
        Me.GroupBox6.Controls.Add(Me.chkCtrl)
        Me.GroupBox6.Controls.Add(Me.lblAction)
        Me.GroupBox6.Controls.Add(Me.Label9)
        Me.GroupBox6.Controls.Add(Me.btnRemove)
        Me.GroupBox6.Controls.Add(Me.btnAssign)
        Me.GroupBox6.Location = New System.Drawing.Point(254, 76)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(227, 114)
        Me.GroupBox6.TabIndex = 4
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Hotkey Settings"
        '
        'cboKey
        '
        Me.cboKey.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboKey.DropDownWidth = 100
        Me.cboKey.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cboKey.FormattingEnabled = True
        Me.cboKey.Items.AddRange(New Object() {"A", "B", "C", "D", "E", "F", "G", "H", "I", "J", "K", "L", "M", "N", "O", "P", "Q", "R", "S", "T", "U", "V", "W", "X", "Y", "Z", "0", "1", "2", "3", "4", "5", "6", "7", "8", "9", "Space", "Enter", "Tab", "Plus", "Minus", "Insert", "Delete", "Home", "End", "Page Up", "Page Down", "F1", "F2", "F3", "F4", "F5", "F6", "F7", "F8", "F9", "F10", "F11", "F12", "Up", "Down", "Left", "Right", "NumPad0", "NumPad1", "NumPad2", "NumPad3", "NumPad4", "NumPad5", "NumPad6", "NumPad7", "NumPad8", "NumPad9"})
        Me.cboKey.Location = New System.Drawing.Point(142, 54)
        Me.cboKey.Name = "cboKey"
        Me.cboKey.Size = New System.Drawing.Size(64, 21)
        Me.cboKey.TabIndex = 8
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(96, 38)
        Me.Label13.Margin = New System.Windows.Forms.Padding(3, 5, 3, 0)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(38, 13)
        Me.Label13.TabIndex = 4
        Me.Label13.Text = "SHIFT"
        '
        'chkShift
        '
        Me.chkShift.AutoSize = True
        Me.chkShift.CheckAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.chkShift.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkShift.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkShift.Location = New System.Drawing.Point(104, 54)
        Me.chkShift.Name = "chkShift"
        Me.chkShift.Size = New System.Drawing.Size(29, 17)
        Me.chkShift.TabIndex = 7
        Me.chkShift.Text = "+"
        Me.chkShift.UseVisualStyleBackColor = True
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(60, 38)
        Me.Label12.Margin = New System.Windows.Forms.Padding(3, 5, 3, 0)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(27, 13)
        Me.Label12.TabIndex = 3
        Me.Label12.Text = "ALT"
        '
        'chkAlt
        '
        Me.chkAlt.AutoSize = True
        Me.chkAlt.CheckAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.chkAlt.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkAlt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAlt.Location = New System.Drawing.Point(63, 54)
        Me.chkAlt.Name = "chkAlt"
        Me.chkAlt.Size = New System.Drawing.Size(29, 17)
        Me.chkAlt.TabIndex = 6
        Me.chkAlt.Text = "+"
        Me.chkAlt.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(14, 38)
        Me.Label11.Margin = New System.Windows.Forms.Padding(3, 5, 3, 0)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(35, 13)
        Me.Label11.TabIndex = 2
        Me.Label11.Text = "CTRL"
        '
        'chkCtrl
        '
        Me.chkCtrl.AutoSize = True
        Me.chkCtrl.CheckAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.chkCtrl.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkCtrl.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkCtrl.Location = New System.Drawing.Point(22, 54)
        Me.chkCtrl.Name = "chkCtrl"
        Me.chkCtrl.Size = New System.Drawing.Size(29, 17)
        Me.chkCtrl.TabIndex = 5
        Me.chkCtrl.Text = "+"
        Me.chkCtrl.UseVisualStyleBackColor = True
        '
        'lblAction
        '
        Me.lblAction.AutoSize = True
        Me.lblAction.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAction.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.lblAction.Location = New System.Drawing.Point(62, 20)
        Me.lblAction.Name = "lblAction"
        Me.lblAction.Size = New System.Drawing.Size(49, 13)
        Me.lblAction.TabIndex = 1
        Me.lblAction.Text = "<none>"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(16, 20)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(40, 13)
        Me.Label9.TabIndex = 0
        Me.Label9.Text = "Action:"
        '
        'btnRemove
        '
        Me.btnRemove.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnRemove.BackColor = System.Drawing.Color.Transparent
        Me.btnRemove.BackgroundImage = My.Resources.Resources.CancelBtn_Enabled
        Me.btnRemove.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btnRemove.DisabledBackground = My.Resources.Resources.CancelBtn_Disabled
        Me.btnRemove.DisabledColor = System.Drawing.Color.DimGray
        Me.btnRemove.DisabledImage = Nothing
        Me.btnRemove.Enabled = False
        Me.btnRemove.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Bold)
        Me.btnRemove.HoverBackground = My.Resources.Resources.CancelBtn_Enabled_Hover
        Me.btnRemove.HoverColor = System.Drawing.Color.MediumBlue
        Me.btnRemove.HoverImage = Nothing
        Me.btnRemove.Image = Nothing
        Me.btnRemove.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRemove.Location = New System.Drawing.Point(122, 84)
        Me.btnRemove.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.btnRemove.Name = "btnRemove"
        Me.btnRemove.PressedBackground = My.Resources.Resources.CancelBtn_Enabled_Pressed
        Me.btnRemove.PressedColor = System.Drawing.Color.WhiteSmoke
        Me.btnRemove.PressedImage = Nothing
        Me.btnRemove.Size = New System.Drawing.Size(84, 24)
        Me.btnRemove.TabIndex = 10
        Me.btnRemove.Text = "&Delete"
        Me.btnRemove.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnRemove.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        '
        'btnAssign
        '
        Me.btnAssign.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAssign.BackColor = System.Drawing.Color.Transparent
        Me.btnAssign.BackgroundImage = My.Resources.Resources.OKBtn_Enabled
        Me.btnAssign.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btnAssign.DisabledBackground = My.Resources.Resources.OKBtn_Disabled
        Me.btnAssign.DisabledColor = System.Drawing.Color.DimGray
        Me.btnAssign.DisabledImage = Nothing
        Me.btnAssign.Enabled = False
        Me.btnAssign.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Bold)
        Me.btnAssign.HoverBackground = My.Resources.Resources.OKBtn_Enabled_Hover
        Me.btnAssign.HoverColor = System.Drawing.Color.MediumBlue
        Me.btnAssign.HoverImage = Nothing
        Me.btnAssign.Image = Nothing
        Me.btnAssign.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAssign.Location = New System.Drawing.Point(21, 84)
        Me.btnAssign.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.btnAssign.Name = "btnAssign"
        Me.btnAssign.PressedBackground = My.Resources.Resources.OKBtn_Enabled_Pressed
        Me.btnAssign.PressedColor = System.Drawing.Color.WhiteSmoke
        Me.btnAssign.PressedImage = Nothing
        Me.btnAssign.Size = New System.Drawing.Size(84, 24)
        Me.btnAssign.TabIndex = 9
        Me.btnAssign.Text = "&Assign"
        Me.btnAssign.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnAssign.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        '
        'PictureBox5
        '
        Me.PictureBox5.Image = My.Resources.Resources.Hotkeys
        Me.PictureBox5.Location = New System.Drawing.Point(29, 24)
        Me.PictureBox5.Name = "PictureBox5"
        Me.PictureBox5.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox5.TabIndex = 17
        Me.PictureBox5.TabStop = False
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Verdana", 8.0!)
        Me.Label7.Location = New System.Drawing.Point(135, 18)
        Me.Label7.Margin = New System.Windows.Forms.Padding(3)
        Me.Label7.MaximumSize = New System.Drawing.Size(300, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(267, 26)
        Me.Label7.TabIndex = 2
        Me.Label7.Text = "Set shortcut keys that can be used to access commonly used functions"
        '
        'GroupBox5
        '
        Me.GroupBox5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox5.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.GroupBox5.Location = New System.Drawing.Point(138, 13)
        Me.GroupBox5.Margin = New System.Windows.Forms.Padding(10)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(383, 2)
        Me.GroupBox5.TabIndex = 1
        Me.GroupBox5.TabStop = False
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label8.Location = New System.Drawing.Point(10, 7)
        Me.Label8.Margin = New System.Windows.Forms.Padding(10, 10, 10, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(108, 14)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "Assign Hotkeys"
        '
        'dgvHotkeys
        '
        Me.dgvHotkeys.AllowUserToAddRows = False
        Me.dgvHotkeys.AllowUserToDeleteRows = False
        Me.dgvHotkeys.AllowUserToResizeRows = False
        Me.dgvHotkeys.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.dgvHotkeys.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.dgvHotkeys.BackgroundColor = System.Drawing.Color.Honeydew
        Me.dgvHotkeys.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.Color.ForestGreen
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.Color.White
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.Color.DarkGreen
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvHotkeys.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.dgvHotkeys.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.BackColor = System.Drawing.Color.Honeydew
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.Color.Honeydew
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvHotkeys.DefaultCellStyle = DataGridViewCellStyle5
        Me.dgvHotkeys.GridColor = System.Drawing.SystemColors.ControlText
        Me.dgvHotkeys.Location = New System.Drawing.Point(13, 62)
        Me.dgvHotkeys.MultiSelect = False
        Me.dgvHotkeys.Name = "dgvHotkeys"
        Me.dgvHotkeys.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.Single
        Me.dgvHotkeys.RowHeadersVisible = False
        DataGridViewCellStyle6.BackColor = System.Drawing.Color.Azure
        Me.dgvHotkeys.RowsDefaultCellStyle = DataGridViewCellStyle6
        Me.dgvHotkeys.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.dgvHotkeys.ShowCellErrors = False
        Me.dgvHotkeys.ShowCellToolTips = False
        Me.dgvHotkeys.ShowEditingIcon = False
        Me.dgvHotkeys.ShowRowErrors = False
        Me.dgvHotkeys.Size = New System.Drawing.Size(204, 128)
        Me.dgvHotkeys.TabIndex = 3
        Me.dgvHotkeys.VirtualMode = True
        '
        'tabDebug
        '
        Me.tabDebug.BackColor = System.Drawing.Color.Beige
        Me.tabDebug.Controls.Add(Me.PictureBox4)
        Me.tabDebug.Controls.Add(Me.PictureBox3)
        Me.tabDebug.Controls.Add(Me.PictureBox2)
        Me.tabDebug.Controls.Add(Me.btnBrowse)
        Me.tabDebug.Controls.Add(Me.btnDelete)
        Me.tabDebug.Controls.Add(Me.txtPath)
        Me.tabDebug.Controls.Add(Me.Label6)
        Me.tabDebug.Controls.Add(Me.Label5)
        Me.tabDebug.Controls.Add(Me.cboLevel)
        Me.tabDebug.Controls.Add(Me.Label4)
        Me.tabDebug.Controls.Add(Me.GroupBox4)
        Me.tabDebug.Controls.Add(Me.Label3)
        Me.tabDebug.Controls.Add(Me.GroupBox3)
        Me.tabDebug.Controls.Add(Me.Label2)
        Me.tabDebug.Controls.Add(Me.GroupBox1)
        Me.tabDebug.Controls.Add(Me.Label1)
        Me.tabDebug.Location = New System.Drawing.Point(4, 19)
        Me.tabDebug.Name = "tabDebug"
        Me.tabDebug.Size = New System.Drawing.Size(551, 260)
        Me.tabDebug.TabIndex = 3
        Me.tabDebug.Text = "Debug"
        Me.tabDebug.UseVisualStyleBackColor = True
        '
        'PictureBox4
        '
        Me.PictureBox4.Image = My.Resources.Resources.Trash
        Me.PictureBox4.Location = New System.Drawing.Point(29, 153)
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox4.TabIndex = 15
        Me.PictureBox4.TabStop = False
        '
        'PictureBox3
        '
        Me.PictureBox3.Image = My.Resources.Resources.Folder
        Me.PictureBox3.Location = New System.Drawing.Point(29, 89)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox3.TabIndex = 14
        Me.PictureBox3.TabStop = False
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = My.Resources.Resources.Level
        Me.PictureBox2.Location = New System.Drawing.Point(29, 27)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox2.TabIndex = 13
        Me.PictureBox2.TabStop = False
        '
        'btnBrowse
        '
        Me.btnBrowse.BackColor = System.Drawing.Color.Transparent
        Me.btnBrowse.BackgroundImage = My.Resources.Resources.OKBtn_Enabled
        Me.btnBrowse.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btnBrowse.DisabledBackground = My.Resources.Resources.OKBtn_Disabled
        Me.btnBrowse.DisabledColor = System.Drawing.Color.Black
        Me.btnBrowse.DisabledImage = Nothing
        Me.btnBrowse.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Bold)
        Me.btnBrowse.HoverBackground = My.Resources.Resources.OKBtn_Enabled_Hover
        Me.btnBrowse.HoverColor = System.Drawing.Color.Black
        Me.btnBrowse.HoverImage = Nothing
        Me.btnBrowse.Image = Nothing
        Me.btnBrowse.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnBrowse.Location = New System.Drawing.Point(381, 105)
        Me.btnBrowse.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.btnBrowse.MaximumSize = New System.Drawing.Size(84, 24)
        Me.btnBrowse.MinimumSize = New System.Drawing.Size(84, 24)
        Me.btnBrowse.Name = "btnBrowse"
        Me.btnBrowse.PressedBackground = My.Resources.Resources.OKBtn_Enabled_Pressed
        Me.btnBrowse.PressedColor = System.Drawing.Color.Black
        Me.btnBrowse.PressedImage = Nothing
        Me.btnBrowse.Size = New System.Drawing.Size(84, 24)
        Me.btnBrowse.TabIndex = 8
        Me.btnBrowse.Text = "&Browse"
        Me.btnBrowse.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnBrowse.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        '
        'btnDelete
        '
        Me.btnDelete.BackColor = System.Drawing.Color.Transparent
        Me.btnDelete.BackgroundImage = My.Resources.Resources.CancelBtn_Enabled
        Me.btnDelete.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btnDelete.DisabledBackground = My.Resources.Resources.CancelBtn_Disabled
        Me.btnDelete.DisabledColor = System.Drawing.Color.Black
        Me.btnDelete.DisabledImage = Nothing
        Me.btnDelete.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Bold)
        Me.btnDelete.HoverBackground = My.Resources.Resources.CancelBtn_Enabled_Hover
        Me.btnDelete.HoverColor = System.Drawing.Color.Black
        Me.btnDelete.HoverImage = Nothing
        Me.btnDelete.Image = Nothing
        Me.btnDelete.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDelete.Location = New System.Drawing.Point(381, 170)
        Me.btnDelete.Margin = New System.Windows.Forms.Padding(3, 3, 3, 10)
        Me.btnDelete.MaximumSize = New System.Drawing.Size(84, 24)
        Me.btnDelete.MinimumSize = New System.Drawing.Size(84, 24)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.PressedBackground = My.Resources.Resources.CancelBtn_Enabled_Pressed
        Me.btnDelete.PressedColor = System.Drawing.Color.Black
        Me.btnDelete.PressedImage = Nothing
        Me.btnDelete.Size = New System.Drawing.Size(84, 24)
        Me.btnDelete.TabIndex = 12
        Me.btnDelete.Text = "&Delete"
        Me.btnDelete.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnDelete.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        '
        'txtPath
        '
        Me.txtPath.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtPath.Font = New System.Drawing.Font("Verdana", 9.0!)
        Me.txtPath.Location = New System.Drawing.Point(229, 106)
        Me.txtPath.Name = "txtPath"
        Me.txtPath.Size = New System.Drawing.Size(140, 22)
        Me.txtPath.TabIndex = 7
        Me.txtPath.Text = "C:\temp"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Verdana", 8.0!)
        Me.Label6.Location = New System.Drawing.Point(104, 147)
        Me.Label6.Margin = New System.Windows.Forms.Padding(3)
        Me.Label6.MaximumSize = New System.Drawing.Size(300, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(281, 26)
        Me.Label6.TabIndex = 11
        Me.Label6.Text = "Delete log files. Log files are also automatically deleted 30 days after creatio" & _
            "n"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Verdana", 8.0!)
        Me.Label5.Location = New System.Drawing.Point(104, 83)
        Me.Label5.Margin = New System.Windows.Forms.Padding(3)
        Me.Label5.MaximumSize = New System.Drawing.Size(300, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(244, 13)
        Me.Label5.TabIndex = 6
        Me.Label5.Text = "Choose the folder to store debug log files"
        '
        'cboLevel
        '
        Me.cboLevel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cboLevel.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.cboLevel.FormattingEnabled = True
        Me.cboLevel.Items.AddRange(New Object() {"0", "1", "2", "3", "4", "5"})
        Me.cboLevel.Location = New System.Drawing.Point(321, 44)
        Me.cboLevel.Name = "cboLevel"
        Me.cboLevel.Size = New System.Drawing.Size(144, 21)
        Me.cboLevel.TabIndex = 3
        Me.cboLevel.Text = "1"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Verdana", 8.0!)
        Me.Label4.Location = New System.Drawing.Point(104, 21)
        Me.Label4.Margin = New System.Windows.Forms.Padding(3)
        Me.Label4.MaximumSize = New System.Drawing.Size(300, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(299, 26)
        Me.Label4.TabIndex = 2
        Me.Label4.Text = "Set the detail level of debug logs. Note that higher detail means more disk stora" & _
            "ge"
        '
        'GroupBox4
        '
        Me.GroupBox4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox4.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.GroupBox4.Location = New System.Drawing.Point(107, 78)
        Me.GroupBox4.Margin = New System.Windows.Forms.Padding(0)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(414, 2)
        Me.GroupBox4.TabIndex = 5
        Me.GroupBox4.TabStop = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label3.Location = New System.Drawing.Point(10, 72)
        Me.Label3.Margin = New System.Windows.Forms.Padding(10, 0, 10, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(77, 14)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Log Folder"
        '
        'GroupBox3
        '
        Me.GroupBox3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox3.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.GroupBox3.Location = New System.Drawing.Point(107, 142)
        Me.GroupBox3.Margin = New System.Windows.Forms.Padding(0, 10, 0, 0)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(414, 2)
        Me.GroupBox3.TabIndex = 10
        Me.GroupBox3.TabStop = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label2.Location = New System.Drawing.Point(10, 136)
        Me.Label2.Margin = New System.Windows.Forms.Padding(10, 10, 10, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(85, 14)
        Me.Label2.TabIndex = 9
        Me.Label2.Text = "Delete Logs"
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.GroupBox1.Location = New System.Drawing.Point(107, 16)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(10)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(414, 2)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label1.Location = New System.Drawing.Point(10, 10)
        Me.Label1.Margin = New System.Windows.Forms.Padding(10, 10, 10, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(71, 14)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Log Level"
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.Color.Lavender
        Me.TabPage1.Controls.Add(Me.LblGMSet)
        Me.TabPage1.Controls.Add(Me.LblCIM)
        Me.TabPage1.Controls.Add(Me.PictureBox11)
        Me.TabPage1.Controls.Add(Me.BtnBrowseExe)
        Me.TabPage1.Controls.Add(Me.GroupBox14)
        Me.TabPage1.Controls.Add(Me.GroupBox15)
        Me.TabPage1.Controls.Add(Me.TextBoxExe)
        Me.TabPage1.Controls.Add(Me.TextBoxIni)
        Me.TabPage1.Controls.Add(Me.TextBoxPwd)
        Me.TabPage1.Controls.Add(Me.TextBoxID)
        Me.TabPage1.Controls.Add(Me.LblExe)
        Me.TabPage1.Controls.Add(Me.BtnBrowseIni)
        Me.TabPage1.Controls.Add(Me.LblIni)
        Me.TabPage1.Controls.Add(Me.LblPW)
        Me.TabPage1.Controls.Add(Me.LblID)
        Me.TabPage1.Controls.Add(Me.cboSelectCIM)
        Me.TabPage1.Controls.Add(Me.LblSetCIM)
        Me.TabPage1.Location = New System.Drawing.Point(4, 19)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(551, 260)
        Me.TabPage1.TabIndex = 4
        Me.TabPage1.Text = "CIM"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'LblGMSet
        '
        Me.LblGMSet.AutoSize = True
        Me.LblGMSet.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblGMSet.Location = New System.Drawing.Point(150, 76)
        Me.LblGMSet.Name = "LblGMSet"
        Me.LblGMSet.Size = New System.Drawing.Size(126, 14)
        Me.LblGMSet.TabIndex = 5
        Me.LblGMSet.Text = "GoldMine Settings"
        '
        'LblCIM
        '
        Me.LblCIM.AutoSize = True
        Me.LblCIM.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblCIM.Location = New System.Drawing.Point(16, 7)
        Me.LblCIM.Name = "LblCIM"
        Me.LblCIM.Size = New System.Drawing.Size(91, 14)
        Me.LblCIM.TabIndex = 0
        Me.LblCIM.Text = "CIM Settings"
        '
        'PictureBox11
        '
        Me.PictureBox11.Image = My.Resources.Resources.Agent
        Me.PictureBox11.Location = New System.Drawing.Point(51, 37)
        Me.PictureBox11.Name = "PictureBox11"
        Me.PictureBox11.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox11.TabIndex = 14
        Me.PictureBox11.TabStop = False
        '
        'BtnBrowseExe
        '
        Me.BtnBrowseExe.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnBrowseExe.BackColor = System.Drawing.Color.Transparent
        Me.BtnBrowseExe.BackgroundImage = My.Resources.Resources.OKBtn_Enabled
        Me.BtnBrowseExe.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtnBrowseExe.DisabledBackground = My.Resources.Resources.OKBtn_Disabled
        Me.BtnBrowseExe.DisabledColor = System.Drawing.Color.DimGray
        Me.BtnBrowseExe.DisabledImage = Nothing
        Me.BtnBrowseExe.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnBrowseExe.HoverBackground = My.Resources.Resources.OKBtn_Enabled_Hover
        Me.BtnBrowseExe.HoverColor = System.Drawing.Color.MediumBlue
        Me.BtnBrowseExe.HoverImage = Nothing
        Me.BtnBrowseExe.Image = Nothing
        Me.BtnBrowseExe.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnBrowseExe.Location = New System.Drawing.Point(435, 193)
        Me.BtnBrowseExe.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.BtnBrowseExe.MaximumSize = New System.Drawing.Size(84, 24)
        Me.BtnBrowseExe.MinimumSize = New System.Drawing.Size(84, 24)
        Me.BtnBrowseExe.Name = "BtnBrowseExe"
        Me.BtnBrowseExe.PressedBackground = My.Resources.Resources.OKBtn_Enabled_Pressed
        Me.BtnBrowseExe.PressedColor = System.Drawing.Color.WhiteSmoke
        Me.BtnBrowseExe.PressedImage = Nothing
        Me.BtnBrowseExe.Size = New System.Drawing.Size(84, 24)
        Me.BtnBrowseExe.TabIndex = 15
        Me.BtnBrowseExe.Text = "&Browse"
        Me.BtnBrowseExe.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnBrowseExe.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        '
        'GroupBox14
        '
        Me.GroupBox14.BackColor = System.Drawing.Color.Lavender
        Me.GroupBox14.Location = New System.Drawing.Point(150, 16)
        Me.GroupBox14.Margin = New System.Windows.Forms.Padding(10)
        Me.GroupBox14.Name = "GroupBox14"
        Me.GroupBox14.Size = New System.Drawing.Size(306, 2)
        Me.GroupBox14.TabIndex = 1
        Me.GroupBox14.TabStop = False
        '
        'GroupBox15
        '
        Me.GroupBox15.BackColor = System.Drawing.Color.Lavender
        Me.GroupBox15.Location = New System.Drawing.Point(150, 67)
        Me.GroupBox15.Margin = New System.Windows.Forms.Padding(10)
        Me.GroupBox15.Name = "GroupBox15"
        Me.GroupBox15.Size = New System.Drawing.Size(304, 2)
        Me.GroupBox15.TabIndex = 4
        Me.GroupBox15.TabStop = False
        '
        'TextBoxExe
        '
        Me.TextBoxExe.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBoxExe.Location = New System.Drawing.Point(253, 193)
        Me.TextBoxExe.Name = "TextBoxExe"
        Me.TextBoxExe.Size = New System.Drawing.Size(100, 20)
        Me.TextBoxExe.TabIndex = 14
        '
        'TextBoxIni
        '
        Me.TextBoxIni.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBoxIni.Location = New System.Drawing.Point(253, 163)
        Me.TextBoxIni.Name = "TextBoxIni"
        Me.TextBoxIni.Size = New System.Drawing.Size(100, 20)
        Me.TextBoxIni.TabIndex = 11
        '
        'TextBoxPwd
        '
        Me.TextBoxPwd.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBoxPwd.Location = New System.Drawing.Point(253, 132)
        Me.TextBoxPwd.Name = "TextBoxPwd"
        Me.TextBoxPwd.Size = New System.Drawing.Size(100, 20)
        Me.TextBoxPwd.TabIndex = 9
        Me.TextBoxPwd.UseSystemPasswordChar = True
        '
        'TextBoxID
        '
        Me.TextBoxID.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBoxID.Location = New System.Drawing.Point(253, 102)
        Me.TextBoxID.Name = "TextBoxID"
        Me.TextBoxID.Size = New System.Drawing.Size(100, 20)
        Me.TextBoxID.TabIndex = 7
        '
        'LblExe
        '
        Me.LblExe.AutoSize = True
        Me.LblExe.BackColor = System.Drawing.Color.Lavender
        Me.LblExe.Location = New System.Drawing.Point(202, 193)
        Me.LblExe.Name = "LblExe"
        Me.LblExe.Size = New System.Drawing.Size(31, 13)
        Me.LblExe.TabIndex = 13
        Me.LblExe.Text = "Exe :"
        '
        'BtnBrowseIni
        '
        Me.BtnBrowseIni.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnBrowseIni.BackColor = System.Drawing.Color.Transparent
        Me.BtnBrowseIni.BackgroundImage = My.Resources.Resources.OKBtn_Enabled
        Me.BtnBrowseIni.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtnBrowseIni.DisabledBackground = My.Resources.Resources.OKBtn_Disabled
        Me.BtnBrowseIni.DisabledColor = System.Drawing.Color.DimGray
        Me.BtnBrowseIni.DisabledImage = Nothing
        Me.BtnBrowseIni.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnBrowseIni.HoverBackground = My.Resources.Resources.OKBtn_Enabled_Hover
        Me.BtnBrowseIni.HoverColor = System.Drawing.Color.MediumBlue
        Me.BtnBrowseIni.HoverImage = Nothing
        Me.BtnBrowseIni.Image = Nothing
        Me.BtnBrowseIni.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnBrowseIni.Location = New System.Drawing.Point(435, 162)
        Me.BtnBrowseIni.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.BtnBrowseIni.MaximumSize = New System.Drawing.Size(84, 24)
        Me.BtnBrowseIni.MinimumSize = New System.Drawing.Size(84, 24)
        Me.BtnBrowseIni.Name = "BtnBrowseIni"
        Me.BtnBrowseIni.PressedBackground = My.Resources.Resources.OKBtn_Enabled_Pressed
        Me.BtnBrowseIni.PressedColor = System.Drawing.Color.WhiteSmoke
        Me.BtnBrowseIni.PressedImage = Nothing
        Me.BtnBrowseIni.Size = New System.Drawing.Size(84, 24)
        Me.BtnBrowseIni.TabIndex = 12
        Me.BtnBrowseIni.Text = "&Browse"
        Me.BtnBrowseIni.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnBrowseIni.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        '
        'LblIni
        '
        Me.LblIni.AutoSize = True
        Me.LblIni.BackColor = System.Drawing.Color.Lavender
        Me.LblIni.Location = New System.Drawing.Point(209, 163)
        Me.LblIni.Name = "LblIni"
        Me.LblIni.Size = New System.Drawing.Size(24, 13)
        Me.LblIni.TabIndex = 10
        Me.LblIni.Text = "Ini :"
        '
        'LblPW
        '
        Me.LblPW.AutoSize = True
        Me.LblPW.BackColor = System.Drawing.Color.Lavender
        Me.LblPW.Location = New System.Drawing.Point(174, 132)
        Me.LblPW.Name = "LblPW"
        Me.LblPW.Size = New System.Drawing.Size(59, 13)
        Me.LblPW.TabIndex = 8
        Me.LblPW.Text = "Password :"
        '
        'LblID
        '
        Me.LblID.AutoSize = True
        Me.LblID.BackColor = System.Drawing.Color.Lavender
        Me.LblID.Location = New System.Drawing.Point(210, 102)
        Me.LblID.Name = "LblID"
        Me.LblID.Size = New System.Drawing.Size(24, 13)
        Me.LblID.TabIndex = 6
        Me.LblID.Text = "ID :"
        '
        'cboSelectCIM
        '
        Me.cboSelectCIM.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cboSelectCIM.FormattingEnabled = True
        Me.cboSelectCIM.Items.AddRange(New Object() {"None", "Outlook", "GoldMine", "ACT"})
        Me.cboSelectCIM.Location = New System.Drawing.Point(293, 31)
        Me.cboSelectCIM.Name = "cboSelectCIM"
        Me.cboSelectCIM.Size = New System.Drawing.Size(121, 21)
        Me.cboSelectCIM.TabIndex = 3
        '
        'LblSetCIM
        '
        Me.LblSetCIM.AutoSize = True
        Me.LblSetCIM.BackColor = System.Drawing.Color.Lavender
        Me.LblSetCIM.Location = New System.Drawing.Point(183, 31)
        Me.LblSetCIM.Name = "LblSetCIM"
        Me.LblSetCIM.Size = New System.Drawing.Size(51, 13)
        Me.LblSetCIM.TabIndex = 2
        Me.LblSetCIM.Text = "Set CIM :"
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.Location = New System.Drawing.Point(5, 332)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(564, 2)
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
        Me.PictureBox1.Size = New System.Drawing.Size(607, 49)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 22
        Me.PictureBox1.TabStop = False
        '
        'fbdPath
        '
        Me.fbdPath.Description = "Choose the folder to store debug log files"
        Me.fbdPath.SelectedPath = "C:\temp"
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'btnClose
        '
        Me.btnClose.BackColor = System.Drawing.Color.Transparent
        Me.btnClose.BackgroundImage = My.Resources.Resources.CloseOnly_Enabled
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.DisabledBackground = My.Resources.Resources.CloseOnly_Disabled
        Me.btnClose.DisabledColor = System.Drawing.Color.Black
        Me.btnClose.DisabledImage = Nothing
        Me.btnClose.HoverBackground = My.Resources.Resources.CloseOnly_Enabled_Hover
        Me.btnClose.HoverColor = System.Drawing.Color.Black
        Me.btnClose.HoverImage = Nothing
        Me.btnClose.Image = Nothing
        Me.btnClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.Location = New System.Drawing.Point(555, 1)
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
        Me.btnOK.Location = New System.Drawing.Point(252, 339)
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
        'dlgOptions
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources.Bottom_Img_Tile
        Me.ClientSize = New System.Drawing.Size(573, 365)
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
        Me.MaximumSize = New System.Drawing.Size(579, 371)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(579, 371)
        Me.Name = "dlgOptions"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        CType(Me.btnSystem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picTitleBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlPlatform.ResumeLayout(False)
        Me.vstType.ResumeLayout(False)
        Me.tabGeneral.ResumeLayout(False)
        Me.tabGeneral.PerformLayout()
        CType(Me.PictureBox10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox7, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabScreen.ResumeLayout(False)
        Me.tabScreen.PerformLayout()
        Me.GroupBox17.ResumeLayout(False)
        Me.GroupBox17.PerformLayout()
        Me.GroupBox12.ResumeLayout(False)
        Me.GroupBox12.PerformLayout()
        Me.GroupBox11.ResumeLayout(False)
        CType(Me.dgvInfo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox9, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabWallboard.ResumeLayout(False)
        Me.tabWallboard.PerformLayout()
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabStats.ResumeLayout(False)
        Me.TabStats.PerformLayout()
        CType(Me.PictureBox12, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabHotkey.ResumeLayout(False)
        Me.tabHotkey.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvHotkeys, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabDebug.ResumeLayout(False)
        Me.tabDebug.PerformLayout()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        CType(Me.PictureBox11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
