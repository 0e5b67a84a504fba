' Provides the editing panel for four sets of HVAC standard parameters held by a
' CalculateParamData object: duct thickness, duct hanger factors, refrigerant pipe diameter and
' pipe insulation thickness. Assigning DataSource, or a later Initialized event from that object,
' rebuilds the panel by showing a tab only for sections whose data is present and filling each
' section's tree and grid. Tree selection decides which item list a grid is bound to. The shared
' Add and Delete buttons branch on the selected tab's caption, and the toolbar buttons add, delete
' or rename material nodes through the model before changing the tree.
Imports GardaTro.AzData
Imports GardaTro.AzData.CalcParameter


Namespace AzControl
Public Class HvacParameterEdit

#Region "行业标准参数UI管理"
    ''' <summary>
    ''' Declared WithEvents so that Initialized raised by the data object itself re-runs the rebuild
    ''' handler, not just assignments through the property.
    ''' </summary>
    Private WithEvents _dataSource As CalculateParamData
    Public Property DataSource() As CalculateParamData
        Get
            Return _dataSource
        End Get
        Set(ByVal value As CalculateParamData)
            ' Clearing only unbinds the four grids and drops the reference; tree nodes and tab
            ' pages from the last load stay as they were.
            If value Is Nothing Then
                gcAirDuctThickness.DataSource = Nothing
                gcAirDuctHanger.DataSource = Nothing
                gcAirConditionPipeDiameter.DataSource = Nothing
                gcConduitInsulateThickness.DataSource = Nothing

                _dataSource = Nothing
            Else
                ' Assigning an object that Equals the current one returns early, so it does not
                ' rebuild trees or reset selections.
                If _dataSource IsNot Nothing AndAlso value.Equals(_dataSource) Then
                    Return
                End If
                _dataSource = value
                ' The handler is called directly because assigning the field raises no Initialized
                ' event; this performs the first load.
                _dataSource_Initialized(_dataSource, New EventArgs)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Each of the four sections follows the same rule: if its model is Nothing its tab is removed,
    ''' otherwise the tab is made present and its tree or grid is loaded. TabPages.Add appends, so a
    ''' tab removed by one load and restored by a later one ends up last.
    ''' </summary>
    Private Sub _dataSource_Initialized(sender As Object, e As System.EventArgs) Handles _dataSource.Initialized
        '风管厚度
        If _dataSource.AirDuctThickness Is Nothing Then
            If tacHvacParam.TabPages.Contains(tapAirDuctThickness) Then
                tacHvacParam.TabPages.Remove(tapAirDuctThickness)
            End If
        Else
            If Not tacHvacParam.TabPages.Contains(tapAirDuctThickness) Then
                tacHvacParam.TabPages.Add(tapAirDuctThickness)
            End If

            LoadAirDuctThickness(_dataSource.AirDuctThickness)
        End If

        '风管支架
        If _dataSource.AirDuctHanger Is Nothing Then
            If tacHvacParam.TabPages.Contains(tapAirDuctHanger) Then
                tacHvacParam.TabPages.Remove(tapAirDuctHanger)
            End If
        Else
            If Not tacHvacParam.TabPages.Contains(tapAirDuctHanger) Then
                tacHvacParam.TabPages.Add(tapAirDuctHanger)
            End If

            LoadAirDuctHanger(_dataSource.AirDuctHanger)
        End If

        '冷媒管径
        If _dataSource.AirConditionPipe Is Nothing Then
            If tacHvacParam.TabPages.Contains(tapAirConditionPipeDiameter) Then
                tacHvacParam.TabPages.Remove(tapAirConditionPipeDiameter)
            End If
        Else
            If Not tacHvacParam.TabPages.Contains(tapAirConditionPipeDiameter) Then
                tacHvacParam.TabPages.Add(tapAirConditionPipeDiameter)
            End If

            ' The refrigerant pipe section has no tree, so its grid is bound straight to the
            ' model.
            gcAirConditionPipeDiameter.DataSource = _dataSource.AirConditionPipe
        End If

        '保温厚度
        If _dataSource.ConduitInsulateThickness Is Nothing Then
            If tacHvacParam.TabPages.Contains(tapPipeInsulateThickness) Then
                tacHvacParam.TabPages.Remove(tapPipeInsulateThickness)
            End If
        Else
            If Not tacHvacParam.TabPages.Contains(tapPipeInsulateThickness) Then
                tacHvacParam.TabPages.Add(tapPipeInsulateThickness)
            End If

            LoadConduitInsulateThickness(_dataSource.ConduitInsulateThickness)
        End If
    End Sub

    Private Sub btnAddParam_Click(sender As System.Object, e As System.EventArgs) Handles btnAddParam.Click
        ' The branch is chosen by the selected tab's caption text, so changing a caption in the
        ' designer makes its case match nothing and the buttons do nothing on that tab.
        Dim tabText = tacHvacParam.SelectedTab.Text
        Select Case tabText
            Case "风管厚度"
                Dim nodMaterial = tvwAirDuctThickness.SelectedNode
                ' Level 0 nodes are materials; thickness rows belong to a pressure-level child,
                ' whose parent text names the material.
                If nodMaterial Is Nothing OrElse nodMaterial.Level = 0 Then
                    MessageBox.Show("请选择要添加风管厚度数据的风管压力级别节点。", "提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    Dim pressureLevel = CType([Enum].Parse(GetType(AzEnum.AirDuctPressureLevel), nodMaterial.Text), AzEnum.AirDuctPressureLevel)
                    ' An unbound grid means the tree's AfterSelect found no pressure data for this
                    ' material and level. Adding creates it, and the grid is then bound to the new
                    ' item list. Otherwise the value AddThickness returns becomes the focused row
                    ' handle, so it must match the new row's position in the bound list.
                    If gcAirDuctThickness.DataSource Is Nothing Then
                        DataSource.AirDuctThickness.AddThickness(nodMaterial.Parent.Text, pressureLevel)
                        gcAirDuctThickness.DataSource = DataSource.AirDuctThickness.GetPressureData(nodMaterial.Parent.Text, pressureLevel).ThicknessItem
                    Else
                        gvwAirDuctThickness.FocusedRowHandle = DataSource.AirDuctThickness.AddThickness(nodMaterial.Parent.Text, pressureLevel)
                        gvwAirDuctThickness.RefreshData()
                    End If
                End If
            Case "风管支架"
                If tvwAirDuctHanger.SelectedNode Is Nothing OrElse tvwAirDuctHanger.SelectedNode.Level = 0 Then
                    MessageBox.Show(Me, "选择要添加风管支架系数的风管材质节点。", "提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    Dim nodMaterial = tvwAirDuctHanger.SelectedNode
                    ' In the hanger tree the roots are cross-section names, so the parent's text
                    ' is parsed into the enum and the selected node's text is the material.
                    Dim crossSection = CType([Enum].Parse(GetType(AzEnum.AirDuctCrossSectionType), nodMaterial.Parent.Text), AzEnum.AirDuctCrossSectionType)
                    gvwAirDuctHanger.FocusedRowHandle = DataSource.AirDuctHanger.AddHangerFactor(crossSection, nodMaterial.Text)
                    gvwAirDuctHanger.RefreshData()
                End If
            Case "冷媒管径"
                gvwAirConditionPipeDiameter.FocusedRowHandle = DataSource.AirConditionPipe.Add
                gvwAirConditionPipeDiameter.RefreshData()
            Case "管道保温厚度"
                ' Every node in this tree is a root whose text must parse as AzSystemType. The row
                ' is added to the model first, then the grid is bound if it had no list yet, or
                ' else refreshed.
                Dim systemType = CType([Enum].Parse(GetType(AzEnum.AzSystemType), tvwConduitInsulateThickness.SelectedNode.Text), AzEnum.AzSystemType)
                gvwConduitInsulateThickness.FocusedRowHandle = DataSource.ConduitInsulateThickness.Add(systemType)
                If gcConduitInsulateThickness.DataSource Is Nothing Then
                    gcConduitInsulateThickness.DataSource = DataSource.ConduitInsulateThickness.GetSystemData(systemType).InsulateThicknessItem
                Else
                    gvwConduitInsulateThickness.RefreshData()
                End If

        End Select
    End Sub

    Private Sub btnDeleteParam_Click(sender As System.Object, e As System.EventArgs) Handles btnDeleteParam.Click
        Dim tabText = tacHvacParam.SelectedTab.Text
        Select Case tabText
            Case "风管厚度"
                ' Rows are removed through the grid view acting on its bound list; no model method
                ' is called here.
                gvwAirDuctThickness.DeleteSelectedRows()
            Case "风管支架"
                gvwAirDuctHanger.DeleteSelectedRows()
            Case "冷媒管径"
                gvwAirConditionPipeDiameter.DeleteSelectedRows()
            Case "管道保温厚度"
                gvwConduitInsulateThickness.DeleteSelectedRows()
        End Select
    End Sub

    Private Sub tsrBtnAirDuctThicknessAdd_Click(sender As System.Object, e As System.EventArgs) Handles tsrBtnAirDuctThicknessAdd.Click
        ' AddMaterial supplies the new material and its name. The node gets one child per pressure
        ' level, the same shape LoadAirDuctThickness builds, and is then put into label editing so
        ' the user can rename it at once.
        Dim model = DataSource.AirDuctThickness.AddMaterial()
        Dim node = tvwAirDuctThickness.Nodes.Add(model.Material)
        For Each item In [Enum].GetNames(GetType(AzEnum.AirDuctPressureLevel))
            node.Nodes.Add(item)
        Next
        node.Expand()
        tvwAirDuctThickness.SelectedNode = node

        ' LabelEdit is switched on only for this edit; AfterLabelEdit turns it off again.
        tvwAirDuctThickness.LabelEdit = True
        tvwAirDuctThickness.SelectedNode.BeginEdit()
    End Sub

    Private Sub tsrBtnAirDuctThicknessDelete_Click(sender As System.Object, e As System.EventArgs) Handles tsrBtnAirDuctThicknessDelete.Click
        ' The tree node is removed only when the model reports that it removed the material, so
        ' tree and model stay in step. The button is enabled only while a level 0 material node is
        ' selected.
        If DataSource.AirDuctThickness.RemoveMaterial(tvwAirDuctThickness.SelectedNode.Text) Then
            tvwAirDuctThickness.SelectedNode.Remove()
        End If
    End Sub

    Private Sub tsrBtnAirDuctThicknessRename_Click(sender As System.Object, e As System.EventArgs) Handles tsrBtnAirDuctThicknessRename.Click
        tvwAirDuctThickness.LabelEdit = True
        tvwAirDuctThickness.SelectedNode.BeginEdit()
    End Sub

    Private Sub tsrBtnAirDuctHangerAdd_Click(sender As System.Object, e As System.EventArgs) Handles tsrBtnAirDuctHangerAdd.Click
        Dim nodParent As TreeNode = Nothing
        ' The cross-section root is found whether a root or a material child is selected.
        If tvwAirDuctHanger.SelectedNode.Level = 0 Then
            nodParent = tvwAirDuctHanger.SelectedNode
        Else
            nodParent = tvwAirDuctHanger.SelectedNode.Parent
        End If
        Dim crossSection = CType([Enum].Parse(GetType(AzEnum.AirDuctCrossSectionType), nodParent.Text), AzEnum.AirDuctCrossSectionType)
        Dim model = DataSource.AirDuctHanger.AddMaterial(crossSection)
        ' A new hanger material also gets one factor row at once, and that row's handle is focused
        ' in the grid.
        gvwAirDuctHanger.FocusedRowHandle = DataSource.AirDuctHanger.AddHangerFactor(crossSection, model.Material)
        tvwAirDuctHanger.SelectedNode = nodParent.Nodes.Add(model.Material)

        tvwAirDuctHanger.LabelEdit = True
        tvwAirDuctHanger.SelectedNode.BeginEdit()
    End Sub

    Private Sub tsrBtnAirDuctHangerDelete_Click(sender As System.Object, e As System.EventArgs) Handles tsrBtnAirDuctHangerDelete.Click
        Dim nodAirDuctMaterial = tvwAirDuctHanger.SelectedNode
        ' The delete button is enabled only at level 1, so the parent is always a cross-section
        ' root.
        Dim crossSection = CType([Enum].Parse(GetType(AzEnum.AirDuctCrossSectionType), nodAirDuctMaterial.Parent.Text), AzEnum.AirDuctCrossSectionType)
        If DataSource.AirDuctHanger.RemoveMaterial(crossSection, nodAirDuctMaterial.Text) Then
            nodAirDuctMaterial.Remove()
        End If
    End Sub

    Private Sub tsrBtnAirDuctHangerRename_Click(sender As System.Object, e As System.EventArgs) Handles tsrBtnAirDuctHangerRename.Click
        tvwAirDuctHanger.LabelEdit = True
        tvwAirDuctHanger.SelectedNode.BeginEdit()
    End Sub

    Private Sub tvwAirDuctThickness_AfterLabelEdit(sender As System.Object, e As System.Windows.Forms.NodeLabelEditEventArgs) Handles tvwAirDuctThickness.AfterLabelEdit
        ' A Nothing label means the edit ended without a change, so nothing is applied and the
        ' node keeps its text.
        If e.Label Is Nothing Then

        ElseIf e.Label.Trim.Length = 0 Then
            MessageBox.Show("风管材质名称不能为空。", "提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            Dim exists = False
            ' The trimmed label is upper-cased and then compared with node text ignoring case. The
            ' edited node is in the same collection, so its own upper-cased name counts as
            ' existing.
            Dim label = UCase(e.Label.Trim)
            For Each tnode As TreeNode In e.Node.TreeView.Nodes
                If String.Equals(tnode.Text, label, StringComparison.OrdinalIgnoreCase) Then
                    exists = True
                    Exit For
                End If
            Next

            If exists Then
                MessageBox.Show("风管材质""" & label & """已存在。", "提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                ' The model receives the trimmed label as typed, not the upper-cased form used for
                ' the duplicate check; e.g. " pvc " is checked as "PVC" and stored as "pvc".
                If DataSource.AirDuctThickness.ModifyMaterial(e.Node.Text, e.Label.Trim) Then
                    e.Node.Text = e.Label.Trim
                End If
            End If
        End If

        ' The tree's own label commit is always cancelled, so node text changes only through the
        ' assignment above after the model accepted the rename.
        e.CancelEdit = True
        tvwAirDuctThickness.LabelEdit = False
    End Sub

    Private Sub tvwAirDuctThickness_AfterSelect(sender As System.Object, e As System.Windows.Forms.TreeViewEventArgs) Handles tvwAirDuctThickness.AfterSelect
        ' Material roots enable delete and rename and leave the grid empty. A pressure-level child
        ' binds its thickness list, or leaves the grid unbound when no data exists yet, which the
        ' Add button relies on.
        If e.Node.Level = 0 Then
            tsrBtnAirDuctThicknessDelete.Enabled = True
            tsrBtnAirDuctThicknessRename.Enabled = True

            gcAirDuctThickness.DataSource = Nothing
        Else
            tsrBtnAirDuctThicknessDelete.Enabled = False
            tsrBtnAirDuctThicknessRename.Enabled = False

            Dim pressureLevel = CType([Enum].Parse(GetType(AzEnum.AirDuctPressureLevel), e.Node.Text), AzEnum.AirDuctPressureLevel)
            Dim model = DataSource.AirDuctThickness.GetPressureData(e.Node.Parent.Text, pressureLevel)
            If model Is Nothing Then
                gcAirDuctThickness.DataSource = Nothing
            Else
                gcAirDuctThickness.DataSource = model.ThicknessItem
            End If
        End If
    End Sub

    Private Sub tvwAirDuctHanger_AfterSelect(sender As System.Object, e As System.Windows.Forms.TreeViewEventArgs) Handles tvwAirDuctHanger.AfterSelect
        ' The enable logic is reversed from the thickness tree because here the materials are the
        ' level 1 nodes and the roots are cross sections.
        If e.Node.Level = 0 Then
            tsrBtnAirDuctHangerDelete.Enabled = False
            tsrBtnAirDuctHangerRename.Enabled = False

            gcAirDuctHanger.DataSource = Nothing
        Else
            tsrBtnAirDuctHangerDelete.Enabled = True
            tsrBtnAirDuctHangerRename.Enabled = True

            Dim crossSection = CType([Enum].Parse(GetType(AzEnum.AirDuctCrossSectionType), e.Node.Parent.Text), AzEnum.AirDuctCrossSectionType)
            Dim model = DataSource.AirDuctHanger.GetHangerItemData(crossSection, e.Node.Text)
            If model Is Nothing Then
                gcAirDuctHanger.DataSource = Nothing
            Else
                gcAirDuctHanger.DataSource = model.AirDuctHangerItem
            End If
        End If
    End Sub

    Private Sub tvwPipeInsulateThickness_AfterSelect(sender As System.Object, e As System.Windows.Forms.TreeViewEventArgs) Handles tvwConduitInsulateThickness.AfterSelect
        ' Node text must be an AzSystemType name, or Enum.Parse throws.
        Dim SystemType = CType([Enum].Parse(GetType(AzEnum.AzSystemType), e.Node.Text), AzEnum.AzSystemType)
        Dim model = DataSource.ConduitInsulateThickness.GetSystemData(SystemType)
        If model Is Nothing Then
            gcConduitInsulateThickness.DataSource = Nothing
        Else
            gcConduitInsulateThickness.DataSource = model.InsulateThicknessItem
        End If
    End Sub

    Private Sub tvwAirDuctHanger_AfterLabelEdit(sender As System.Object, e As System.Windows.Forms.NodeLabelEditEventArgs) Handles tvwAirDuctHanger.AfterLabelEdit
        If e.Label Is Nothing Then

        ElseIf e.Label.Trim.Length = 0 Then
            MessageBox.Show("风管材质名称不能为空。", "提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            Dim exists = False
            Dim label = UCase(e.Label.Trim)
            ' Only siblings under the same cross section are compared, so one material name may
            ' appear under different cross sections. As in the thickness tree, the edited node's
            ' own text is among those compared.
            For Each tnode As TreeNode In e.Node.Parent.Nodes
                If String.Equals(tnode.Text, label, StringComparison.OrdinalIgnoreCase) Then
                    exists = True
                    Exit For
                End If
            Next

            If exists Then
                MessageBox.Show("风管材质""" & label & """已存在。", "提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                Dim crossSection = CType([Enum].Parse(GetType(AzEnum.AirDuctCrossSectionType), e.Node.Parent.Text), AzEnum.AirDuctCrossSectionType)
                If DataSource.AirDuctHanger.ModifyMaterial(crossSection, e.Node.Text, e.Label.Trim) Then
                    e.Node.Text = e.Label.Trim
                End If
            End If
        End If

        ' The label commit is cancelled here for the same reason: text changes only after
        ' ModifyMaterial succeeds.
        e.CancelEdit = True
        tvwAirDuctHanger.LabelEdit = False
    End Sub

    Private Sub txtAirDuctInsulateThickness_EditValueChanged(sender As Object, e As System.EventArgs) Handles txtAirDuctInsulateThickness.EditValueChanged

    End Sub

    ''' <summary>
    ''' The tree is rebuilt from the model: each material becomes a root with one child for every
    ''' pressure-level name, in the order Enum.GetNames returns them.
    ''' </summary>
    Private Sub LoadAirDuctThickness(airDuctThicknessModel As AirDuctThicknessModelA)
        tvwAirDuctThickness.Nodes.Clear()
        Dim names = [Enum].GetNames(GetType(AzEnum.AirDuctPressureLevel))
        For Each mat In airDuctThicknessModel.Items
            Dim materialNode = New TreeNode(mat.Material)
            For Each name As String In names
                materialNode.Nodes.Add(name)
            Next
            tvwAirDuctThickness.Nodes.Add(materialNode)
        Next

        If tvwAirDuctThickness.Nodes.Count > 0 Then
            ' Selecting the first pressure level of the first material raises AfterSelect, which
            ' binds the grid.
            tvwAirDuctThickness.SelectedNode = tvwAirDuctThickness.Nodes(0).Nodes(0)
        End If
    End Sub

    Private Sub LoadAirDuctHanger(airDuctHangerModel As AirDuctHangerModelB)
        tvwAirDuctHanger.Nodes.Clear()
        ' The dictionary keeps one root per cross section, created in order of first appearance.
        ' For example, items (Rect, A), (Round, B), (Rect, C) give Rect with A and C, then Round
        ' with B. A cross section with no items gets no root.
        Dim hash As New Dictionary(Of AzEnum.AirDuctCrossSectionType, TreeNode)
        For Each item In airDuctHangerModel.Items
            Dim tn As TreeNode = Nothing
            If hash.ContainsKey(item.CrossSection) Then
                tn = hash(item.CrossSection)
            Else
                tn = tvwAirDuctHanger.Nodes.Add(item.CrossSection.ToString)
                hash.Add(item.CrossSection, tn)
            End If

            tn.Nodes.Add(item.Material)
        Next
        tvwAirDuctHanger.ExpandAll()

        ' A material child is selected when one exists, so the grid binds at once; otherwise the
        ' root is selected and the grid stays empty.
        If tvwAirDuctHanger.Nodes.Count > 0 Then
            If tvwAirDuctHanger.Nodes(0).Nodes.Count > 0 Then
                tvwAirDuctHanger.SelectedNode = tvwAirDuctHanger.Nodes(0).Nodes(0)
            Else
                tvwAirDuctHanger.SelectedNode = tvwAirDuctHanger.Nodes(0)
            End If
        End If
    End Sub

    Private Sub LoadConduitInsulateThickness(conduitInsulateThicknessModel As ConduitInsulateThicknessModelA)
        tvwConduitInsulateThickness.Nodes.Clear()
        ' The roots come from the HVACSystem names, while the AfterSelect handler parses node text
        ' as AzSystemType, so every name listed here must also parse there.
        For Each name As String In [Enum].GetNames(GetType(AzEnum.HVACSystem))
            tvwConduitInsulateThickness.Nodes.Add(name)
        Next
        ' Selecting the first root raises AfterSelect, which binds the grid for that system.
        tvwConduitInsulateThickness.SelectedNode = tvwConduitInsulateThickness.Nodes(0)
    End Sub

#End Region
End Class
End Namespace
