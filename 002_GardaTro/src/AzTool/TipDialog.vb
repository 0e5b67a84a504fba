Namespace AzTool
''' <summary>
''' 提示对话框：按钮、图标及返回结果的枚举，以及显示对话框的Show方法
''' </summary>
Public NotInheritable Class TipDialog

    ''' <summary>
    ''' 对话框返回值，数值与DialogResult相同，Continue取11
    ''' </summary>
    Public Enum TipDialogResult
        ''' <summary>
        ''' None through No use DialogResult's numbers, so converting between the two enums keeps
        ''' those members' meaning.
        ''' </summary>
        None = 0
        OK = 1
        Cancel = 2
        Abort = 3
        Retry = 4
        Ignore = 5
        Yes = 6
        No = 7
        [Continue] = 11
    End Enum

    ''' <summary>
    ''' 对话框显示的按钮组合
    ''' </summary>
    Public Enum TipMessageButtons
        ''' <summary>
        ''' OK through RetryCancel follow MessageBoxButtons' numbering; the two Continue pairs come
        ''' after it.
        ''' </summary>
        OK = 0
        OKCancel = 1
        AbortRetryIgnore = 2
        YesNoCancel = 3
        YesNo = 4
        RetryCancel = 5
        ContinueCancel = 6
        ContinueAbort = 7
    End Enum

    ''' <summary>
    ''' 对话框图标，数值即图标在frmTipDialog.imgTip中的序号
    ''' </summary>
    Public Enum TipMessageIcon
        ''' <summary>
        ''' Reordering or renumbering these members would show a different image, since the number
        ''' picks it.
        ''' </summary>
        Annotations = 0
        Help = 1
        Question = 2
        Exclamation = 3
        [Stop] = 4
        [Error] = 5
        Warning = 6
        Information = 7
        Lightbulb = 8
    End Enum

    ''' <summary>
    ''' With no public constructor, the shared Show is the only entry point.
    ''' </summary>
    Private Sub New()
    End Sub

    ''' <summary>
    ''' 显示模式提示对话框并返回所按的按钮
    ''' </summary>
    ''' <param name="owner">所属窗口，可为Nothing</param>
    ''' <param name="summarizeText">概述</param>
    ''' <param name="description">详细描述</param>
    Public Shared Function Show(ByVal owner As IWin32Window,
                                ByVal summarizeText As String,
                                ByVal description As String,
                                ByVal buttons As TipMessageButtons,
                                ByVal icon As TipMessageIcon,
                                Optional ByVal showHelpButton As Boolean = False) As TipDialogResult
        ' Using disposes the form after ShowDialog returns, so every call shows a new dialog.
        Using dialog As New frmTipDialog
            Return dialog.ShowDialog(owner, summarizeText, description, buttons, icon, showHelpButton)
        End Using
    End Function
End Class
End Namespace
