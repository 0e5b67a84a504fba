Namespace AzTool
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTipDialog
    Inherits System.Windows.Forms.Form

    'Form 重写 Dispose，以清理组件列表。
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

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。  
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTipDialog))
        Me.btnRetry = New System.Windows.Forms.Button()
        Me.btnNo = New System.Windows.Forms.Button()
        Me.btnYes = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnHelp = New System.Windows.Forms.Button()
        Me.picTip = New System.Windows.Forms.PictureBox()
        Me.lblSummarize = New System.Windows.Forms.Label()
        Me.imgTip = New System.Windows.Forms.ImageList(Me.components)
        Me.btnContinue = New System.Windows.Forms.Button()
        Me.btnIgnore = New System.Windows.Forms.Button()
        Me.btnAbort = New System.Windows.Forms.Button()
        Me.rtxDescription = New System.Windows.Forms.RichTextBox()
        CType(Me.picTip, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnRetry
        '
        Me.btnRetry.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnRetry.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnRetry.Location = New System.Drawing.Point(309, 195)
        Me.btnRetry.Name = "btnRetry"
        Me.btnRetry.Size = New System.Drawing.Size(60, 21)
        Me.btnRetry.TabIndex = 4
        Me.btnRetry.Text = "重试"
        '
        'btnNo
        '
        Me.btnNo.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnNo.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnNo.Location = New System.Drawing.Point(243, 195)
        Me.btnNo.Name = "btnNo"
        Me.btnNo.Size = New System.Drawing.Size(60, 21)
        Me.btnNo.TabIndex = 3
        Me.btnNo.Text = "否"
        '
        'btnYes
        '
        Me.btnYes.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnYes.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnYes.Location = New System.Drawing.Point(177, 195)
        Me.btnYes.Name = "btnYes"
        Me.btnYes.Size = New System.Drawing.Size(60, 21)
        Me.btnYes.TabIndex = 2
        Me.btnYes.Text = "是"
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Location = New System.Drawing.Point(177, 169)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(60, 21)
        Me.btnOK.TabIndex = 0
        Me.btnOK.Text = "确定"
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(243, 167)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(60, 21)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "取消"
        '
        'btnHelp
        '
        Me.btnHelp.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnHelp.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnHelp.Location = New System.Drawing.Point(6, 195)
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.Size = New System.Drawing.Size(64, 21)
        Me.btnHelp.TabIndex = 3
        Me.btnHelp.Text = "联系客服"
        '
        'picTip
        '
        Me.picTip.Location = New System.Drawing.Point(3, 12)
        Me.picTip.Name = "picTip"
        Me.picTip.Size = New System.Drawing.Size(50, 50)
        Me.picTip.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picTip.TabIndex = 5
        Me.picTip.TabStop = False
        '
        'lblSummarize
        '
        Me.lblSummarize.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblSummarize.Font = New System.Drawing.Font("微软雅黑", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblSummarize.Location = New System.Drawing.Point(59, 1)
        Me.lblSummarize.Name = "lblSummarize"
        Me.lblSummarize.Size = New System.Drawing.Size(307, 80)
        Me.lblSummarize.TabIndex = 6
        Me.lblSummarize.Text = "概述信息"
        Me.lblSummarize.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'imgTip
        '
        Me.imgTip.ImageStream = CType(resources.GetObject("imgTip.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgTip.TransparentColor = System.Drawing.Color.Transparent
        Me.imgTip.Images.SetKeyName(0, "Annotations32x32.png")
        Me.imgTip.Images.SetKeyName(1, "Help32x32.png")
        Me.imgTip.Images.SetKeyName(2, "Question32x32.png")
        Me.imgTip.Images.SetKeyName(3, "Exclamation32x32.png")
        Me.imgTip.Images.SetKeyName(4, "Stop.png")
        Me.imgTip.Images.SetKeyName(5, "Error32x32.png")
        Me.imgTip.Images.SetKeyName(6, "Warming32x32.png")
        Me.imgTip.Images.SetKeyName(7, "Information32x32.png")
        Me.imgTip.Images.SetKeyName(8, "Lightbulb32x32.png")
        '
        'btnContinue
        '
        Me.btnContinue.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnContinue.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnContinue.Location = New System.Drawing.Point(309, 167)
        Me.btnContinue.Name = "btnContinue"
        Me.btnContinue.Size = New System.Drawing.Size(60, 21)
        Me.btnContinue.TabIndex = 8
        Me.btnContinue.Text = "继续"
        '
        'btnIgnore
        '
        Me.btnIgnore.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnIgnore.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnIgnore.Location = New System.Drawing.Point(177, 141)
        Me.btnIgnore.Name = "btnIgnore"
        Me.btnIgnore.Size = New System.Drawing.Size(60, 21)
        Me.btnIgnore.TabIndex = 9
        Me.btnIgnore.Text = "忽略"
        '
        'btnAbort
        '
        Me.btnAbort.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAbort.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnAbort.Location = New System.Drawing.Point(243, 140)
        Me.btnAbort.Name = "btnAbort"
        Me.btnAbort.Size = New System.Drawing.Size(60, 21)
        Me.btnAbort.TabIndex = 10
        Me.btnAbort.Text = "终止"
        '
        'rtxDescription
        '
        Me.rtxDescription.BackColor = System.Drawing.SystemColors.Control
        Me.rtxDescription.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtxDescription.Font = New System.Drawing.Font("楷体", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.rtxDescription.Location = New System.Drawing.Point(10, 91)
        Me.rtxDescription.Name = "rtxDescription"
        Me.rtxDescription.ReadOnly = True
        Me.rtxDescription.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.Vertical
        Me.rtxDescription.Size = New System.Drawing.Size(354, 100)
        Me.rtxDescription.TabIndex = 11
        Me.rtxDescription.Text = "详细描述"
        '
        'frmTipDialog
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(374, 222)
        Me.Controls.Add(Me.btnAbort)
        Me.Controls.Add(Me.btnIgnore)
        Me.Controls.Add(Me.btnContinue)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnRetry)
        Me.Controls.Add(Me.btnNo)
        Me.Controls.Add(Me.btnYes)
        Me.Controls.Add(Me.lblSummarize)
        Me.Controls.Add(Me.picTip)
        Me.Controls.Add(Me.btnHelp)
        Me.Controls.Add(Me.rtxDescription)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmTipDialog"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "提示"
        CType(Me.picTip, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnRetry As System.Windows.Forms.Button
    Friend WithEvents btnNo As System.Windows.Forms.Button
    Friend WithEvents btnYes As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnHelp As System.Windows.Forms.Button
    Friend WithEvents picTip As System.Windows.Forms.PictureBox
    Friend WithEvents lblSummarize As System.Windows.Forms.Label
    Friend WithEvents imgTip As System.Windows.Forms.ImageList
    Friend WithEvents btnContinue As System.Windows.Forms.Button
    Friend WithEvents btnIgnore As System.Windows.Forms.Button
    Friend WithEvents btnAbort As System.Windows.Forms.Button
    Friend WithEvents rtxDescription As System.Windows.Forms.RichTextBox
End Class
End Namespace
