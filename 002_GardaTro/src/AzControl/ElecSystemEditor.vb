' A WinForms control for editing electrical power boxes and their circuits. The boxes are shown in
' a two-level tree, with one root per ElectricalSpeciality name, and the selected box's circuits
' appear in a grid. Setting DataDB loads both database tables into the ElectricCircuitTable held
' in dtElecCircuit, and each edit handler and Save work through it. Tree box nodes carry the box
' id as their Name, and selecting one rebinds the grid with FilterByPowerBoxId. Save writes every
' item whose DataState is not Unchanged, boxes first and then circuits, and commits only when
' every statement succeeded. KindProjId is read when DataDB is set, so it must be set before
' DataDB.
Imports System.ComponentModel
Imports GardaTro.AzEnum
Imports GardaTro.Electrical

Namespace AzControl
Public Class ElecSystemEditor

#Region "成员"
    ''' <summary>
    ''' Backing field for DataDB. The setter compares a new value against it with Equals so that
    ''' assigning the same database again does not reload anything.
    ''' </summary>
    Private _dataDB As DbClass
    ''' <summary>
    ''' Backing field for ShowRecoSystemButton. Load applies it to both extract buttons again, so a
    ''' value set before loading still takes effect.
    ''' </summary>
    Private _showRecSystemButton As Boolean
    ''' <summary>
    ''' In-memory boxes and circuits built when DataDB is set. The tree, the grid and Save all read
    ''' it, and it stays Nothing until DataDB has been assigned.
    ''' </summary>
    Private dtElecCircuit As ElectricCircuitTable
#End Region

#Region "事件声明"
    ''' <summary>
    ''' Raised only by btnExtractHorizSystem. The control does no extraction itself, so the handler
    ''' that subscribes must do the work.
    ''' </summary>
    Public Event ExtractHorzSystemClick(sender As Object, e As EventArgs)
    Public Event ExtractVertSystemClick(sender As Object, e As EventArgs)
#End Region

#Region "属性"
    ''' <summary>
    ''' The setter ignores Nothing and the database already held. For any other value it builds the
    ''' speciality roots if needed, loads both tables, adds box nodes for this KindProjId and
    ''' selects a first box.
    ''' </summary>
    Public Property DataDB() As DbClass
        Get
            Return _dataDB
        End Get
        Set(ByVal value As DbClass)
            If Not value Is Nothing Then
                If Not _dataDB Is Nothing AndAlso _dataDB.Equals(value) Then
                    Return
                End If
                _dataDB = value
                ' Root nodes are created here or in Load, whichever runs first. Each guard checks
                ' for an empty tree, so the roots are never duplicated.
                If tvwPowerBoxList.Nodes.Count = 0 Then
                    For Each item As String In [Enum].GetNames(GetType(GardaTro.AzEnum.ElectricalSpeciality))
                        tvwPowerBoxList.Nodes.Add(item)
                    Next
                End If

                ' Maps root text to node. A box's SpecialityType.ToString gives the enum name used
                ' as root text, which lets each box find its parent node.
                Dim specialityType2node As New Dictionary(Of String, TreeNode)
                For Each item As TreeNode In tvwPowerBoxList.Nodes
                    specialityType2node.Add(item.Text, item)
                Next

                ' The constructor takes the boxes first, then the circuits ordered by Pid and ID.
                Dim dtElecPowerBox As DataTable = AzDB.GetTableBySql(Me.DataDB, "Select * From Az_Elec_PowerBox Order By ID")
                Dim dtElecCircuit As DataTable = AzDB.GetTableBySql(Me.DataDB, "Select * From Az_Elec_Circuit Order By Pid,ID")

                Me.dtElecCircuit = New ElectricCircuitTable(dtElecPowerBox, dtElecCircuit)
                dtElecCircuit.Dispose()
                dtElecPowerBox.Dispose()

                ' Only boxes whose KindProjId equals this control's value are shown. Each node's
                ' key is the id as text, which the handlers later turn back into a number with
                ' Integer.Parse.
                For Each item As GardaTro.Electrical.ElectricPowerBoxData In Me.dtElecCircuit.ItemPowerBoxs
                    If item.KindProjId = Me.KindProjId Then
                        specialityType2node(item.SpecialityType.ToString).Nodes.Add(item.PowerBoxId.ToString, item.PowerBoxName)
                    End If
                Next

                tvwPowerBoxList.ExpandAll()

                ' Setting SelectedNode raises AfterSelect, which fills the grid. The first box of
                ' the first speciality is preferred, then the first box of the second.
                If tvwPowerBoxList.Nodes(0).Nodes.Count > 0 Then
                    tvwPowerBoxList.SelectedNode = tvwPowerBoxList.Nodes(0).Nodes(0)
                ElseIf tvwPowerBoxList.Nodes.Count > 0 AndAlso tvwPowerBoxList.Nodes(1).Nodes.Count > 0 Then
                    tvwPowerBoxList.SelectedNode = tvwPowerBoxList.Nodes(1).Nodes(0)
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' 相应分部分项ID
    ''' </summary>
    ''' <remarks></remarks>
    <DisplayName("分部分项ID"), Browsable(False)>
    Public Property KindProjId As Byte

    ''' <summary>
    ''' Shows or hides both extract buttons together with the stored flag.
    ''' </summary>
    Public Property ShowRecoSystemButton() As Boolean
        Get
            Return _showRecSystemButton
        End Get
        Set(ByVal value As Boolean)
            _showRecSystemButton = value
            Me.btnExtractHorizSystem.Visible = value
            Me.btnExtractVertSystem.Visible = value
        End Set
    End Property
#End Region

#Region "按钮事件"
    Private Sub ElecSystemEditor_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.btnExtractHorizSystem.Visible = ShowRecoSystemButton
        Me.btnExtractVertSystem.Visible = ShowRecoSystemButton
        ' A DataDB set before the control loaded has added the speciality nodes already.
        If tvwPowerBoxList.Nodes.Count = 0 Then
            For Each item As String In [Enum].GetNames(GetType(GardaTro.AzEnum.ElectricalSpeciality))
                tvwPowerBoxList.Nodes.Add(item)
            Next
        End If
        ' The property grid holds a template circuit that the user can edit. Create passes that
        ' object to AddCircuitItem.
        Me.prgDefaultCircuit.SelectedObject = New GardaTro.Electrical.ElectricCircuitData(-1, -1001, "W")
    End Sub

    ''' <summary>
    ''' When a speciality root is selected, a new box is created first. tsrAddPower_Click selects
    ''' that box, so AfterSelect has rebound the grid to it before the refresh below.
    ''' </summary>
    Private Sub btnCreateCircuit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCreateCircuit.Click
        If Me.tvwPowerBoxList.SelectedNode Is Nothing Then
            Return
        ElseIf Me.tvwPowerBoxList.SelectedNode.Level = 0 Then
            Me.tsrAddPower_Click(Me.tsrBtnAddPower, New System.EventArgs)
        End If
        Dim circuitData As GardaTro.Electrical.ElectricCircuitData = Me.prgDefaultCircuit.SelectedObject
        Me.dtElecCircuit.AddCircuitItem(circuitData.CircuitName, circuitData)
        Me.gvwElecCircuit.RefreshData()
    End Sub

    ''' <summary>
    ''' A negative FocusedRowHandle means no data row has focus, and nothing is deleted in that
    ''' case.
    ''' </summary>
    Private Sub btnDeleteCircuit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDeleteCircuit.Click
        If Me.gvwElecCircuit.FocusedRowHandle >= 0 Then
            Dim circuitData As GardaTro.Electrical.ElectricCircuitData = Me.gvwElecCircuit.GetRow(Me.gvwElecCircuit.FocusedRowHandle)
            Me.dtElecCircuit.DeleteCircuitItem(circuitData)
            Me.gvwElecCircuit.RefreshData()
        End If
    End Sub

    ''' <summary>
    ''' Each selected row goes back through AddCircuitItem under its own CircuitName, the same call
    ''' Create uses with the template. With no selected rows, only the refresh happens.
    ''' </summary>
    Private Sub btnCopyCircuit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCopyCircuit.Click
        Dim intArray As Integer() = Me.gvwElecCircuit.GetSelectedRows()
        Dim circuitData As GardaTro.Electrical.ElectricCircuitData
        For Each item As Integer In intArray
            circuitData = CType(Me.gvwElecCircuit.GetRow(item), GardaTro.Electrical.ElectricCircuitData)
            Me.dtElecCircuit.AddCircuitItem(circuitData.CircuitName, circuitData)
        Next
        Me.gvwElecCircuit.RefreshData()
    End Sub

    Private Sub btnExtractHorizSystem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExtractHorizSystem.Click
        RaiseEvent ExtractHorzSystemClick(Me, New EventArgs)
    End Sub

    Private Sub btnExtractVertSystem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExtractVertSystem.Click
        RaiseEvent ExtractVertSystemClick(Me, New EventArgs)
    End Sub

    ''' <summary>
    ''' The tree has two levels, so the speciality is either the selected root or the parent of the
    ''' selected box. The new node is keyed by its id and selected, which triggers AfterSelect.
    ''' </summary>
    Private Sub tsrAddPower_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsrBtnAddPower.Click
        If Me.tvwPowerBoxList.SelectedNode Is Nothing Then
            MessageBox.Show(Me, "选择要新建配电箱的节点。", "提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If
        Dim speciaNode As TreeNode = Nothing
        If Me.tvwPowerBoxList.SelectedNode.Level = 0 Then
            speciaNode = Me.tvwPowerBoxList.SelectedNode
        Else
            speciaNode = Me.tvwPowerBoxList.SelectedNode.Parent
        End If
        Dim powerBoxData As GardaTro.Electrical.ElectricPowerBoxData = Me.dtElecCircuit.AddPowerBoxItem(speciaNode.Text, Me.KindProjId)
        Me.tvwPowerBoxList.SelectedNode = speciaNode.Nodes.Add(powerBoxData.PowerBoxId.ToString, powerBoxData.PowerBoxName)
    End Sub

    ''' <summary>
    ''' Only level-1 box nodes can be deleted. The node leaves the tree only when DeletePowerBoxItem
    ''' returns True, so the tree never drops a box the table kept.
    ''' </summary>
    Private Sub tsrBtnDeletePower_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsrBtnDeletePower.Click
        If Me.tvwPowerBoxList.SelectedNode Is Nothing OrElse Me.tvwPowerBoxList.SelectedNode.Level <> 1 Then
            MessageBox.Show(Me, "选择要删除的配电箱节点。", "提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
        ElseIf Me.dtElecCircuit.DeletePowerBoxItem(Integer.Parse(Me.tvwPowerBoxList.SelectedNode.Name)) Then
            Me.tvwPowerBoxList.SelectedNode.Remove()
        Else
            MessageBox.Show(Me, "配电箱节点删除失败。", "提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    ''' <summary>
    ''' LabelEdit is switched on just for this edit, and AfterLabelEdit switches it off. Ordinary
    ''' clicks therefore never start a rename.
    ''' </summary>
    Private Sub tsrBtnRenamePower_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsrBtnRenamePower.Click
        If Me.tvwPowerBoxList.SelectedNode Is Nothing OrElse Me.tvwPowerBoxList.SelectedNode.Level <> 1 Then
            MessageBox.Show(Me, "未选择任何节点或当前节点不支持重命名。", "提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            Me.tvwPowerBoxList.LabelEdit = True
            Me.tvwPowerBoxList.SelectedNode.BeginEdit()
        End If
    End Sub

    ''' <summary>
    ''' The copy is added as a sibling under the same speciality node and then selected.
    ''' </summary>
    Private Sub tsrMnuCopyPower_Click(sender As Object, e As EventArgs) Handles tsrMnuCopyPower.Click
        If Me.tvwPowerBoxList.SelectedNode Is Nothing OrElse Me.tvwPowerBoxList.SelectedNode.Level = 0 Then
            MessageBox.Show(Me, "选择要复制的配电箱节点。", "提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If

        Dim newPowerBox As ElectricPowerBoxData = Me.dtElecCircuit.CopyPowerBoxItem(Integer.Parse(Me.tvwPowerBoxList.SelectedNode.Name))
        Me.tvwPowerBoxList.SelectedNode = Me.tvwPowerBoxList.SelectedNode.Parent.Nodes.Add(newPowerBox.PowerBoxId.ToString, newPowerBox.PowerBoxName)
    End Sub

    ''' <summary>
    ''' Box commands are enabled only for box nodes. Selecting a root leaves the grid bound to
    ''' whatever box was shown before.
    ''' </summary>
    Private Sub tvwPowerBoxList_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvwPowerBoxList.AfterSelect
        If e.Node.Level = 0 Then
            Me.tsrBtnDeletePower.Enabled = False
            Me.tsrMnuDeletePower.Enabled = False
            Me.tsrBtnRenamePower.Enabled = False
            Me.tsrMnuRenamePower.Enabled = False
            Me.tsrBtnMoveUpPower.Enabled = False
            Me.tsrMnuMoveUpPower.Enabled = False
            Me.tsrBtnMoveDownPower.Enabled = False
            Me.tsrMnuMoveDownPower.Enabled = False
            Me.tsrMnuCopyPower.Enabled = False
        Else
            Me.tsrBtnDeletePower.Enabled = True
            Me.tsrMnuDeletePower.Enabled = True
            Me.tsrBtnRenamePower.Enabled = True
            Me.tsrMnuRenamePower.Enabled = True
            Me.tsrBtnMoveUpPower.Enabled = True
            Me.tsrMnuMoveUpPower.Enabled = True
            Me.tsrBtnMoveDownPower.Enabled = True
            Me.tsrMnuMoveDownPower.Enabled = True
            Me.tsrMnuCopyPower.Enabled = True
            Me.gcElecCircuit.DataSource = Me.dtElecCircuit.FilterByPowerBoxId(Integer.Parse(e.Node.Name))
            Me.gvwElecCircuit.RefreshData()
        End If
    End Sub

    ''' <summary>
    ''' A Nothing label means the edit was cancelled, and nothing changes. Setting CancelEdit stops
    ''' the tree from applying the raw text itself. Only a trimmed name that RenamePowerBox accepts
    ''' is written to the node: for example, "  AL1 " becomes "AL1". A False result is reported as a
    ''' name that already exists.
    ''' </summary>
    Private Sub tvwPowerBoxList_AfterLabelEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.NodeLabelEditEventArgs) Handles tvwPowerBoxList.AfterLabelEdit
        Me.tvwPowerBoxList.LabelEdit = False
        If e.Label Is Nothing Then
            Return
        End If
        e.CancelEdit = True
        Dim newName As String = e.Label.Trim
        If String.IsNullOrEmpty(newName) Then
            Windows.Forms.MessageBox.Show(Me, "配电箱名称不能为空。", "提示", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Information)
        ElseIf Me.dtElecCircuit.RenamePowerBox(Integer.Parse(e.Node.Name), newName) Then
            e.Node.Text = newName
        Else
            Windows.Forms.MessageBox.Show(Me, "已存在名为""" & newName & """的配电箱。", "提示", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Information)
        End If
    End Sub
#End Region

#Region "公开方法"
    ''' <summary>
    ''' Writes the pending changes in a single pass over boxes, then a pass over circuits.
    ''' Parameters bind to the "?" markers by position, so each item's Add order must match its
    ''' statement's column order. The first failing statement stops the pass.
    ''' </summary>
    Public Function Save() As Boolean
        Dim bolResult As Boolean = True
        Me.DataDB.SqlParameters.Clear()
        Try
            Dim strInsertSQL As String = "Insert Into Az_Elec_PowerBox(Name,Width,Height,Thickness,Speciality,KindProjId) Values(?,?,?,?,?,?)"
            Dim strUpdateSQL As String = "Update Az_Elec_PowerBox Set Name=?,Width=?,Height=?,Thickness=?,Speciality=? Where ID=?"
            Dim strDeleteSQL As String = "Update Az_Elec_PowerBox Set IsDelete=1 Where ID=?"

            For Each item As GardaTro.Electrical.ElectricPowerBoxData In Me.dtElecCircuit.ItemPowerBoxs
                ' Unchanged items issue no statement at all.
                If item.DataState = AzEnum.DataState.Unchanged Then Continue For
                ' A box deleted before it was ever saved is still inserted, so the database numbers
                ' the boxes after it as the table did.
                If item.DataState <> AzEnum.DataState.Deleted OrElse item.IsUnsaved Then
                    Me.DataDB.SqlParameters.Add(item.PowerBoxName)
                    Me.DataDB.SqlParameters.Add(item.Width)
                    Me.DataDB.SqlParameters.Add(item.Height)
                    Me.DataDB.SqlParameters.Add(item.Thickness)
                    Me.DataDB.SqlParameters.Add(item.SpecialityType.ToString)

                    ' A Modified box is updated, with the id added last to match the Where clause.
                    ' Any other state, such as a new box or an unsaved deleted one, is inserted
                    ' with KindProjId as its sixth value.
                    If item.DataState = AzEnum.DataState.Modified Then
                        Me.DataDB.SqlParameters.Add(item.PowerBoxId)
                        bolResult = Me.DataDB.ExecSQLPara(strUpdateSQL, False, "更新配电箱数据失败。")
                    Else
                        Me.DataDB.SqlParameters.Add(item.KindProjId)
                        bolResult = Me.DataDB.ExecSQLPara(strInsertSQL, False, "新增配电箱数据失败。")
                    End If
                End If
                ' Deletion is a soft delete. The box gets IsDelete=1, then every circuit whose Pid
                ' is this box id is marked the same way, and a failure at either step stops the
                ' save.
                If bolResult AndAlso item.DataState = AzEnum.DataState.Deleted Then
                    Me.DataDB.SqlParameters.Add(item.PowerBoxId)
                    bolResult = Me.DataDB.ExecSQLPara(strDeleteSQL, False, "更新配电箱数据失败。")
                    If bolResult Then
                        bolResult = Me.DataDB.ExecSQLPara("Update Az_Elec_Circuit Set IsDelete=1 Where Pid=" & item.PowerBoxId, False, "更新配电箱数据失败。")
                    End If
                End If

                If Not bolResult Then
                    Exit For
                End If
            Next
            ' A failed statement has rolled the transaction back, so no circuit is written
            ' without its box.
            If Not bolResult Then Return False

            ' The circuit insert supplies ID explicitly as its last column, just as the update
            ' ends with Where ID=?. This lets one parameter block below serve both statements.
            strInsertSQL = "Insert Into Az_Elec_Circuit(Pid,CircuitCode,LineCode1,LineDiameter1,LineCount1,IsCombine1,LineCode2,LineDiameter2,LineCount2,IsCombine2,LayType,DuctCode,DuctDiameter,SystemType,LoadName,LineType,Reserve,SlackFactor,IsUseSlack,ID) Values(?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?)"
            strUpdateSQL = "Update Az_Elec_Circuit Set Pid=?,CircuitCode=?,LineCode1=?,LineDiameter1=?,LineCount1=?,IsCombine1=?,LineCode2=?,LineDiameter2=?,LineCount2=?,IsCombine2=?,LayType=?,DuctCode=?,DuctDiameter=?,SystemType=?,LoadName=?,LineType=?,Reserve=?,SlackFactor=?,IsUseSlack=? Where ID=?"
            strDeleteSQL = "Update Az_Elec_Circuit Set IsDelete=1 Where ID=?"

            For Each item As GardaTro.Electrical.ElectricCircuitData In Me.dtElecCircuit.ItemCircuits
                ' Deleted circuits are only flagged with IsDelete=1. Circuits under a deleted box
                ' were already flagged by Pid in the box pass.
                Select Case item.DataState
                    Case AzEnum.DataState.Unchanged
                        Continue For
                    Case AzEnum.DataState.Deleted
                        Me.DataDB.SqlParameters.Add(item.CircuitId)
                        bolResult = Me.DataDB.ExecSQLPara(strDeleteSQL, False, "更新电气系统定义数据失败。")
                    Case Else
                        Me.DataDB.SqlParameters.Add(item.PowerBoxId)
                        Me.DataDB.SqlParameters.Add(item.CircuitName)
                        Me.DataDB.SqlParameters.Add(item.WiringMaterial1)
                        Me.DataDB.SqlParameters.Add(item.WiringSize1)
                        Me.DataDB.SqlParameters.Add(item.WiringCount1)
                        Me.DataDB.SqlParameters.Add(item.IsCombine1)
                        ' The second wiring is stored as a unit. An empty WiringMaterial2 writes
                        ' NULL to all four LineCode2, LineDiameter2, LineCount2 and IsCombine2
                        ' columns, even if a size or count was set.
                        If String.IsNullOrEmpty(item.WiringMaterial2) Then
                            Me.DataDB.SqlParameters.Add(DBNull.Value)
                            Me.DataDB.SqlParameters.Add(DBNull.Value)
                            Me.DataDB.SqlParameters.Add(DBNull.Value)
                            Me.DataDB.SqlParameters.Add(DBNull.Value)
                        Else
                            Me.DataDB.SqlParameters.Add(item.WiringMaterial2)
                            Me.DataDB.SqlParameters.Add(item.WiringSize2)
                            Me.DataDB.SqlParameters.Add(item.WiringCount2)
                            Me.DataDB.SqlParameters.Add(item.IsCombine2)
                        End If
                        Me.DataDB.SqlParameters.Add(item.LayType)
                        Me.DataDB.SqlParameters.Add(item.PipeMaterial)
                        Me.DataDB.SqlParameters.Add(item.PipeDiameter)
                        Me.DataDB.SqlParameters.Add(item.SystemType.ToString)
                        Me.DataDB.SqlParameters.Add(item.LoadName)
                        Me.DataDB.SqlParameters.Add(item.WiringType.ToString)
                        ' Empty ReserveValue and SlackFactor strings are stored as NULL instead of
                        ' empty text.
                        If String.IsNullOrEmpty(item.ReserveValue) Then
                            Me.DataDB.SqlParameters.Add(DBNull.Value)
                        Else
                            Me.DataDB.SqlParameters.Add(item.ReserveValue)
                        End If
                        If String.IsNullOrEmpty(item.SlackFactor) Then
                            Me.DataDB.SqlParameters.Add(DBNull.Value)
                        Else
                            Me.DataDB.SqlParameters.Add(item.SlackFactor)
                        End If
                        Me.DataDB.SqlParameters.Add(item.IsUseSlackFactor)
                        Me.DataDB.SqlParameters.Add(item.CircuitId)
                        ' Only Modified circuits are updated, and every other non-deleted state is
                        ' inserted.
                        If item.DataState = AzEnum.DataState.Modified Then
                            bolResult = Me.DataDB.ExecSQLPara(strUpdateSQL, False, "更新电气系统定义信息失败。")
                        Else
                            bolResult = Me.DataDB.ExecSQLPara(strInsertSQL, False, "新增电气系统定义信息失败。")
                        End If
                End Select
                If Not bolResult Then
                    Exit For
                End If
            Next
            ' The transaction is committed after both loops, and only when no statement failed.
            ' Any exception returns False.
            If bolResult Then Me.DataDB.CommitTransaction()
            Return bolResult
        Catch ex As Exception
            Return False
        End Try
    End Function
#End Region

End Class
End Namespace
