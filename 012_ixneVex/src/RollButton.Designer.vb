<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RollButton
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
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
    <DebuggerStepThrough()> _
Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.lblSplit = New System.Windows.Forms.Label
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ToolTip2 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ToolTip3 = New System.Windows.Forms.ToolTip(Me.components)
        Me.picFrontLayer = New System.Windows.Forms.PictureBox
        Me.picBackLayer = New System.Windows.Forms.PictureBox
        CType(Me.picFrontLayer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picBackLayer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblSplit
        '
        Me.lblSplit.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblSplit.AutoEllipsis = True
        Me.lblSplit.BackColor = System.Drawing.Color.Transparent
        Me.lblSplit.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.lblSplit.Location = New System.Drawing.Point(0, 33)
        Me.lblSplit.Margin = New System.Windows.Forms.Padding(0)
        Me.lblSplit.Name = "lblSplit"
        Me.lblSplit.Size = New System.Drawing.Size(51, 27)
        Me.lblSplit.TabIndex = 0
        Me.lblSplit.Text = "Label 1"
        Me.lblSplit.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblSplit.UseMnemonic = False
        '
        'ToolTip1
        '
        Me.ToolTip1.AutoPopDelay = 5000
        Me.ToolTip1.InitialDelay = 0
        Me.ToolTip1.ReshowDelay = 100
        Me.ToolTip1.ShowAlways = True
        '
        'ToolTip2
        '
        Me.ToolTip2.AutoPopDelay = 5000
        Me.ToolTip2.InitialDelay = 0
        Me.ToolTip2.ReshowDelay = 100
        Me.ToolTip2.ShowAlways = True
        '
        'ToolTip3
        '
        Me.ToolTip3.AutoPopDelay = 5000
        Me.ToolTip3.InitialDelay = 0
        Me.ToolTip3.ReshowDelay = 100
        Me.ToolTip3.ShowAlways = True
        '
        'picFrontLayer
        '
        Me.picFrontLayer.Location = New System.Drawing.Point(0, 0)
        Me.picFrontLayer.Margin = New System.Windows.Forms.Padding(0)
        Me.picFrontLayer.Name = "picFrontLayer"
        Me.picFrontLayer.Size = New System.Drawing.Size(51, 32)
        Me.picFrontLayer.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picFrontLayer.TabIndex = 2
        Me.picFrontLayer.TabStop = False
        '
        'picBackLayer
        '
        Me.picBackLayer.Location = New System.Drawing.Point(0, 0)
        Me.picBackLayer.Margin = New System.Windows.Forms.Padding(0)
        Me.picBackLayer.Name = "picBackLayer"
        Me.picBackLayer.Size = New System.Drawing.Size(51, 32)
        Me.picBackLayer.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picBackLayer.TabIndex = 1
        Me.picBackLayer.TabStop = False
        '
        'RollButton
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.picFrontLayer)
        Me.Controls.Add(Me.picBackLayer)
        Me.Controls.Add(Me.lblSplit)
        Me.Name = "RollButton"
        Me.Size = New System.Drawing.Size(51, 60)
        CType(Me.picFrontLayer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picBackLayer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents lblSplit As System.Windows.Forms.Label
    Friend WithEvents picBackLayer As System.Windows.Forms.PictureBox
    Friend WithEvents picFrontLayer As System.Windows.Forms.PictureBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents ToolTip2 As System.Windows.Forms.ToolTip
    Friend WithEvents ToolTip3 As System.Windows.Forms.ToolTip
End Class
