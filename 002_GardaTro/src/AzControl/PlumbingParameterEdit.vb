' Provides an editor for plumbing calculation parameters, with one tab each for pipe diameters,
' hangers, connection types and insulation thickness. Assigning a CalculateParamData, or its
' Initialized event, rebuilds the tabs and system trees through _dataSource_Initialized. Selecting
' a node in a tree binds the matching grid, and the shared add and delete buttons act on whichever
' tab is selected. The system trees are filled from WaterSystem names but parsed back as
' AzSystemType, so every WaterSystem name must also parse as an AzSystemType.
Imports GardaTro.AzData
Imports GardaTro.AzEnum
Imports GardaTro.AzData.CalcParameter
Imports NetControlEx

Namespace AzControl
''' <summary>
''' 管道专业参数编辑
''' </summary>
''' <remarks></remarks>
Public Class PlumbingParameterEdit

    ''' <summary>
    ''' 设置计算参数数据源
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property DataSource() As CalculateParamData

        Get
            Return Me._dataSource
        End Get
        Set(ByVal value As CalculateParamData)
            ' Clearing the source unbinds all four grids but leaves the tabs and tree nodes as
            ' they were until the next non-null assignment.
            If value Is Nothing Then
                Me.gcConduitDiameter.DataSource = Nothing
                Me.gcConduitHanger.DataSource = Nothing
                Me.gcConduitConnectType.DataSource = Nothing
                Me.gcConduitInsulateThickness.DataSource = Nothing
                Me._dataSource = Nothing
            Else
                ' Re-assigning an object that Equals the current one skips the rebuild. The
                ' handler is called directly here because the Initialized event fires only when
                ' the data object raises it.
                If Me._dataSource Is Nothing OrElse Not value.Equals((Me._dataSource)) Then
                    Me._dataSource = value
                    Me._dataSource_Initialized(Me._dataSource, New EventArgs)
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' WithEvents means every later Initialized event from this object also rebuilds the whole
    ''' editor.
    ''' </summary>
    Private WithEvents _dataSource As CalculateParamData
    ''' <summary>
    ''' For each of the four sections, its tab is shown only when that section's data is not
    ''' Nothing. A tab removed earlier and then re-added with TabPages.Add goes to the end of the
    ''' tab strip, so tab order can change between data sources.
    ''' </summary>
    Private Sub _dataSource_Initialized(sender As Object, e As EventArgs) Handles _dataSource.Initialized
        ' The diameter grid is bound before the null check, so a missing diameter list leaves the
        ' grid bound to Nothing.
        Me.gcConduitDiameter.DataSource = Me.DataSource.ConduitDiameter
        If Me.DataSource.ConduitDiameter Is Nothing Then
            If Me.tacPlumbingParam.TabPages.Contains(Me.tapConduitDiameter) Then
                Me.tacPlumbingParam.TabPages.Remove(Me.tapConduitDiameter)
            End If
        Else
            If Me.tacPlumbingParam.TabPages.Contains(Me.tapConduitDiameter) = False Then
                Me.tacPlumbingParam.TabPages.Add(Me.tapConduitDiameter)
            End If
        End If

        If Me.DataSource.ConduitHanger Is Nothing Then
            If Me.tacPlumbingParam.TabPages.Contains(Me.tapConduitHanger) Then
                Me.tacPlumbingParam.TabPages.Remove(Me.tapConduitHanger)
            End If
        Else
            If Me.tacPlumbingParam.TabPages.Contains(Me.tapConduitHanger) = False Then
                Me.tacPlumbingParam.TabPages.Add(Me.tapConduitHanger)
            End If
            ' The hanger tree is loaded only for the ConduitHangerModelB form. Other hanger types
            ' show the tab with an empty tree.
            If TypeOf Me.DataSource.ConduitHanger Is ConduitHangerModelB Then
                Me.LoadConduitHangerData(DirectCast(Me.DataSource.ConduitHanger, ConduitHangerModelB))
            End If
        End If

        If Me.DataSource.ConduitConnect Is Nothing Then
            If Me.tacPlumbingParam.TabPages.Contains(Me.tapConduitConnectType) Then
                Me.tacPlumbingParam.TabPages.Remove(Me.tapConduitConnectType)
            End If
        Else
            If Me.tacPlumbingParam.TabPages.Contains(Me.tapConduitConnectType) = False Then
                Me.tacPlumbingParam.TabPages.Add(Me.tapConduitConnectType)
            End If
            Me.LoadConduitConnectData(DataSource.ConduitConnect)
        End If

        If Me.DataSource.ConduitInsulateThickness Is Nothing Then
            If Me.tacPlumbingParam.TabPages.Contains(Me.tapConduitInsulation) Then
                Me.tacPlumbingParam.TabPages.Remove(Me.tapConduitInsulation)
            End If
        Else
            If Me.tacPlumbingParam.TabPages.Contains(Me.tapConduitInsulation) = False Then
                Me.tacPlumbingParam.TabPages.Add(Me.tapConduitInsulation)
            End If
            Me.LoadConduitInsulateThickness(DataSource.ConduitInsulateThickness)
        End If
    End Sub

    Private Sub btnAddParam_Click(sender As Object, e As EventArgs) Handles btnAddParam.Click
        ' Dispatch depends on the selected tab's caption text, so these literals must match the
        ' designer captions exactly.
        If Me.tacPlumbingParam.SelectedTab.Text = "管道管径" Then
            Dim rowHandle As Integer = Me.DataSource.ConduitDiameter.Add()
            Me.gvwConduitDiameter.FocusedRowHandle = rowHandle
            Me.gvwConduitDiameter.RefreshData()
        ElseIf Me.tacPlumbingParam.SelectedTab.Text = "管道支架" Then
            If TypeOf Me.DataSource.ConduitHanger Is ConduitHangerModelB Then
                Dim hangerModel = DirectCast(Me.DataSource.ConduitHanger, ConduitHangerModelB)
                Dim systemType As AzSystemType = [Enum].Parse(GetType(AzSystemType), Me.tvwConduitHanger.SelectedNode.Text)
                ' An unbound grid means AfterSelect found no data for this system. The first Add
                ' creates that system's data, and only then is there a HangerFactorItem list to
                ' bind.
                If Me.gcConduitHanger.DataSource Is Nothing Then
                    hangerModel.Add(systemType)
                    Me.gcConduitHanger.DataSource = hangerModel.GetSystemData(systemType).HangerFactorItem
                Else
                    Dim rowHandle As Integer = hangerModel.Add(systemType)
                    Me.gvwConduitHanger.FocusedRowHandle = rowHandle
                    Me.gvwConduitHanger.RefreshData()
                End If
            End If

        ElseIf Me.tacPlumbingParam.SelectedTab.Text = "管道连接" Then
            ' Level 0 nodes are systems and level 1 nodes are materials. Connection types belong
            ' to a material, so a system node is rejected here.
            If Me.tvwConduitConnect.SelectedNode.Level = 0 Then
                MessageBox.Show("请先定义管道材质节点或选择要添加连接方式的管道材质节点。", "提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                Dim materialNode = Me.tvwConduitConnect.SelectedNode
                Dim systemType As AzSystemType = [Enum].Parse(GetType(AzSystemType), materialNode.Parent.Text)
                Dim rowHandle As Integer = DataSource.ConduitConnect.AddConnectType(systemType, materialNode.Text)
                Me.gvwConduitConnectMaterial.FocusedRowHandle = rowHandle
                Me.gvwConduitConnectMaterial.RefreshData()
            End If
        ElseIf Me.tacPlumbingParam.SelectedTab.Text = "管道保温厚度" Then
            ' Add runs before the binding check so that GetSystemData returns the system entry the
            ' Add has just created.
            Dim systemType As AzSystemType = [Enum].Parse(GetType(AzSystemType), Me.tvwConduitInsulateThickness.SelectedNode.Text)
            Dim rowHandle As Integer = DataSource.ConduitInsulateThickness.Add(systemType)
            If Me.gcConduitInsulateThickness.DataSource Is Nothing Then
                Me.gcConduitInsulateThickness.DataSource = DataSource.ConduitInsulateThickness.GetSystemData(systemType).InsulateThicknessItem
            End If
            Me.gvwConduitInsulateThickness.FocusedRowHandle = rowHandle
            Me.gvwConduitInsulateThickness.RefreshData()
        End If
    End Sub

    ''' <summary>
    ''' Deletion goes through the grid view of the current tab, so only rows selected in that grid
    ''' are affected.
    ''' </summary>
    Private Sub btnDeleteParam_Click(sender As Object, e As EventArgs) Handles btnDeleteParam.Click
        If Me.tacPlumbingParam.SelectedTab.Text = "管道管径" Then
            Me.gvwConduitDiameter.DeleteSelectedRows()
        ElseIf Me.tacPlumbingParam.SelectedTab.Text = "管道支架" Then
            Me.gvwConduitHanger.DeleteSelectedRows()
        ElseIf Me.tacPlumbingParam.SelectedTab.Text = "管道连接" Then
            Me.gvwConduitConnectMaterial.DeleteSelectedRows()
        ElseIf Me.tacPlumbingParam.SelectedTab.Text = "管道保温厚度" Then
            Me.gvwConduitInsulateThickness.DeleteSelectedRows()
        End If
    End Sub

    Private Sub tsrBtnAddConduitConnect_Click(sender As Object, e As EventArgs) Handles tsrBtnAddConduitConnect.Click
        Dim materialNode As TreeNode = Nothing
        ' The new material always goes under a system node. The parent is used when a material
        ' node is selected, which relies on the tree being only two levels deep.
        If Me.tvwConduitConnect.SelectedNode.Level = 0 Then
            materialNode = Me.tvwConduitConnect.SelectedNode
        Else
            materialNode = Me.tvwConduitConnect.SelectedNode.Parent
        End If
        Dim systemType As AzSystemType = [Enum].Parse(GetType(AzSystemType), materialNode.Text)
        Dim material As ConduitConnectMaterialA = DataSource.ConduitConnect.AddMaterial(systemType)
        ' The new material gets one connection type straight away, under the name AddMaterial
        ' assigned to it.
        DataSource.ConduitConnect.AddConnectType(systemType, material.Material)
        Me.tvwConduitConnect.SelectedNode = materialNode.Nodes.Add(material.Material)
        ' Label editing is switched on only for this edit. AfterLabelEdit switches it off again,
        ' so clicking a node does not start a rename.
        Me.tvwConduitConnect.LabelEdit = True
        Me.tvwConduitConnect.SelectedNode.BeginEdit()
    End Sub

    Private Sub tsrBtnDeleteConduitConnect_Click(sender As Object, e As EventArgs) Handles tsrBtnDeleteConduitConnect.Click
        ' This button is enabled only while a level 1 material node is selected (see
        ' tvwConduitConnect_AfterSelect), so Parent here is the system node.
        Dim materialNode As TreeNode = Me.tvwConduitConnect.SelectedNode
        Dim systemType As AzSystemType = [Enum].Parse(GetType(AzSystemType), materialNode.Parent.Text)
        If MessageBox.Show(Me, "确定删除节点""" & materialNode.Text & """及其所辖的所有管道连接方式？", "提示", MessageBoxButtons.YesNo, MessageBoxIcon.Asterisk) = Windows.Forms.DialogResult.Yes Then
            ' The tree node is removed only after the model reports success, which keeps the tree
            ' and the model in step.
            If DataSource.ConduitConnect.RemoveMaterial(systemType, materialNode.Text) Then
                materialNode.Remove()
            Else
                MessageBox.Show(Me, "移除管道材质节点失败。", "提示", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End If
    End Sub

    Private Sub tsrBtnConduitConnectRename_Click(sender As Object, e As EventArgs) Handles tsrBtnConduitConnectRename.Click
        Me.tvwConduitConnect.LabelEdit = True
        Me.tvwConduitConnect.SelectedNode.BeginEdit()
    End Sub

    Private Sub tvwConduitInsulateThickness_AfterSelect(sender As Object, e As TreeViewEventArgs) Handles tvwConduitInsulateThickness.AfterSelect
        Dim systemType As AzSystemType = [Enum].Parse(GetType(AzSystemType), e.Node.Text)
        Dim insulateThicknessSystem As ConduitInsulateSystemA = DataSource.ConduitInsulateThickness.GetSystemData(systemType)
        If insulateThicknessSystem Is Nothing Then
            Me.gcConduitInsulateThickness.DataSource = Nothing
        Else
            Me.gcConduitInsulateThickness.DataSource = insulateThicknessSystem.InsulateThicknessItem
        End If
    End Sub

    Private Sub tvwConduitHanger_AfterSelect(sender As Object, e As TreeViewEventArgs) Handles tvwConduitHanger.AfterSelect
        If TypeOf Me.DataSource.ConduitHanger Is ConduitHangerModelB Then
            Dim systemType As AzSystemType = [Enum].Parse(GetType(AzSystemType), e.Node.Text)
            Dim hangerSystem As ConduitHangerSystemB = DirectCast(Me.DataSource.ConduitHanger, ConduitHangerModelB).GetSystemData(systemType)
            If hangerSystem Is Nothing Then
                Me.gcConduitHanger.DataSource = Nothing
            Else
                Me.gcConduitHanger.DataSource = hangerSystem.HangerFactorItem
            End If
        End If
    End Sub

    Private Sub tvwConduitConnect_AfterSelect(sender As Object, e As TreeViewEventArgs) Handles tvwConduitConnect.AfterSelect
        ' The connection type grid keeps its previous binding when a system node is selected. Only
        ' material nodes rebind it.
        If e.Node.Level = 0 Then
            Me.tsrBtnDeleteConduitConnect.Enabled = False
            Me.tsrBtnConduitConnectRename.Enabled = False
        Else
            Me.tsrBtnDeleteConduitConnect.Enabled = True
            Me.tsrBtnConduitConnectRename.Enabled = True
            Dim systemType As AzSystemType = [Enum].Parse(GetType(AzSystemType), e.Node.Parent.Text)
            Me.gcConduitConnectType.DataSource = DataSource.ConduitConnect.GetConnectTypes(systemType, e.Node.Text)
        End If
    End Sub

    Private Sub tvwConduitConnect_AfterLabelEdit(sender As Object, e As NodeLabelEditEventArgs) Handles tvwConduitConnect.AfterLabelEdit
        ' Label is Nothing when the edit is cancelled. Root nodes have no Parent and are system
        ' names, which are never renamed.
        If e.Label IsNot Nothing AndAlso e.Node.Parent IsNot Nothing Then
            If e.Label.Trim.Length = 0 Then
                MessageBox.Show("管道材质名称不能为空。", "提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                Dim exist As Boolean = False
                ' The check is case-insensitive. For example, a label of "  pe " becomes "PE" and
                ' clashes with an existing node "Pe".
                Dim materialName As String = UCase(e.Label.Trim)
                For Each childNode As TreeNode In e.Node.Parent.Nodes
                    ' The node being edited is also in Parent.Nodes. Renaming a material to its
                    ' own current text, after trimming and upper-casing, is therefore reported as
                    ' already existing. The comparison is against the upper-cased stored node
                    ' texts.
                    If UCase(childNode.Text) = materialName Then
                        exist = True
                        Exit For
                    End If
                Next
                If exist Then
                    MessageBox.Show("管道材质""" & materialName & """已存在。", "提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    Dim systemType As AzSystemType = [Enum].Parse(GetType(AzSystemType), e.Node.Parent.Text)
                    ' The model is looked up by the old node text and receives the untrimmed
                    ' label, while the node shows the trimmed label. With "  pe ", the node text
                    ' becomes "pe" only if ModifyMaterialName returns True.
                    If DataSource.ConduitConnect.ModifyMaterialName(systemType, e.Node.Text, e.Label) Then
                        e.Node.Text = e.Label.Trim
                    End If
                End If
            End If
        End If
        ' The edit is always cancelled so the TreeView never applies the raw label itself. Node
        ' text changes only through the assignment above, after validation and a successful model
        ' update.
        e.CancelEdit = True
        Me.tvwConduitConnect.LabelEdit = False
    End Sub


    Private Sub LoadConduitConnectData(conduitConnectModel As ConduitConnectModelA)
        Me.tvwConduitConnect.Nodes.Clear()
        ' Every WaterSystem name gets a root node before the materials are placed. A SystemType in
        ' the model with no matching WaterSystem name makes the dictionary lookup below throw.
        Dim systemNodes As New Dictionary(Of String, TreeNode)
        For Each systemName As String In [Enum].GetNames(GetType(WaterSystem))
            systemNodes.Add(systemName, Me.tvwConduitConnect.Nodes.Add(systemName))
        Next
        Dim systemNode As TreeNode
        For Each systemModel In conduitConnectModel.Items
            systemNode = systemNodes.Item(systemModel.SystemType.ToString)
            For Each materialModel In systemModel.MaterialItem
                systemNode.Nodes.Add(materialModel.Material)
            Next
        Next
        Me.tvwConduitConnect.ExpandAll()
        ' Selecting the first root node, a system node, goes through AfterSelect and so disables
        ' the delete and rename buttons.
        Me.tvwConduitConnect.SelectedNode = Me.tvwConduitConnect.Nodes(0)
    End Sub

    Private Sub LoadConduitHangerData(conduitHangerModel As ConduitHangerModelB)
        Me.tvwConduitHanger.Nodes.Clear()
        For Each systemName As String In [Enum].GetNames(GetType(WaterSystem))
            Me.tvwConduitHanger.Nodes.Add(systemName)
        Next
        ' Selecting the first system node lets tvwConduitHanger_AfterSelect bind the hanger grid
        ' for that system. The model parameter is not read here, because the data comes from
        ' GetSystemData at selection time.
        Me.tvwConduitHanger.SelectedNode = Me.tvwConduitHanger.Nodes(0)
    End Sub


    Private Sub LoadConduitInsulateThickness(conduitInsulateThicknessModel As ConduitInsulateThicknessModelA)
        Me.tvwConduitInsulateThickness.Nodes.Clear()
        For Each systemName As String In [Enum].GetNames(GetType(WaterSystem))
            Me.tvwConduitInsulateThickness.Nodes.Add(systemName)
        Next
        ' As with the hanger tree, the grid is bound in AfterSelect through GetSystemData. A
        ' system without data leaves the grid unbound until the first Add creates its entry.
        Me.tvwConduitInsulateThickness.SelectedNode = Me.tvwConduitInsulateThickness.Nodes(0)
    End Sub
End Class
End Namespace
