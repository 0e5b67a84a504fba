' A modal message box built on a form. Each ShowDialog overload fills in the summary label, the
' description box, the icon and whether the help button shows, then resizes the form, lays out the
' answer buttons through SetButtonType, runs the dialog and returns DialogResult. Each answer
' button's handler writes its choice into DialogResult and closes the form, which ends the modal
' loop so the overload can return that value. The overloads and OnPaint share isDrawLine and the
' form height: overloads that take a description use height 250 and turn the separator line on,
' and the rest use 150 and turn it off.
Namespace AzTool
Friend Class frmTipDialog

    ''' <summary>
    ''' Read by OnPaint on every repaint. Each ShowDialog overload sets it before showing the form,
    ''' so a description from an earlier call never leaves a stale line behind.
    ''' </summary>
    Dim isDrawLine As Boolean    '是否绘制直线
    ''' <summary>
    ''' The three horizontal slots for answer buttons are 66 pixels apart (177, 243, 309).
    ''' SetButtonType always fills the right slot first, so a single button sits at the right, two
    ''' buttons take the middle and right, and three take all slots.
    ''' </summary>
    Const XLeft As Integer = 177
    Const XMiddle As Integer = 243
    Const XRight As Integer = 309
    ''' <summary>
    ''' Subtracted from the current form height to get the button row's top. A compact form of
    ''' height 150 gives y = 95, and a form of height 250 gives y = 195.
    ''' </summary>
    Const YOffsetValue As Integer = 55

    ''' <summary>
    ''' Holds the button the user chose. Each overload resets it to None before showing the form, so
    ''' closing the window without pressing an answer button (the help button included) returns None
    ''' to the caller.
    ''' </summary>
    Public Property DialogResult As TipDialog.TipDialogResult = TipDialog.TipDialogResult.None

#Region "页面绘制"

    ''' <summary>
    ''' 绘制事件
    ''' </summary>
    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        ' The separator is a fixed horizontal line at y = 85 from x = 3 to x = 370. It is drawn
        ' only when a description is shown, which also means the form is the taller 250-pixel
        ' layout.
        If isDrawLine Then
            e.Graphics.DrawLine(Pens.Black, 3, 85, 370, 85)
        End If
    End Sub

#End Region

#Region "操作按钮的点击事件"

    ''' <summary>
    ''' 终止按钮点击事件
    ''' </summary>
    Private Sub btnAbort_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAbort.Click
        ' Every answer handler follows the same two steps: store the result, then Close. Close
        ' ends the modal ShowDialog call, and the calling overload then returns the value stored
        ' here, so the store must come before Close.
        DialogResult = TipDialog.TipDialogResult.Abort
        Me.Close()
    End Sub

    ''' <summary>
    ''' 取消按钮点击事件
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Cancel is also a button in the ContinueCancel, OKCancel, RetryCancel and YesNoCancel
        ' layouts.
        DialogResult = TipDialog.TipDialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' 继续按钮点击事件
    ''' </summary>
    Private Sub btnContinue_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnContinue.Click
        ' Continue is visible only in the ContinueAbort and ContinueCancel layouts.
        DialogResult = TipDialog.TipDialogResult.Continue
        Me.Close()
    End Sub

    ''' <summary>
    ''' 忽略按钮点击事件
    ''' </summary>
    Private Sub btnIgnore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnIgnore.Click
        ' Ignore is visible only in the AbortRetryIgnore layout.
        DialogResult = TipDialog.TipDialogResult.Ignore
        Me.Close()
    End Sub

    ''' <summary>
    ''' 是按钮点击事件
    ''' </summary>
    Private Sub btnYes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnYes.Click
        ' Yes appears in the YesNo layout (middle slot) and the YesNoCancel layout (left slot).
        DialogResult = TipDialog.TipDialogResult.Yes
        Me.Close()
    End Sub

    ''' <summary>
    ''' 否按钮点击事件
    ''' </summary>
    Private Sub btnNo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNo.Click
        DialogResult = TipDialog.TipDialogResult.No
        Me.Close()
    End Sub

    ''' <summary>
    ''' 重试按钮点击事件
    ''' </summary>
    Private Sub btnRetry_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRetry.Click
        DialogResult = TipDialog.TipDialogResult.Retry
        Me.Close()
    End Sub

    ''' <summary>
    ''' 确定按钮
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' OK is the default layout for overloads that take no buttons argument, so this is the
        ' usual way those dialogs close with a non-None result.
        DialogResult = TipDialog.TipDialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' 帮助按钮点击事件
    ''' </summary>
    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        ' The help button does not set DialogResult or close the dialog, so the user can still
        ' answer afterwards. If the shell cannot start the URI, the exception is caught and a
        ' plain information box with alternative contact details appears instead.
        Try
            System.Diagnostics.Process.Start("tencent://Message/?Uin=100000001")
        Catch ex As Exception
            MessageBox.Show("联系客服人员失败，请选择一下方式进行联系：" & vbCrLf & _
                            "   客服QQ：100000001" & vbCrLf & _
                            "   联系电话：000-00000000转000", "提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try

    End Sub

#End Region

#Region "设置按钮样式"

    ''' <summary>
    ''' Each layout case sets the visibility of all eight answer buttons explicitly, so no earlier
    ''' layout leaks into the next. The help button is not touched here; the overloads control it
    ''' separately. A value that matches no case leaves buttons and positions as they were. The
    ''' row's y comes from the current height, so the caller must set Me.Size before this call.
    ''' </summary>
    Private Sub SetButtonType(ByVal buttons As TipDialog.TipMessageButtons)
        Dim y As Integer = Me.Size.Height - YOffsetValue
        Select Case buttons
            Case TipDialog.TipMessageButtons.AbortRetryIgnore
                '终止重试忽略
                btnOK.Visible = False
                btnNo.Visible = False
                btnYes.Visible = False
                btnRetry.Visible = True
                btnCancel.Visible = False
                btnAbort.Visible = True
                btnIgnore.Visible = True
                btnContinue.Visible = False

                ' Three-button layout in button order: Abort at (177, y), Retry at (243, y),
                ' Ignore at (309, y).
                btnAbort.Location = New Point(XLeft, y)
                btnRetry.Location = New Point(XMiddle, y)
                btnIgnore.Location = New Point(XRight, y)

            Case TipDialog.TipMessageButtons.ContinueAbort
                '继续终止
                btnOK.Visible = False
                btnNo.Visible = False
                btnYes.Visible = False
                btnRetry.Visible = False
                btnCancel.Visible = False
                btnAbort.Visible = True
                btnIgnore.Visible = False
                btnContinue.Visible = True

                ' Two-button layouts leave the left slot empty and use the middle and right slots.
                btnContinue.Location = New Point(XMiddle, y)
                btnAbort.Location = New Point(XRight, y)

            Case TipDialog.TipMessageButtons.ContinueCancel
                '继续取消
                btnOK.Visible = False
                btnNo.Visible = False
                btnYes.Visible = False
                btnRetry.Visible = False
                btnCancel.Visible = True
                btnAbort.Visible = False
                btnIgnore.Visible = False
                btnContinue.Visible = True

                btnContinue.Location = New Point(XMiddle, y)
                btnCancel.Location = New Point(XRight, y)

            Case TipDialog.TipMessageButtons.OK
                '确定
                btnOK.Visible = True
                btnNo.Visible = False
                btnYes.Visible = False
                btnRetry.Visible = False
                btnCancel.Visible = False
                btnAbort.Visible = False
                btnIgnore.Visible = False
                btnContinue.Visible = False

                ' A lone OK sits in the rightmost slot. In the compact form that is (309, 95).
                btnOK.Location = New Point(XRight, y)

            Case TipDialog.TipMessageButtons.OKCancel
                '确定取消
                btnOK.Visible = True
                btnNo.Visible = False
                btnYes.Visible = False
                btnRetry.Visible = False
                btnCancel.Visible = True
                btnAbort.Visible = False
                btnIgnore.Visible = False
                btnContinue.Visible = False

                ' Cancel takes the middle slot here, to the left of OK. In the other two-button
                ' layouts that include Cancel, Cancel is on the right instead.
                btnCancel.Location = New Point(XMiddle, y)
                btnOK.Location = New Point(XRight, y)

            Case TipDialog.TipMessageButtons.RetryCancel
                '重试取消
                btnOK.Visible = False
                btnNo.Visible = False
                btnYes.Visible = False
                btnRetry.Visible = True
                btnCancel.Visible = True
                btnAbort.Visible = False
                btnIgnore.Visible = False
                btnContinue.Visible = False

                btnRetry.Location = New Point(XMiddle, y)
                btnCancel.Location = New Point(XRight, y)

            Case TipDialog.TipMessageButtons.YesNo
                '是否
                btnOK.Visible = False
                btnNo.Visible = True
                btnYes.Visible = True
                btnRetry.Visible = False
                btnCancel.Visible = False
                btnAbort.Visible = False
                btnIgnore.Visible = False
                btnContinue.Visible = False

                btnYes.Location = New Point(XMiddle, y)
                btnNo.Location = New Point(XRight, y)

            Case TipDialog.TipMessageButtons.YesNoCancel
                '是否取消
                btnOK.Visible = False
                btnNo.Visible = True
                btnYes.Visible = True
                btnRetry.Visible = False
                btnCancel.Visible = True
                btnAbort.Visible = False
                btnIgnore.Visible = False
                btnContinue.Visible = False

                ' In the tall form this gives Yes at (177, 195), No at (243, 195) and Cancel at
                ' (309, 195).
                btnYes.Location = New Point(XLeft, y)
                btnNo.Location = New Point(XMiddle, y)
                btnCancel.Location = New Point(XRight, y)

        End Select
    End Sub

#End Region

#Region "ShowDialog方法三个参数"

    ''' <summary>
    ''' 概述说明参数
    ''' </summary>
    Friend Overloads Function ShowDialog(ByVal summarizeText As String, _
                               Optional ByVal showHelpButton As Boolean = False) As TipDialog.TipDialogResult

        ' Simplest form: summary only, OK button, information icon, compact height. The
        ' description box is cleared so text from an earlier call does not remain.
        btnHelp.Visible = showHelpButton
        lblSummarize.Text = summarizeText '内容
        rtxDescription.Text = ""
        isDrawLine = False
        ' The height is set before SetButtonType on the next line, so the button row's y is
        ' computed from 150 and lands at 95.
        Me.Size = New Size(Size.Width, 150)
        SetButtonType(TipDialog.TipMessageButtons.OK)
        DialogResult = TipDialog.TipDialogResult.None
        ' The icon enum value is used directly as an index into the image list. The enum's numeric
        ' values must therefore match the order of images in imgTip.
        picTip.Image = imgTip.Images(TipDialog.TipMessageIcon.Information)
        ' Called with no arguments, this resolves to the inherited parameterless Form.ShowDialog,
        ' since every overload declared here needs at least a summary string. It blocks until a
        ' handler or the user closes the form.
        Me.ShowDialog()
        Return DialogResult
    End Function

    ''' <summary>
    ''' 概述说明参数及OK取消按钮参数
    ''' </summary>
    Friend Overloads Function ShowDialog(ByVal summarizeText As String, _
                                         ByVal buttons As TipDialog.TipMessageButtons, _
                                         Optional ByVal showHelpButton As Boolean = False) As TipDialog.TipDialogResult

        ' With a buttons argument but no description, the form stays compact. Only the button
        ' layout differs from the summary-only overload.
        btnHelp.Visible = showHelpButton
        lblSummarize.Text = summarizeText
        rtxDescription.Text = ""
        isDrawLine = False
        Me.Size = New Size(Size.Width, 150)
        DialogResult = TipDialog.TipDialogResult.None
        SetButtonType(buttons)
        picTip.Image = imgTip.Images(TipDialog.TipMessageIcon.Information)
        Me.ShowDialog()
        Return DialogResult
    End Function

    ''' <summary>
    ''' 概述说明参数及OK图标参数
    ''' </summary>
    Friend Overloads Function ShowDialog(ByVal summarizeText As String,
                                       ByVal buttons As TipDialog.TipMessageButtons,
                                       ByVal icon As TipDialog.TipMessageIcon,
                                       Optional ByVal showHelpButton As Boolean = False) As TipDialog.TipDialogResult

        ' Same as the previous overload, except that the caller picks the icon instead of the
        ' default information icon.
        btnHelp.Visible = showHelpButton
        lblSummarize.Text = summarizeText
        rtxDescription.Text = ""
        isDrawLine = False
        Me.Size = New Size(Size.Width, 150)
        DialogResult = TipDialog.TipDialogResult.None
        SetButtonType(buttons)
        picTip.Image = imgTip.Images(icon)
        Me.ShowDialog()
        Return DialogResult
    End Function

    ''' <summary>
    ''' 概述说明参数及详情参数
    ''' </summary>
    Friend Overloads Function ShowDialog(ByVal summarizeText As String,
                                         ByVal description As String,
                                         Optional ByVal showHelpButton As Boolean = False) As TipDialog.TipDialogResult

        ' Passing a description switches to the tall layout. The text goes into the rich text box,
        ' the separator line is turned on, and the height becomes 250, so the button row moves
        ' down to y = 195.
        btnHelp.Visible = showHelpButton
        lblSummarize.Text = summarizeText
        rtxDescription.Text = description
        isDrawLine = True
        Me.Size = New Size(Size.Width, 250)
        DialogResult = TipDialog.TipDialogResult.None
        SetButtonType(TipDialog.TipMessageButtons.OK)
        picTip.Image = imgTip.Images(TipDialog.TipMessageIcon.Information)
        Me.ShowDialog()
        Return DialogResult
    End Function

    ''' <summary>
    ''' 概述说明参数、详情参数 及 图标参数
    ''' </summary>
    Friend Overloads Function ShowDialog(ByVal summarizeText As String,
                                         ByVal description As String,
                                         ByVal icon As TipDialog.TipMessageIcon,
                                         Optional ByVal showHelpButton As Boolean = False) As TipDialog.TipDialogResult

        ' Tall layout with a description and a chosen icon. The buttons stay fixed to OK.
        btnHelp.Visible = showHelpButton
        lblSummarize.Text = summarizeText
        rtxDescription.Text = description
        isDrawLine = True
        Me.Size = New Size(Size.Width, 250)
        DialogResult = TipDialog.TipDialogResult.None
        SetButtonType(TipDialog.TipMessageButtons.OK)
        picTip.Image = imgTip.Images(icon)
        Me.ShowDialog()
        Return DialogResult
    End Function

    ''' <summary>
    ''' 概述说明参数、详情参数 及 按钮个数参数
    ''' </summary>
    Friend Overloads Function ShowDialog(ByVal summarizeText As String,
                                         ByVal description As String,
                                         ByVal buttons As TipDialog.TipMessageButtons,
                                         Optional ByVal showHelpButton As Boolean = False) As TipDialog.TipDialogResult

        ' Tall layout with a description and a chosen button set. The icon stays the information
        ' default.
        btnHelp.Visible = showHelpButton
        lblSummarize.Text = summarizeText
        rtxDescription.Text = description
        isDrawLine = True
        Me.Size = New Size(Size.Width, 250)
        DialogResult = TipDialog.TipDialogResult.None
        SetButtonType(buttons)
        picTip.Image = imgTip.Images(TipDialog.TipMessageIcon.Information)
        Me.ShowDialog()
        Return DialogResult
    End Function

    ''' <summary>
    ''' 概述说明参数、详情参数、图标参数 及 按钮个数参数
    ''' </summary>
    Friend Overloads Function ShowDialog(ByVal summarizeText As String,
                                         ByVal description As String,
                                         ByVal buttons As TipDialog.TipMessageButtons,
                                         ByVal icon As TipDialog.TipMessageIcon,
                                         Optional ByVal showHelpButton As Boolean = False) As TipDialog.TipDialogResult

        ' Most general overload without an owner: the caller supplies the description, buttons and
        ' icon, and the tall layout is used.
        btnHelp.Visible = showHelpButton
        lblSummarize.Text = summarizeText
        rtxDescription.Text = description
        isDrawLine = True
        Me.Size = New Size(Size.Width, 250)
        DialogResult = TipDialog.TipDialogResult.None
        SetButtonType(buttons)
        picTip.Image = imgTip.Images(icon)
        Me.ShowDialog()
        Return DialogResult
    End Function

    ''' <summary>
    ''' 概述说明参数
    ''' </summary>
    Friend Overloads Function ShowDialog(ByVal owner As IWin32Window,
                                         ByVal summarizeText As String,
                                         Optional ByVal showHelpButton As Boolean = False) As TipDialog.TipDialogResult

        ' The owner overloads repeat the same setup as their ownerless counterparts. They differ
        ' only in showing the form modally over the given owner window.
        btnHelp.Visible = showHelpButton
        lblSummarize.Text = summarizeText '内容
        rtxDescription.Text = ""
        isDrawLine = False
        Me.Size = New Size(Size.Width, 150)
        DialogResult = TipDialog.TipDialogResult.None
        SetButtonType(TipDialog.TipMessageButtons.OK)
        picTip.Image = imgTip.Images(TipDialog.TipMessageIcon.Information)
        ' MyBase is used so the call reaches Form.ShowDialog(owner) directly, rather than going
        ' through this class's overloads whose first parameter is also an IWin32Window.
        MyBase.ShowDialog(owner)
        Return DialogResult
    End Function

    ''' <summary>
    ''' 概述说明参数及图标参数
    ''' </summary>
    Friend Overloads Function ShowDialog(ByVal owner As IWin32Window,
                                         ByVal summarizeText As String,
                                         ByVal icon As TipDialog.TipMessageIcon,
                                         Optional ByVal showHelpButton As Boolean = False) As TipDialog.TipDialogResult

        ' Owner, summary and a chosen icon. The form stays compact with a single OK button.
        btnHelp.Visible = showHelpButton
        lblSummarize.Text = summarizeText '内容
        rtxDescription.Text = ""
        isDrawLine = False
        Me.Size = New Size(Size.Width, 150)
        DialogResult = TipDialog.TipDialogResult.None
        SetButtonType(TipDialog.TipMessageButtons.OK)
        picTip.Image = imgTip.Images(icon)
        MyBase.ShowDialog(owner)
        Return DialogResult
    End Function

    ''' <summary>
    ''' 概述说明参数及详情说明参数
    ''' </summary>
    Friend Overloads Function ShowDialog(ByVal owner As IWin32Window,
                                         ByVal summarizeText As String,
                                         ByVal description As String,
                                         Optional ByVal showHelpButton As Boolean = False) As TipDialog.TipDialogResult

        ' Owner with a description: tall layout, separator line on, OK button and information
        ' icon.
        btnHelp.Visible = showHelpButton
        lblSummarize.Text = summarizeText '内容
        rtxDescription.Text = description
        isDrawLine = True
        Me.Size = New Size(Size.Width, 250)
        DialogResult = TipDialog.TipDialogResult.None
        SetButtonType(TipDialog.TipMessageButtons.OK)
        picTip.Image = imgTip.Images(TipDialog.TipMessageIcon.Information)
        MyBase.ShowDialog(owner)
        Return DialogResult
    End Function

    ''' <summary>
    ''' 概述说明参数及按钮类型参数
    ''' </summary>
    Friend Overloads Function ShowDialog(ByVal owner As IWin32Window,
                                         ByVal summarizeText As String,
                                         ByVal buttons As TipDialog.TipMessageButtons,
                                         Optional ByVal showHelpButton As Boolean = False) As TipDialog.TipDialogResult

        ' The buttons and icon parameters are distinct enum types, so this overload and the
        ' icon-only one with the same parameter count are resolved by the argument's type.
        btnHelp.Visible = showHelpButton
        lblSummarize.Text = summarizeText '内容
        rtxDescription.Text = ""
        isDrawLine = False
        Me.Size = New Size(Size.Width, 150)
        DialogResult = TipDialog.TipDialogResult.None
        SetButtonType(buttons)
        picTip.Image = imgTip.Images(TipDialog.TipMessageIcon.Information)
        MyBase.ShowDialog(owner)
        Return DialogResult
    End Function

    ''' <summary>
    ''' 概述说明参数及按钮类型参数
    ''' </summary>
    Friend Overloads Function ShowDialog(ByVal owner As IWin32Window,
                                         ByVal summarizeText As String,
                                         ByVal buttons As TipDialog.TipMessageButtons,
                                         ByVal icon As TipDialog.TipMessageIcon,
                                         Optional ByVal showHelpButton As Boolean = False) As TipDialog.TipDialogResult

        ' Owner, compact layout, with both the button set and the icon chosen by the caller.
        btnHelp.Visible = showHelpButton
        lblSummarize.Text = summarizeText '内容
        rtxDescription.Text = ""
        isDrawLine = False
        Me.Size = New Size(Size.Width, 150)
        DialogResult = TipDialog.TipDialogResult.None
        SetButtonType(buttons)
        picTip.Image = imgTip.Images(icon)
        MyBase.ShowDialog(owner)
        Return DialogResult
    End Function

    ''' <summary>
    ''' 概述说明参数、详情参数 及 按钮个数参数
    ''' </summary>
    Friend Overloads Function ShowDialog(ByVal owner As IWin32Window,
                                         ByVal summarizeText As String,
                                         ByVal description As String,
                                         ByVal buttons As TipDialog.TipMessageButtons,
                                         Optional ByVal showHelpButton As Boolean = False) As TipDialog.TipDialogResult

        ' Owner with a description and a chosen button set. The information icon is kept.
        btnHelp.Visible = showHelpButton
        lblSummarize.Text = summarizeText
        rtxDescription.Text = description
        isDrawLine = True
        Me.Size = New Size(Size.Width, 250)
        DialogResult = TipDialog.TipDialogResult.None
        SetButtonType(buttons)
        picTip.Image = imgTip.Images(TipDialog.TipMessageIcon.Information)
        MyBase.ShowDialog(owner)
        Return DialogResult
    End Function

    ''' <summary>
    ''' 概述说明参数、详情参数 及 按钮个数参数
    ''' </summary>
    Friend Overloads Function ShowDialog(ByVal owner As IWin32Window,
                                         ByVal summarizeText As String,
                                         ByVal description As String,
                                         ByVal icon As TipDialog.TipMessageIcon,
                                         Optional ByVal showHelpButton As Boolean = False) As TipDialog.TipDialogResult

        ' Owner with a description and a chosen icon. The buttons stay fixed to OK.
        btnHelp.Visible = showHelpButton
        lblSummarize.Text = summarizeText
        rtxDescription.Text = description
        isDrawLine = True
        Me.Size = New Size(Size.Width, 250)
        DialogResult = TipDialog.TipDialogResult.None
        SetButtonType(TipDialog.TipMessageButtons.OK)
        picTip.Image = imgTip.Images(icon)
        MyBase.ShowDialog(owner)
        Return DialogResult
    End Function

    ''' <summary>
    ''' 概述说明参数、详情参数 及 按钮个数参数
    ''' </summary>
    Friend Overloads Function ShowDialog(ByVal owner As IWin32Window,
                                         ByVal summarizeText As String,
                                         ByVal description As String,
                                         ByVal buttons As TipDialog.TipMessageButtons,
                                         ByVal icon As TipDialog.TipMessageIcon,
                                         Optional ByVal showHelpButton As Boolean = False) As TipDialog.TipDialogResult

        ' Most general overload: owner, description, buttons and icon, all in the tall layout. The
        ' value returned is whatever the clicked handler stored, or None if the form closed any
        ' other way.
        btnHelp.Visible = showHelpButton
        lblSummarize.Text = summarizeText
        rtxDescription.Text = description
        isDrawLine = True
        Me.Size = New Size(Size.Width, 250)
        DialogResult = TipDialog.TipDialogResult.None
        SetButtonType(buttons)
        picTip.Image = imgTip.Images(icon)
        MyBase.ShowDialog(owner)
        Return DialogResult
    End Function

#End Region

End Class
End Namespace
