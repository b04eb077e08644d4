<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgScreenPop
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
        Me.gbxNotes = New System.Windows.Forms.GroupBox
        Me.txtNotes = New System.Windows.Forms.TextBox
        Me.gbxCustomer = New System.Windows.Forms.GroupBox
        Me.lblComp = New System.Windows.Forms.Label
        Me.trvCompList = New System.Windows.Forms.TreeView
        Me.lblCode = New System.Windows.Forms.Label
        Me.lblCustLvl = New System.Windows.Forms.Label
        Me.lblLevel = New System.Windows.Forms.Label
        Me.lblCustID = New System.Windows.Forms.Label
        Me.lblCustomer = New System.Windows.Forms.Label
        Me.lblCID = New System.Windows.Forms.Label
        Me.lblCaller = New System.Windows.Forms.Label
        Me.gbxBasic = New System.Windows.Forms.GroupBox
        Me.lblAnsweredAT = New System.Windows.Forms.Label
        Me.lblAnswered = New System.Windows.Forms.Label
        Me.lblArrivedAT = New System.Windows.Forms.Label
        Me.lblArrived = New System.Windows.Forms.Label
        Me.lblTransferredBY = New System.Windows.Forms.Label
        Me.lblTransfer = New System.Windows.Forms.Label
        Me.lblCallType = New System.Windows.Forms.Label
        Me.lblType = New System.Windows.Forms.Label
        Me.lblDID = New System.Windows.Forms.Label
        Me.lblNumber = New System.Windows.Forms.Label
        Me.lblDIDName = New System.Windows.Forms.Label
        Me.lblName = New System.Windows.Forms.Label
        Me.lblSplit = New System.Windows.Forms.Label
        Me.lblIncoming = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.btnAnswer = New ImageButton
        Me.btnClose = New ImageButton
        Me.btnCancel = New ImageButton
        Me.btnSave = New ImageButton
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.mnuAnswer = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuDisconnect = New System.Windows.Forms.ToolStripMenuItem
        CType(Me.btnSystem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picTitleBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlPlatform.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.gbxNotes.SuspendLayout()
        Me.gbxCustomer.SuspendLayout()
        Me.gbxBasic.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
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
        Me.lblTitle.Size = New System.Drawing.Size(509, 20)
        Me.lblTitle.TabIndex = 16
        Me.lblTitle.Text = "Caller Information"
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
        Me.picTitleBar.Location = New System.Drawing.Point(0, 24)
        Me.picTitleBar.Name = "picTitleBar"
        Me.picTitleBar.Size = New System.Drawing.Size(535, 22)
        Me.picTitleBar.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picTitleBar.TabIndex = 14
        Me.picTitleBar.TabStop = False
        '
        'pnlPlatform
        '
        Me.pnlPlatform.AutoSize = True
        Me.pnlPlatform.BackColor = System.Drawing.Color.FromArgb(CType(CType(233, Byte), Integer), CType(CType(233, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.pnlPlatform.Controls.Add(Me.GroupBox1)
        Me.pnlPlatform.ForeColor = System.Drawing.SystemColors.ControlText
        Me.pnlPlatform.Location = New System.Drawing.Point(1, 27)
        Me.pnlPlatform.Margin = New System.Windows.Forms.Padding(5)
        Me.pnlPlatform.Name = "pnlPlatform"
        Me.pnlPlatform.Padding = New System.Windows.Forms.Padding(5, 5, 0, 5)
        Me.pnlPlatform.Size = New System.Drawing.Size(533, 323)
        Me.pnlPlatform.TabIndex = 20
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.GroupBox1.Controls.Add(Me.gbxNotes)
        Me.GroupBox1.Controls.Add(Me.gbxCustomer)
        Me.GroupBox1.Controls.Add(Me.gbxBasic)
        Me.GroupBox1.Location = New System.Drawing.Point(6, 8)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(5, 5, 0, 5)
        Me.GroupBox1.Size = New System.Drawing.Size(522, 306)
        Me.GroupBox1.TabIndex = 25
        Me.GroupBox1.TabStop = False
        '
        'gbxNotes
        '
        Me.gbxNotes.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbxNotes.Controls.Add(Me.txtNotes)
        Me.gbxNotes.Location = New System.Drawing.Point(9, 209)
        Me.gbxNotes.MaximumSize = New System.Drawing.Size(520, 90)
        Me.gbxNotes.MinimumSize = New System.Drawing.Size(474, 90)
        Me.gbxNotes.Name = "gbxNotes"
        Me.gbxNotes.Padding = New System.Windows.Forms.Padding(5)
        Me.gbxNotes.Size = New System.Drawing.Size(505, 90)
        Me.gbxNotes.TabIndex = 32
        Me.gbxNotes.TabStop = False
        Me.gbxNotes.Text = "Call Notes"
        '
        'txtNotes
        '
        Me.txtNotes.AcceptsReturn = True
        Me.txtNotes.AcceptsTab = True
        Me.txtNotes.BackColor = System.Drawing.Color.White
        Me.txtNotes.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtNotes.Location = New System.Drawing.Point(10, 23)
        Me.txtNotes.Margin = New System.Windows.Forms.Padding(5)
        Me.txtNotes.Multiline = True
        Me.txtNotes.Name = "txtNotes"
        Me.txtNotes.Size = New System.Drawing.Size(481, 57)
        Me.txtNotes.TabIndex = 29
        '
        'gbxCustomer
        '
        Me.gbxCustomer.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.gbxCustomer.Controls.Add(Me.lblComp)
        Me.gbxCustomer.Controls.Add(Me.trvCompList)
        Me.gbxCustomer.Controls.Add(Me.lblCode)
        Me.gbxCustomer.Controls.Add(Me.lblCustLvl)
        Me.gbxCustomer.Controls.Add(Me.lblLevel)
        Me.gbxCustomer.Controls.Add(Me.lblCustID)
        Me.gbxCustomer.Controls.Add(Me.lblCustomer)
        Me.gbxCustomer.Controls.Add(Me.lblCID)
        Me.gbxCustomer.Controls.Add(Me.lblCaller)
        Me.gbxCustomer.Location = New System.Drawing.Point(253, 13)
        Me.gbxCustomer.MinimumSize = New System.Drawing.Size(240, 190)
        Me.gbxCustomer.Name = "gbxCustomer"
        Me.gbxCustomer.Size = New System.Drawing.Size(262, 190)
        Me.gbxCustomer.TabIndex = 31
        Me.gbxCustomer.TabStop = False
        Me.gbxCustomer.Text = "Customer Data"
        '
        'lblComp
        '
        Me.lblComp.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblComp.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblComp.Font = New System.Drawing.Font("Verdana", 7.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblComp.Location = New System.Drawing.Point(121, 82)
        Me.lblComp.Margin = New System.Windows.Forms.Padding(3)
        Me.lblComp.MaximumSize = New System.Drawing.Size(132, 15)
        Me.lblComp.MinimumSize = New System.Drawing.Size(132, 15)
        Me.lblComp.Name = "lblComp"
        Me.lblComp.Size = New System.Drawing.Size(132, 15)
        Me.lblComp.TabIndex = 30
        Me.lblComp.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'trvCompList
        '
        Me.trvCompList.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.trvCompList.BackColor = System.Drawing.Color.GhostWhite
        Me.trvCompList.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.trvCompList.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.trvCompList.FullRowSelect = True
        Me.trvCompList.HideSelection = False
        Me.trvCompList.LineColor = System.Drawing.Color.MediumSlateBlue
        Me.trvCompList.Location = New System.Drawing.Point(6, 100)
        Me.trvCompList.Margin = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.trvCompList.MaximumSize = New System.Drawing.Size(250, 84)
        Me.trvCompList.Name = "trvCompList"
        Me.trvCompList.Size = New System.Drawing.Size(250, 84)
        Me.trvCompList.TabIndex = 29
        '
        'lblCode
        '
        Me.lblCode.BackColor = System.Drawing.Color.Gainsboro
        Me.lblCode.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblCode.Location = New System.Drawing.Point(6, 79)
        Me.lblCode.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.lblCode.MaximumSize = New System.Drawing.Size(250, 21)
        Me.lblCode.MinimumSize = New System.Drawing.Size(228, 21)
        Me.lblCode.Name = "lblCode"
        Me.lblCode.Size = New System.Drawing.Size(250, 21)
        Me.lblCode.TabIndex = 28
        Me.lblCode.Text = "Completion Code:"
        Me.lblCode.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblCustLvl
        '
        Me.lblCustLvl.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblCustLvl.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblCustLvl.Font = New System.Drawing.Font("Verdana", 7.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCustLvl.Location = New System.Drawing.Point(121, 58)
        Me.lblCustLvl.Margin = New System.Windows.Forms.Padding(3)
        Me.lblCustLvl.Name = "lblCustLvl"
        Me.lblCustLvl.Size = New System.Drawing.Size(135, 15)
        Me.lblCustLvl.TabIndex = 27
        Me.lblCustLvl.Text = "VIP"
        Me.lblCustLvl.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblLevel
        '
        Me.lblLevel.AutoSize = True
        Me.lblLevel.BackColor = System.Drawing.Color.Transparent
        Me.lblLevel.Location = New System.Drawing.Point(7, 58)
        Me.lblLevel.Margin = New System.Windows.Forms.Padding(3)
        Me.lblLevel.Name = "lblLevel"
        Me.lblLevel.Size = New System.Drawing.Size(83, 13)
        Me.lblLevel.TabIndex = 26
        Me.lblLevel.Text = "Customer Level:"
        Me.lblLevel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblCustID
        '
        Me.lblCustID.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblCustID.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblCustID.Font = New System.Drawing.Font("Verdana", 7.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCustID.Location = New System.Drawing.Point(121, 37)
        Me.lblCustID.Margin = New System.Windows.Forms.Padding(3)
        Me.lblCustID.Name = "lblCustID"
        Me.lblCustID.Size = New System.Drawing.Size(135, 15)
        Me.lblCustID.TabIndex = 25
        Me.lblCustID.Text = "18161234"
        Me.lblCustID.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblCustomer
        '
        Me.lblCustomer.AutoSize = True
        Me.lblCustomer.BackColor = System.Drawing.Color.Transparent
        Me.lblCustomer.Location = New System.Drawing.Point(7, 37)
        Me.lblCustomer.Margin = New System.Windows.Forms.Padding(3)
        Me.lblCustomer.Name = "lblCustomer"
        Me.lblCustomer.Size = New System.Drawing.Size(68, 13)
        Me.lblCustomer.TabIndex = 24
        Me.lblCustomer.Text = "Customer ID:"
        Me.lblCustomer.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblCID
        '
        Me.lblCID.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblCID.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblCID.Font = New System.Drawing.Font("Verdana", 7.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCID.Location = New System.Drawing.Point(121, 16)
        Me.lblCID.Margin = New System.Windows.Forms.Padding(3)
        Me.lblCID.Name = "lblCID"
        Me.lblCID.Size = New System.Drawing.Size(135, 15)
        Me.lblCID.TabIndex = 23
        Me.lblCID.Text = "1 (555) 555-0100"
        Me.lblCID.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblCaller
        '
        Me.lblCaller.AutoSize = True
        Me.lblCaller.BackColor = System.Drawing.Color.Transparent
        Me.lblCaller.Location = New System.Drawing.Point(7, 16)
        Me.lblCaller.Margin = New System.Windows.Forms.Padding(3)
        Me.lblCaller.Name = "lblCaller"
        Me.lblCaller.Size = New System.Drawing.Size(50, 13)
        Me.lblCaller.TabIndex = 16
        Me.lblCaller.Text = "Caller ID:"
        Me.lblCaller.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'gbxBasic
        '
        Me.gbxBasic.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbxBasic.Controls.Add(Me.lblAnsweredAT)
        Me.gbxBasic.Controls.Add(Me.lblAnswered)
        Me.gbxBasic.Controls.Add(Me.lblArrivedAT)
        Me.gbxBasic.Controls.Add(Me.lblArrived)
        Me.gbxBasic.Controls.Add(Me.lblTransferredBY)
        Me.gbxBasic.Controls.Add(Me.lblTransfer)
        Me.gbxBasic.Controls.Add(Me.lblCallType)
        Me.gbxBasic.Controls.Add(Me.lblType)
        Me.gbxBasic.Controls.Add(Me.lblDID)
        Me.gbxBasic.Controls.Add(Me.lblNumber)
        Me.gbxBasic.Controls.Add(Me.lblDIDName)
        Me.gbxBasic.Controls.Add(Me.lblName)
        Me.gbxBasic.Controls.Add(Me.lblSplit)
        Me.gbxBasic.Controls.Add(Me.lblIncoming)
        Me.gbxBasic.Location = New System.Drawing.Point(11, 13)
        Me.gbxBasic.MaximumSize = New System.Drawing.Size(250, 190)
        Me.gbxBasic.MinimumSize = New System.Drawing.Size(228, 190)
        Me.gbxBasic.Name = "gbxBasic"
        Me.gbxBasic.Size = New System.Drawing.Size(244, 190)
        Me.gbxBasic.TabIndex = 30
        Me.gbxBasic.TabStop = False
        Me.gbxBasic.Text = "Basic Call Information"
        '
        'lblAnsweredAT
        '
        Me.lblAnsweredAT.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblAnsweredAT.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblAnsweredAT.Font = New System.Drawing.Font("Verdana", 7.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAnsweredAT.Location = New System.Drawing.Point(113, 142)
        Me.lblAnsweredAT.Margin = New System.Windows.Forms.Padding(3)
        Me.lblAnsweredAT.Name = "lblAnsweredAT"
        Me.lblAnsweredAT.Size = New System.Drawing.Size(122, 15)
        Me.lblAnsweredAT.TabIndex = 37
        Me.lblAnsweredAT.Text = "4:19:37 PM"
        Me.lblAnsweredAT.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblAnswered
        '
        Me.lblAnswered.AutoSize = True
        Me.lblAnswered.BackColor = System.Drawing.Color.Transparent
        Me.lblAnswered.Location = New System.Drawing.Point(6, 142)
        Me.lblAnswered.Margin = New System.Windows.Forms.Padding(3)
        Me.lblAnswered.Name = "lblAnswered"
        Me.lblAnswered.Size = New System.Drawing.Size(88, 13)
        Me.lblAnswered.TabIndex = 36
        Me.lblAnswered.Text = "Answered by me:"
        Me.lblAnswered.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblArrivedAT
        '
        Me.lblArrivedAT.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblArrivedAT.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblArrivedAT.Font = New System.Drawing.Font("Verdana", 7.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblArrivedAT.Location = New System.Drawing.Point(113, 121)
        Me.lblArrivedAT.Margin = New System.Windows.Forms.Padding(3)
        Me.lblArrivedAT.Name = "lblArrivedAT"
        Me.lblArrivedAT.Size = New System.Drawing.Size(122, 15)
        Me.lblArrivedAT.TabIndex = 35
        Me.lblArrivedAT.Text = "4:19:13 PM"
        Me.lblArrivedAT.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblArrived
        '
        Me.lblArrived.AutoSize = True
        Me.lblArrived.BackColor = System.Drawing.Color.Transparent
        Me.lblArrived.Location = New System.Drawing.Point(6, 121)
        Me.lblArrived.Margin = New System.Windows.Forms.Padding(3)
        Me.lblArrived.Name = "lblArrived"
        Me.lblArrived.Size = New System.Drawing.Size(72, 13)
        Me.lblArrived.TabIndex = 34
        Me.lblArrived.Text = "Arrived to me:"
        Me.lblArrived.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTransferredBY
        '
        Me.lblTransferredBY.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblTransferredBY.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTransferredBY.Font = New System.Drawing.Font("Verdana", 7.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTransferredBY.Location = New System.Drawing.Point(113, 16)
        Me.lblTransferredBY.Margin = New System.Windows.Forms.Padding(3)
        Me.lblTransferredBY.Name = "lblTransferredBY"
        Me.lblTransferredBY.Size = New System.Drawing.Size(122, 15)
        Me.lblTransferredBY.TabIndex = 33
        Me.lblTransferredBY.Text = "-"
        Me.lblTransferredBY.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblTransfer
        '
        Me.lblTransfer.AutoSize = True
        Me.lblTransfer.BackColor = System.Drawing.Color.Transparent
        Me.lblTransfer.Location = New System.Drawing.Point(6, 16)
        Me.lblTransfer.Margin = New System.Windows.Forms.Padding(3)
        Me.lblTransfer.Name = "lblTransfer"
        Me.lblTransfer.Size = New System.Drawing.Size(78, 13)
        Me.lblTransfer.TabIndex = 32
        Me.lblTransfer.Text = "Transferred by:"
        Me.lblTransfer.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblCallType
        '
        Me.lblCallType.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblCallType.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblCallType.Font = New System.Drawing.Font("Verdana", 7.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCallType.Location = New System.Drawing.Point(113, 79)
        Me.lblCallType.Margin = New System.Windows.Forms.Padding(3)
        Me.lblCallType.Name = "lblCallType"
        Me.lblCallType.Size = New System.Drawing.Size(122, 15)
        Me.lblCallType.TabIndex = 31
        Me.lblCallType.Text = "ACD Inbound"
        Me.lblCallType.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblType
        '
        Me.lblType.AutoSize = True
        Me.lblType.BackColor = System.Drawing.Color.Transparent
        Me.lblType.Location = New System.Drawing.Point(6, 79)
        Me.lblType.Margin = New System.Windows.Forms.Padding(3)
        Me.lblType.Name = "lblType"
        Me.lblType.Size = New System.Drawing.Size(54, 13)
        Me.lblType.TabIndex = 30
        Me.lblType.Text = "Call Type:"
        Me.lblType.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblDID
        '
        Me.lblDID.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblDID.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDID.Font = New System.Drawing.Font("Verdana", 7.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDID.Location = New System.Drawing.Point(113, 58)
        Me.lblDID.Margin = New System.Windows.Forms.Padding(3)
        Me.lblDID.Name = "lblDID"
        Me.lblDID.Size = New System.Drawing.Size(122, 15)
        Me.lblDID.TabIndex = 27
        Me.lblDID.Text = "5202"
        Me.lblDID.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblNumber
        '
        Me.lblNumber.AutoSize = True
        Me.lblNumber.BackColor = System.Drawing.Color.Transparent
        Me.lblNumber.Location = New System.Drawing.Point(6, 58)
        Me.lblNumber.Margin = New System.Windows.Forms.Padding(3)
        Me.lblNumber.Name = "lblNumber"
        Me.lblNumber.Size = New System.Drawing.Size(69, 13)
        Me.lblNumber.TabIndex = 26
        Me.lblNumber.Text = "DID Number:"
        Me.lblNumber.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblDIDName
        '
        Me.lblDIDName.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblDIDName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDIDName.Font = New System.Drawing.Font("Verdana", 7.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDIDName.Location = New System.Drawing.Point(113, 37)
        Me.lblDIDName.Margin = New System.Windows.Forms.Padding(3)
        Me.lblDIDName.Name = "lblDIDName"
        Me.lblDIDName.Size = New System.Drawing.Size(122, 15)
        Me.lblDIDName.TabIndex = 25
        Me.lblDIDName.Text = "Help Desk"
        Me.lblDIDName.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblName
        '
        Me.lblName.AutoSize = True
        Me.lblName.BackColor = System.Drawing.Color.Transparent
        Me.lblName.Location = New System.Drawing.Point(6, 37)
        Me.lblName.Margin = New System.Windows.Forms.Padding(3)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(60, 13)
        Me.lblName.TabIndex = 24
        Me.lblName.Text = "DID Name:"
        Me.lblName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSplit
        '
        Me.lblSplit.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblSplit.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSplit.Font = New System.Drawing.Font("Verdana", 7.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSplit.Location = New System.Drawing.Point(113, 100)
        Me.lblSplit.Margin = New System.Windows.Forms.Padding(3)
        Me.lblSplit.Name = "lblSplit"
        Me.lblSplit.Size = New System.Drawing.Size(122, 15)
        Me.lblSplit.TabIndex = 23
        Me.lblSplit.Text = "Tech Support"
        Me.lblSplit.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblIncoming
        '
        Me.lblIncoming.AutoSize = True
        Me.lblIncoming.BackColor = System.Drawing.Color.Transparent
        Me.lblIncoming.Location = New System.Drawing.Point(6, 100)
        Me.lblIncoming.Margin = New System.Windows.Forms.Padding(3)
        Me.lblIncoming.Name = "lblIncoming"
        Me.lblIncoming.Size = New System.Drawing.Size(45, 13)
        Me.lblIncoming.TabIndex = 16
        Me.lblIncoming.Text = "Call For:"
        Me.lblIncoming.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.Location = New System.Drawing.Point(6, 363)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(529, 2)
        Me.GroupBox2.TabIndex = 21
        Me.GroupBox2.TabStop = False
        '
        'btnAnswer
        '
        Me.btnAnswer.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAnswer.BackColor = System.Drawing.Color.Transparent
        Me.btnAnswer.BackgroundImage = My.Resources.Resources.EditBtn_Enabled
        Me.btnAnswer.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnAnswer.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btnAnswer.DisabledBackground = My.Resources.Resources.EditBtn_Disabled
        Me.btnAnswer.DisabledColor = System.Drawing.Color.DimGray
        Me.btnAnswer.DisabledImage = Nothing
        Me.btnAnswer.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAnswer.HoverBackground = My.Resources.Resources.EditBtn_Enabled_Hover
        Me.btnAnswer.HoverColor = System.Drawing.Color.MediumBlue
        Me.btnAnswer.HoverImage = Nothing
        Me.btnAnswer.Image = Nothing
        Me.btnAnswer.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAnswer.Location = New System.Drawing.Point(229, 370)
        Me.btnAnswer.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.btnAnswer.Name = "btnAnswer"
        Me.btnAnswer.PressedBackground = My.Resources.Resources.EditBtn_Enabled_Pressed
        Me.btnAnswer.PressedColor = System.Drawing.Color.WhiteSmoke
        Me.btnAnswer.PressedImage = Nothing
        Me.btnAnswer.Size = New System.Drawing.Size(95, 24)
        Me.btnAnswer.TabIndex = 24
        Me.btnAnswer.Text = "&Answer"
        Me.btnAnswer.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnAnswer.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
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
        Me.btnClose.Location = New System.Drawing.Point(519, 1)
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
        Me.btnCancel.Location = New System.Drawing.Point(441, 370)
        Me.btnCancel.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.PressedBackground = My.Resources.Resources.CancelBtn_Enabled_Pressed
        Me.btnCancel.PressedColor = System.Drawing.Color.WhiteSmoke
        Me.btnCancel.PressedImage = Nothing
        Me.btnCancel.Size = New System.Drawing.Size(84, 24)
        Me.btnCancel.TabIndex = 2
        Me.btnCancel.Text = "&Close"
        Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.BackColor = System.Drawing.Color.Transparent
        Me.btnSave.BackgroundImage = My.Resources.Resources.SaveBtn_Enabled
        Me.btnSave.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btnSave.DisabledBackground = My.Resources.Resources.SaveBtn_Disabled
        Me.btnSave.DisabledColor = System.Drawing.Color.DimGray
        Me.btnSave.DisabledImage = Nothing
        Me.btnSave.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSave.HoverBackground = My.Resources.Resources.SaveBtn_Enabled_Hover
        Me.btnSave.HoverColor = System.Drawing.Color.MediumBlue
        Me.btnSave.HoverImage = Nothing
        Me.btnSave.Image = Nothing
        Me.btnSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.Location = New System.Drawing.Point(341, 370)
        Me.btnSave.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.PressedBackground = My.Resources.Resources.SaveBtn_Enabled_Pressed
        Me.btnSave.PressedColor = System.Drawing.Color.WhiteSmoke
        Me.btnSave.PressedImage = Nothing
        Me.btnSave.Size = New System.Drawing.Size(84, 24)
        Me.btnSave.TabIndex = 1
        Me.btnSave.Text = "&Save"
        Me.btnSave.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnSave.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuAnswer, Me.mnuDisconnect})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(535, 24)
        Me.MenuStrip1.TabIndex = 25
        Me.MenuStrip1.Text = "MenuStrip1"
        Me.MenuStrip1.Visible = False
        '
        'mnuAnswer
        '
        Me.mnuAnswer.Name = "mnuAnswer"
        Me.mnuAnswer.Size = New System.Drawing.Size(115, 20)
        Me.mnuAnswer.Text = "ToolStripMenuItem1"
        '
        'mnuDisconnect
        '
        Me.mnuDisconnect.Name = "mnuDisconnect"
        Me.mnuDisconnect.Size = New System.Drawing.Size(115, 20)
        Me.mnuDisconnect.Text = "ToolStripMenuItem1"
        '
        'dlgScreenPop
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources.Bottom_Img_Tile
        Me.ClientSize = New System.Drawing.Size(535, 395)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnAnswer)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.pnlPlatform)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.lblTitle)
        Me.Controls.Add(Me.btnSystem)
        Me.Controls.Add(Me.picTitleBar)
        Me.Controls.Add(Me.MenuStrip1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(541, 425)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(541, 401)
        Me.Name = "dlgScreenPop"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        CType(Me.btnSystem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picTitleBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlPlatform.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.gbxNotes.ResumeLayout(False)
        Me.gbxNotes.PerformLayout()
        Me.gbxCustomer.ResumeLayout(False)
        Me.gbxCustomer.PerformLayout()
        Me.gbxBasic.ResumeLayout(False)
        Me.gbxBasic.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents btnSystem As System.Windows.Forms.PictureBox
    Friend WithEvents picTitleBar As System.Windows.Forms.PictureBox
    Friend WithEvents pnlPlatform As System.Windows.Forms.Panel
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Public WithEvents btnSave As ImageButton
    Public WithEvents btnCancel As ImageButton
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btnClose As ImageButton
    Friend WithEvents gbxBasic As System.Windows.Forms.GroupBox
    Friend WithEvents lblDID As System.Windows.Forms.Label
    Friend WithEvents lblNumber As System.Windows.Forms.Label
    Friend WithEvents lblDIDName As System.Windows.Forms.Label
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents lblSplit As System.Windows.Forms.Label
    Friend WithEvents lblIncoming As System.Windows.Forms.Label
    Friend WithEvents gbxCustomer As System.Windows.Forms.GroupBox
    Friend WithEvents txtNotes As System.Windows.Forms.TextBox
    Friend WithEvents lblCode As System.Windows.Forms.Label
    Friend WithEvents lblCustLvl As System.Windows.Forms.Label
    Friend WithEvents lblLevel As System.Windows.Forms.Label
    Friend WithEvents lblCustID As System.Windows.Forms.Label
    Friend WithEvents lblCustomer As System.Windows.Forms.Label
    Friend WithEvents lblCID As System.Windows.Forms.Label
    Friend WithEvents lblCaller As System.Windows.Forms.Label
    Friend WithEvents lblAnsweredAT As System.Windows.Forms.Label
    Friend WithEvents lblAnswered As System.Windows.Forms.Label
    Friend WithEvents lblArrivedAT As System.Windows.Forms.Label
    Friend WithEvents lblArrived As System.Windows.Forms.Label
    Friend WithEvents lblTransferredBY As System.Windows.Forms.Label
    Friend WithEvents lblTransfer As System.Windows.Forms.Label
    Friend WithEvents lblCallType As System.Windows.Forms.Label
    Friend WithEvents lblType As System.Windows.Forms.Label
    Friend WithEvents gbxNotes As System.Windows.Forms.GroupBox
    Friend WithEvents lblComp As System.Windows.Forms.Label
    Friend WithEvents trvCompList As System.Windows.Forms.TreeView
    Friend WithEvents btnAnswer As ImageButton
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents mnuAnswer As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDisconnect As System.Windows.Forms.ToolStripMenuItem

End Class
