Imports System.Drawing
Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit
Imports DevExpress.XtraGrid
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Nodes

''' <summary>
''' What a user does to a control, for the control tests: mouse clicks and keys go to the window
''' procedure of the control under the mouse, as the system sends them; typed characters go to the
''' focused text box one by one; buttons and menu items are found by Name; a modal box that a click
''' opens is answered by a timer started before the click, as a user would answer it.
''' </summary>
Friend Module ControlInput
    Private Const WM_KEYDOWN As Integer = &H100, WM_KEYUP As Integer = &H101, WM_CHAR As Integer = &H102
    Private Const WM_LBUTTONDOWN As Integer = &H201, WM_LBUTTONUP As Integer = &H202, WM_LBUTTONDBLCLK As Integer = &H203
    Private Const WM_RBUTTONDOWN As Integer = &H204, WM_RBUTTONUP As Integer = &H205
    Private Const MK_LBUTTON As Integer = 1, MK_RBUTTON As Integer = 2
    Private ReadOnly WndProc As MethodInfo = GetType(Control).GetMethod("WndProc", BindingFlags.NonPublic Or BindingFlags.Instance)

    ''' <summary>
    ''' A form at the top left of the screen that shows the control (filling it, or where it is placed). A box
    ''' that a failing job shows and no test answers is closed after 5 s, so that the test ends.
    ''' </summary>
    Public Function Showing(control As Control, Optional width As Integer = 1100, Optional height As Integer = 700, Optional fill As Boolean = True) As Form
        Dim form As New Form With {.StartPosition = FormStartPosition.Manual, .Location = Point.Empty, .Size = New Size(width, height)}
        If fill Then control.Dock = DockStyle.Fill
        form.Controls.Add(control)
        Dim opened As New Dictionary(Of Form, Date)
        Dim guard As New Timer With {.Interval = 500}
        AddHandler guard.Tick, Sub()
                                   For Each box As Form In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Modal AndAlso f.Visible).ToArray()
                                       If Not opened.ContainsKey(box) Then
                                           opened(box) = Date.Now
                                       ElseIf (Date.Now - opened(box)).TotalSeconds > 5 Then
                                           box.Close()
                                       End If
                                   Next
                               End Sub
        AddHandler form.Disposed, Sub() guard.Dispose()
        guard.Start()
        form.Show()
        Pump()
        Return form
    End Function

    ''' <summary>Lets the message loop run what is queued: layout, painting, BeginInvoke.</summary>
    Public Sub Pump()
        For i As Integer = 1 To 3
            Application.DoEvents()
        Next
    End Sub

    Private Sub Send(target As Control, msg As Integer, wParam As Integer, lParam As Integer)
        WndProc.Invoke(target, New Object() {Message.Create(target.Handle, msg, New IntPtr(wParam), New IntPtr(lParam))})
    End Sub

    Private Function At(point As Point) As Integer
        Return (point.Y << 16) Or (point.X And &HFFFF)
    End Function

    Public Sub Click(target As Control, point As Point, Optional button As MouseButtons = MouseButtons.Left)
        If button = MouseButtons.Right Then
            Send(target, WM_RBUTTONDOWN, MK_RBUTTON, At(point))
            Send(target, WM_RBUTTONUP, 0, At(point))
        Else
            Send(target, WM_LBUTTONDOWN, MK_LBUTTON, At(point))
            Send(target, WM_LBUTTONUP, 0, At(point))
        End If
        Pump()
    End Sub

    Public Sub DoubleClick(target As Control, point As Point)
        Send(target, WM_LBUTTONDOWN, MK_LBUTTON, At(point))
        Send(target, WM_LBUTTONUP, 0, At(point))
        Send(target, WM_LBUTTONDBLCLK, MK_LBUTTON, At(point))
        Send(target, WM_LBUTTONUP, 0, At(point))
        Pump()
    End Sub

    ''' <summary>Clicks a tree view's node where it is drawn.</summary>
    Public Sub Click(node As TreeNode, Optional button As MouseButtons = MouseButtons.Left)
        node.EnsureVisible()
        Click(node.TreeView, New Point(node.Bounds.X + 4, node.Bounds.Y + node.Bounds.Height \ 2), button)
    End Sub

    Public Sub DoubleClick(node As TreeNode)
        node.EnsureVisible()
        DoubleClick(node.TreeView, New Point(node.Bounds.X + 4, node.Bounds.Y + node.Bounds.Height \ 2))
    End Sub

    ''' <summary>The node of the collection with the text.</summary>
    Public Function Titled(nodes As TreeNodeCollection, text As String) As TreeNode
        Return nodes.Cast(Of TreeNode)().Single(Function(n) n.Text = text)
    End Function

    ''' <summary>The middle of a grid row's cell of the column bound to the field.</summary>
    Public Function Cell(grid As GridControl, row As Integer, fieldName As String) As Point
        Dim bounds As Rectangle = grid.Painter.CellBounds(row, fieldName)
        Assert.False(bounds.IsEmpty, fieldName)
        Return New Point(bounds.X + bounds.Width \ 2, bounds.Y + bounds.Height \ 2)
    End Function

    ''' <summary>A point in a tree node's cell of the column bound to the field, right of the tree's indent.</summary>
    Public Function Cell(tree As TreeList, node As TreeListNode, fieldName As String) As Point
        Dim row As Integer = tree.VisibleNodes.IndexOf(node)
        Assert.True(row >= 0, "node not shown")
        Dim bounds As Rectangle = tree.Painter.CellBounds(row, fieldName)
        Assert.False(bounds.IsEmpty, fieldName)
        Return New Point(bounds.Right - 4, bounds.Y + bounds.Height \ 2)
    End Function

    Public Sub Key(target As Control, key As Keys)
        Send(target, WM_KEYDOWN, key, 0)
        Send(target, WM_KEYUP, key, 0)
        Pump()
    End Sub

    ''' <summary>Types the text into the focused control of the form, a character at a time.</summary>
    Public Sub Type(form As Form, text As String)
        Dim target As Control = Focused(form)
        Assert.NotNull(target)
        For Each c As Char In text
            Send(target, WM_CHAR, AscW(c), 0)
        Next
        Pump()
    End Sub

    ''' <summary>Enter on the focused control of the form.</summary>
    Public Sub Enter(form As Form)
        Key(Focused(form), Keys.Enter)
    End Sub

    Public Function Focused(form As Form) As Control
        Dim c As Control = form.ActiveControl
        While TypeOf c Is ContainerControl AndAlso DirectCast(c, ContainerControl).ActiveControl IsNot Nothing
            c = DirectCast(c, ContainerControl).ActiveControl
        End While
        If c IsNot Nothing AndAlso Not c.Focused Then
            Dim inner As Control = All(c).FirstOrDefault(Function(x) x.Focused)
            If inner IsNot Nothing Then c = inner
        End If
        Return c
    End Function

    Public Function All(root As Control) As IEnumerable(Of Control)
        Return root.Controls.Cast(Of Control)().SelectMany(Function(c) {c}.Concat(All(c)))
    End Function

    Public Function Find(Of T As Control)(root As Control, name As String) As T
        Return DirectCast(root.Controls.Find(name, True).Single(), T)
    End Function

    ''' <summary>A toolbar button or a menu item of the control (its tool strips and context menus) by Name.</summary>
    Public Function Item(root As Control, name As String) As ToolStripItem
        Dim strips As IEnumerable(Of ToolStrip) = All(root).OfType(Of ToolStrip)().Concat(
            All(root).Select(Function(c) c.ContextMenuStrip).Where(Function(m) m IsNot Nothing)).Distinct()
        Return strips.SelectMany(Function(s) s.Items.Find(name, True)).Distinct().Single()
    End Function

    ''' <summary>Clicks a shown toolbar button (or menu item) as a user does.</summary>
    Public Sub Press(root As Control, name As String)
        Dim button As ToolStripItem = Item(root, name)
        Assert.True(button.Available AndAlso button.Enabled, name & " is not offered")
        button.PerformClick()
        Pump()
    End Sub

    ''' <summary>
    ''' Runs the action (a click) while a timer answers the first box it opens that isBox accepts; returns
    ''' that box, or Nothing if none opened. A box still open 2 s after its answer, or any box after 10 s,
    ''' is closed, so that the test ends.
    ''' </summary>
    Public Function Answering(isBox As Func(Of Form, Boolean), answer As Action(Of Form), action As Action) As Form
        Dim box As Form = Nothing
        Dim started As Date = Date.Now, answeredAt As Date
        Using timer As New Timer With {.Interval = 50}
            AddHandler timer.Tick,
                Sub()
                    Dim open As Form() = Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Modal AndAlso f.Visible).ToArray()
                    If box Is Nothing Then
                        box = open.FirstOrDefault(isBox)
                        If box IsNot Nothing Then
                            answeredAt = Date.Now
                            answer(box)
                        End If
                    ElseIf open.Contains(box) AndAlso (Date.Now - answeredAt).TotalSeconds > 2 Then
                        box.Close()
                    End If
                    If (Date.Now - started).TotalSeconds > 10 Then
                        For Each f As Form In open
                            f.Close()
                        Next
                    End If
                End Sub
            timer.Start()
            action()
        End Using
        Pump()
        Return box
    End Function

    ''' <summary>Runs the action while a timer closes the message box with this caption that it shows.</summary>
    Public Function Acknowledging(caption As String, action As Action) As Form
        Return Answering(Function(f) f.Text = caption, Sub(f) f.Close(), action)
    End Function
End Module
