' Stand-in for DevExpress (DevExpress.XtraEditors and its Controls, Mask and Repository namespaces),
' written for GardaTro on System.Windows.Forms: buttons, panels, labels, the text, button, combo-box and
' popup editors, and the repository items that configure the grid and tree-list cell editors. The cell
' editors are these same editor controls, created over a cell with the column's repository item as
' their Properties, so KeyPress and ButtonClick reach the handlers with the editor as sender.
Option Strict On
Imports System.ComponentModel
Imports System.Drawing
Imports System.Text.RegularExpressions
Imports System.Windows.Forms
Imports DevExpress.Utils
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Repository

Namespace DevExpress.XtraEditors.Controls
    Public Enum ButtonPredefines
        Ellipsis
        Combo
    End Enum
    Public Enum TextEditStyles
        Standard
        HideTextEditor
    End Enum
    Public Enum BorderStyles
        NoBorder
        Simple
        Flat
    End Enum
    Public Class EditorButton
        Friend ReadOnly Kind As ButtonPredefines
        Public Sub New()
        End Sub
        Public Sub New(kind As ButtonPredefines)
            Me.Kind = kind
        End Sub
    End Class
    Public Class EditorButtonCollection
        Friend ReadOnly Items As New List(Of EditorButton)
        Public Sub AddRange(buttons As EditorButton())
            Items.AddRange(buttons)
        End Sub
    End Class
    Public Class ComboBoxItemCollection
        Friend ReadOnly Items As New List(Of Object)
        Public Sub AddRange(items As Object())
            Me.Items.AddRange(items)
        End Sub
    End Class
    Public Class ButtonPressedEventArgs
        Inherits EventArgs
    End Class
    Public Delegate Sub ButtonPressedEventHandler(sender As Object, e As ButtonPressedEventArgs)
End Namespace

Namespace DevExpress.XtraEditors.Mask
    Public Enum MaskType
        None
        RegEx
    End Enum
    Public Class MaskProperties
        ''' <summary>With MaskType RegEx, the text typed must match EditMask as a whole.</summary>
        Public Property EditMask As String
        Public Property MaskType As MaskType
    End Class
End Namespace

Namespace DevExpress.XtraEditors.Repository
    ''' <summary>Settings of an editor, shared by every cell editor of the column it is the ColumnEdit of.</summary>
    Public Class RepositoryItem
        Inherits Component
        Implements ISupportInitialize
        Public Property Name As String
        Public Property AutoHeight As Boolean = True
        ''' <summary>Raised by each editor using this item for a typed key, with the editor as sender;
        ''' Handled = True drops the key.</summary>
        Public Event KeyPress As KeyPressEventHandler
        Friend Sub RaiseKeyPress(sender As Object, e As KeyPressEventArgs)
            RaiseEvent KeyPress(sender, e)
        End Sub
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class
    Public Class RepositoryItemTextEdit
        Inherits RepositoryItem
        Public Property AllowNullInput As DefaultBoolean = DefaultBoolean.Default
        Public ReadOnly Property Mask As New DevExpress.XtraEditors.Mask.MaskProperties
        Public ReadOnly Property Appearance As New AppearanceObject
    End Class
    Public Class RepositoryItemButtonEdit
        Inherits RepositoryItemTextEdit
        Public ReadOnly Property Buttons As New EditorButtonCollection
        ''' <summary>HideTextEditor: the text cannot be typed, only set through the button.</summary>
        Public Property TextEditStyle As TextEditStyles
        ''' <summary>Raised when the editor's button is clicked, with the editor (a ButtonEdit) as sender.</summary>
        Public Event ButtonClick As ButtonPressedEventHandler
        Friend Sub RaiseButtonClick(sender As Object, e As ButtonPressedEventArgs)
            RaiseEvent ButtonClick(sender, e)
        End Sub
    End Class
    Public Class RepositoryItemComboBox
        Inherits RepositoryItemButtonEdit
        Public Property AutoComplete As Boolean = True
        ''' <summary>The values the drop-down offers; other text can be typed.</summary>
        Public ReadOnly Property Items As New ComboBoxItemCollection
    End Class
    ''' <summary>A multi-line text editor.</summary>
    Public Class RepositoryItemMemoEdit
        Inherits RepositoryItemTextEdit
    End Class
    Public Class RepositoryItemPopupContainerEdit
        Inherits RepositoryItemButtonEdit
        Public Property PopupControl As DevExpress.XtraEditors.PopupContainerControl
    End Class
    Public Class RepositoryItemCollection
        Friend ReadOnly Items As New List(Of RepositoryItem)
        Public Sub AddRange(items As RepositoryItem())
            Me.Items.AddRange(items)
        End Sub
    End Class
End Namespace

Namespace DevExpress.XtraEditors
    Public Enum PopupCloseMode
        Normal
    End Enum

    Public Class SimpleButton
        Inherits Button
        Private _buttonStyle As BorderStyles
        ''' <summary>Its Font is used where Options.UseFont is set.</summary>
        Public ReadOnly Property Appearance As New AppearanceObject(SystemColors.Control)
        Public Property ButtonStyle As BorderStyles
            Get
                Return _buttonStyle
            End Get
            Set(value As BorderStyles)
                _buttonStyle = value
                FlatStyle = If(value = BorderStyles.Flat, FlatStyle.Flat, FlatStyle.Standard)
            End Set
        End Property
        Protected Overrides Sub OnCreateControl()
            If Appearance.Options.UseFont Then Font = Appearance.Font
            MyBase.OnCreateControl()
        End Sub
    End Class

    Public Class PanelControl
        Inherits Control
        Implements ISupportInitialize
        Private _borderStyle As BorderStyles = BorderStyles.Simple
        Public Sub New()
            SetStyle(ControlStyles.ResizeRedraw, True)
        End Sub
        ''' <summary>Simple and Flat draw a one-pixel border; NoBorder none.</summary>
        Public Property BorderStyle As BorderStyles
            Get
                Return _borderStyle
            End Get
            Set(value As BorderStyles)
                _borderStyle = value
                Invalidate()
            End Set
        End Property
        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            If _borderStyle <> BorderStyles.NoBorder Then ControlPaint.DrawBorder(e.Graphics, ClientRectangle, SystemColors.ControlDark, ButtonBorderStyle.Solid)
        End Sub
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class LabelControl
        Inherits Label
    End Class

    ''' <summary>
    ''' A text box whose value is EditValue (any object, shown as its text; typed text becomes the new
    ''' value). Properties.Mask limits what can be typed; with AllowNullInput False an emptied box gets the
    ''' last value back when it loses focus.
    ''' </summary>
    Public Class TextEdit
        Inherits Control
        Friend ReadOnly Box As New TextBox With {.Dock = DockStyle.Fill}
        Private ReadOnly _properties As RepositoryItemTextEdit
        Private _editValue As Object
        Private acceptedText As String = ""
        Public Event EditValueChanged As EventHandler

        Public Sub New()
            Me.New(New RepositoryItemTextEdit)
        End Sub
        Friend Sub New(properties As RepositoryItemTextEdit)
            _properties = properties
            If TypeOf properties Is RepositoryItemMemoEdit Then
                Box.Multiline = True
                Box.AcceptsReturn = True
                Box.ScrollBars = ScrollBars.Vertical
            End If
            Controls.Add(Box)
            AddHandler Box.TextChanged, AddressOf BoxTextChanged
            AddHandler Box.KeyPress, Sub(sender, e) _properties.RaiseKeyPress(Me, e)
            AddHandler Box.KeyDown, Sub(sender, e) OnKeyDown(e)
        End Sub

        Protected Overrides ReadOnly Property DefaultSize As Size
            Get
                Return New Size(100, 20)
            End Get
        End Property

        Public ReadOnly Property Properties As RepositoryItemTextEdit
            Get
                Return _properties
            End Get
        End Property

        Public Property EditValue As Object
            Get
                Return _editValue
            End Get
            Set(value As Object)
                If Equals(value, _editValue) Then Return
                _editValue = value
                acceptedText = ValueText()
                Box.Text = acceptedText
                RaiseEvent EditValueChanged(Me, EventArgs.Empty)
            End Set
        End Property

        Public Overrides Property Text As String
            Get
                Return Box.Text
            End Get
            Set(value As String)
                Box.Text = value
            End Set
        End Property

        Private Function ValueText() As String
            Return If(_editValue Is Nothing, "", _editValue.ToString())
        End Function

        Private Sub BoxTextChanged(sender As Object, e As EventArgs)
            Dim text As String = Box.Text
            If _properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.RegEx AndAlso text <> "" AndAlso
                Not Regex.IsMatch(text, "^(?:" & _properties.Mask.EditMask & ")$") Then
                Box.Text = acceptedText
                Box.SelectionStart = acceptedText.Length
                Return
            End If
            acceptedText = text
            If text = ValueText() OrElse (text = "" AndAlso _properties.AllowNullInput = DefaultBoolean.False) Then Return
            _editValue = text
            RaiseEvent EditValueChanged(Me, EventArgs.Empty)
        End Sub

        Protected Overrides Sub OnGotFocus(e As EventArgs)
            MyBase.OnGotFocus(e)
            Box.Focus()
        End Sub

        Protected Overrides Sub OnLeave(e As EventArgs)
            If Box.Text = "" AndAlso _properties.AllowNullInput = DefaultBoolean.False Then Box.Text = ValueText()
            MyBase.OnLeave(e)
        End Sub
    End Class

    ''' <summary>A TextEdit with a button at its right; clicking it raises Properties.ButtonClick.</summary>
    Public Class ButtonEdit
        Inherits TextEdit
        Friend ReadOnly Button As New Button With {.Dock = DockStyle.Right, .Width = 20, .TabStop = False}
        ''' <summary>The button shows a drop-down arrow, else an ellipsis.</summary>
        Friend DropDownArrow As Boolean
        Friend Sub New(properties As RepositoryItemButtonEdit)
            MyBase.New(properties)
            Box.ReadOnly = properties.TextEditStyle = TextEditStyles.HideTextEditor
            DropDownArrow = properties.Buttons.Items.Exists(Function(b) b.Kind = ButtonPredefines.Combo)
            Controls.Add(Button)
            AddHandler Button.Click, Sub() OnButtonClick()
            AddHandler Button.Paint, AddressOf PaintGlyph
        End Sub
        Private Sub PaintGlyph(sender As Object, e As PaintEventArgs)
            Dim x As Integer = Button.Width \ 2
            Dim y As Integer = Button.Height \ 2
            If DropDownArrow Then
                e.Graphics.FillPolygon(Brushes.Black, {New Point(x - 4, y - 2), New Point(x + 4, y - 2), New Point(x, y + 2)})
            Else
                For dot As Integer = -1 To 1
                    e.Graphics.FillRectangle(Brushes.Black, x + 4 * dot - 1, y + 2, 2, 2)
                Next
            End If
        End Sub
        Friend Overridable Sub OnButtonClick()
            DirectCast(Properties, RepositoryItemButtonEdit).RaiseButtonClick(Me, New ButtonPressedEventArgs())
        End Sub
    End Class

    ''' <summary>A ButtonEdit whose button drops down Properties.Items; picking one makes it the value.</summary>
    Public Class ComboBoxEdit
        Inherits ButtonEdit
        Friend Sub New(properties As RepositoryItemComboBox)
            MyBase.New(properties)
            DropDownArrow = True
        End Sub
        Friend Overrides Sub OnButtonClick()
            Dim menu As New ContextMenuStrip()
            For Each item As Object In DirectCast(Properties, RepositoryItemComboBox).Items.Items
                Dim value As Object = item
                menu.Items.Add(item.ToString(), Nothing, Sub() EditValue = value)
            Next
            AddHandler menu.Closed, Sub()
                                        Box.Focus()
                                        BeginInvoke(New MethodInvoker(AddressOf menu.Dispose))
                                    End Sub
            menu.Show(Me, New Point(0, Height))
        End Sub
    End Class

    ''' <summary>
    ''' A ButtonEdit whose button drops down Properties.PopupControl under it. However the drop-down
    ''' closes (ClosePopup, or a click outside it), OnPopupClosed(Normal) follows.
    ''' </summary>
    Public Class PopupContainerEdit
        Inherits ButtonEdit
        Private popup As ToolStripDropDown
        Private closedAt As Date
        Public Sub New()
            MyBase.New(New RepositoryItemPopupContainerEdit())
            DropDownArrow = True
        End Sub
        Public Shadows ReadOnly Property Properties As RepositoryItemPopupContainerEdit
            Get
                Return DirectCast(MyBase.Properties, RepositoryItemPopupContainerEdit)
            End Get
        End Property
        ''' <summary>The button opens the drop-down, or closes it when it is open (the press on the button
        ''' may have closed it already, as a click outside it).</summary>
        Friend Overrides Sub OnButtonClick()
            If Properties.PopupControl Is Nothing Then Return
            If popup IsNot Nothing AndAlso (popup.Visible OrElse (Date.Now - closedAt).TotalMilliseconds < 300) Then
                ClosePopup()
                Return
            End If
            If popup Is Nothing Then
                popup = New ToolStripDropDown With {.Padding = Padding.Empty, .AutoSize = False}
                popup.Items.Add(New ToolStripControlHost(Properties.PopupControl) With {.Margin = Padding.Empty, .Padding = Padding.Empty, .AutoSize = False})
                AddHandler popup.Closed, Sub()
                                             closedAt = Date.Now
                                             OnPopupClosed(PopupCloseMode.Normal)
                                         End Sub
            End If
            popup.Items(0).Size = Properties.PopupControl.Size
            popup.Size = Properties.PopupControl.Size
            popup.Show(Me, New Point(0, Height))
        End Sub
        Public Sub ClosePopup()
            If popup IsNot Nothing AndAlso popup.Visible Then popup.Close()
        End Sub
        Protected Overridable Sub OnPopupClosed(closeMode As PopupCloseMode)
        End Sub
    End Class

    Public Class PopupContainerControl
        Inherits Panel
    End Class
End Namespace
