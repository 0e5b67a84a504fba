' Shows a calculation-parameter object's three tables (pipe diameter, pipe hanger, bridge hanger)
' in grids, each grid on its own tab. Assigning DataSource, or the bound source raising
' Initialized, rebinds all three grids and shows each tab only while its table is not Nothing. The
' add and delete buttons act on the grid behind the selected tab, which is picked by its caption
' text. The bridge-hanger grid switches between two views by FormatType, and format "A" also fills
' a symbol list that follows the focused row.
Imports GardaTro.AzData.CalcParameter

Namespace AzControl
Public Class ElecParameterEdit
    ''' <summary>
    ''' Declared WithEvents so that Initialized from the current source rebinds the grids. Replacing
    ''' the field stops handling events from the previous source.
    ''' </summary>
    Private WithEvents _dataSource As GardaTro.AzData.CalculateParamData

    Public Property DataSource As GardaTro.AzData.CalculateParamData
        Get
            Return _dataSource
        End Get
        Set(value As GardaTro.AzData.CalculateParamData)
            ' Nothing clears only the grids. The tabs stay as they were.
            If value Is Nothing Then
                Me.gcPipeDiameter.DataSource = Nothing
                Me.gcBridgeHanger.DataSource = Nothing
                Me.gcPipeHanger.DataSource = Nothing
                Me._dataSource = Nothing
            Else
                ' Assigning an object equal to the current one returns without rebinding. Any
                ' other assignment calls the Initialized handler directly instead of waiting for
                ' the event.
                If Not Me._dataSource Is Nothing AndAlso value.Equals(Me._dataSource) Then
                    Return
                Else
                    Me._dataSource = value
                    Me._dataSource_Initialized(Me, New EventArgs)
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Each table is bound first, then its tab is added or removed. TabPages.Add appends at the
    ''' end, so a tab that is removed and later re-added changes the tab order.
    ''' </summary>
    Private Sub _dataSource_Initialized(sender As System.Object, e As System.EventArgs) Handles _dataSource.Initialized
        Me.gcPipeDiameter.DataSource = Me._dataSource.PipeDiameter
        If Me._dataSource.PipeDiameter Is Nothing Then
            If Me.tacElecParam.TabPages.Contains(Me.tapPipeDiameter) Then
                Me.tacElecParam.TabPages.Remove(Me.tapPipeDiameter)
            End If
        Else
            If Not Me.tacElecParam.TabPages.Contains(Me.tapPipeDiameter) Then
                Me.tacElecParam.TabPages.Add(Me.tapPipeDiameter)
            End If
        End If

        Me.gcPipeHanger.DataSource = Me._dataSource.PipeHanger
        If Me._dataSource.PipeHanger Is Nothing Then
            If Me.tacElecParam.TabPages.Contains(Me.tapPipeHanger) Then
                Me.tacElecParam.TabPages.Remove(Me.tapPipeHanger)
            End If
        Else
            If Not Me.tacElecParam.TabPages.Contains(Me.tapPipeHanger) Then
                Me.tacElecParam.TabPages.Add(Me.tapPipeHanger)
            End If
        End If

        Me.gcBridgeHanger.DataSource = Me._dataSource.BridgeHanger
        If Me._dataSource.BridgeHanger Is Nothing Then
            If Me.tacElecParam.TabPages.Contains(Me.tapBridgeHanger) Then
                Me.tacElecParam.TabPages.Remove(Me.tapBridgeHanger)
            End If
        Else
            If Not Me.tacElecParam.TabPages.Contains(Me.tapBridgeHanger) Then
                Me.tacElecParam.TabPages.Add(Me.tapBridgeHanger)
            End If

            ' Only "A" selects the type A view and shows the symbol list. Every other value, "B"
            ' included, gets the type B view.
            If Me.DataSource.BridgeHanger.FormatType = "A" Then
                Me.gcBridgeHanger.MainView = gvwBridgeHangerTypeA
                Me.dgvSymbolTip.Visible = True
            Else
                Me.gcBridgeHanger.MainView = gvwBridgeHangerTypeB
                Me.dgvSymbolTip.Visible = False
            End If

        End If
    End Sub

    ''' <summary>
    ''' A single dialog instance is reused across clicks, so its settings carry over between uses.
    ''' </summary>
    Dim frmSizeEdit As New GardaTro.AzTool.frmValueRangeSet

    Private Sub beBridgeWidthRange_ButtonClick(sender As System.Object, e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles beBridgeWidthRange.ButtonClick
        Dim be As DevExpress.XtraEditors.ButtonEdit
        be = sender
        ' Decimals are turned off for this range. The editor is updated only when the dialog
        ' returns OK, so Cancel leaves it unchanged.
        frmSizeEdit.IsAllowDecimal = False
        frmSizeEdit.RangeValue = be.EditValue.ToString
        If frmSizeEdit.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            be.EditValue = frmSizeEdit.RangeValue
        End If
    End Sub

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub btnAddParam_Click(sender As System.Object, e As System.EventArgs) Handles btnAddParam.Click
        ' Branches on the selected tab's caption text. Any caption other than the two compared
        ' here falls through to the bridge-hanger branch.
        If Me.tacElecParam.SelectedTab.Text = "配管管径" Then
            If DataSource.PipeDiameter Is Nothing Then Return
            Dim row As PipeDiameterDataA = gvwPipeDiameter.GetRow(Me.gvwPipeDiameter.FocusedRowHandle)
            If row Is Nothing Then Return
            ' The new row copies the focused row's material, and focus moves to the row handle
            ' that AddByMaterial returns. With no focused row, nothing is added.
            gvwPipeDiameter.FocusedRowHandle = DataSource.PipeDiameter.AddByMaterial(row.PipeMaterial)
            gvwPipeDiameter.RefreshData()

        ElseIf Me.tacElecParam.SelectedTab.Text = "配管支架" Then
            ' A pipe hanger whose format is not "B" gets no new row and is only refreshed.
            If DataSource.PipeHanger.FormatType = "B" Then
                gvwPipeHanger.FocusedRowHandle = DirectCast(DataSource.PipeHanger, GardaTro.AzData.CalcParameter.PipeHangerModelB).Add
            End If
            gvwPipeHanger.RefreshData()
        Else
            ' The type A case casts the grid's bound object and the type B case casts the
            ' property. After binding, both refer to the same table. Formats other than "A" and
            ' "B" add nothing.
            If Me.gcBridgeHanger.DataSource Is Nothing Then Return
            Select Case DataSource.BridgeHanger.FormatType
                Case "A"
                    gvwBridgeHangerTypeA.FocusedRowHandle = DirectCast(gcBridgeHanger.DataSource, GardaTro.AzData.CalcParameter.BridgeHangerModelA).Add
                    gvwBridgeHangerTypeA.RefreshData()
                Case "B"
                    gvwBridgeHangerTypeB.FocusedRowHandle = DirectCast(DataSource.BridgeHanger, GardaTro.AzData.CalcParameter.BridgeHangerModelB).Add
                    gvwBridgeHangerTypeB.RefreshData()
            End Select

        End If
    End Sub

    Private Sub btnDeleteParam_Click(sender As System.Object, e As System.EventArgs) Handles btnDeleteParam.Click
        If Me.tacElecParam.SelectedTab.Text = "配管管径" Then
            gvwPipeDiameter.DeleteSelectedRows()
        ElseIf Me.tacElecParam.SelectedTab.Text = "配管支架" Then
            gvwPipeHanger.DeleteSelectedRows()
        Else
            ' The current main view, set by the bind step, decides which bridge view deletes its
            ' selected rows.
            If Me.gcBridgeHanger.MainView.Equals(gvwBridgeHangerTypeA) Then
                gvwBridgeHangerTypeA.DeleteSelectedRows()
            ElseIf Me.gcBridgeHanger.MainView.Equals(gvwBridgeHangerTypeB) Then
                gvwBridgeHangerTypeB.DeleteSelectedRows()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Despite its name, this handler listens to the type A bridge view. The list is cleared first,
    ''' so no stale symbols stay when no row has focus. It is then refilled with the name and
    ''' description of each symbol on the focused row.
    ''' </summary>
    Private Sub gvwHangerFormulaTypeA_FocusedRowChanged(sender As System.Object, e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles gvwBridgeHangerTypeA.FocusedRowChanged
        If Me.DataSource.BridgeHanger Is Nothing Then Return
        If Me.DataSource.BridgeHanger.FormatType = "A" Then
            Me.dgvSymbolTip.Rows.Clear()
            Dim row As GardaTro.AzData.CalcParameter.BridgeHangerDataA = gvwBridgeHangerTypeA.GetRow(gvwBridgeHangerTypeA.FocusedRowHandle)
            If row Is Nothing Then Return
            For Each symbol As GardaTro.AzData.FormulaSymbol In row.Symbols
                Me.dgvSymbolTip.Rows.Add(symbol.Name, symbol.Description)
            Next
        End If

    End Sub

End Class
End Namespace
