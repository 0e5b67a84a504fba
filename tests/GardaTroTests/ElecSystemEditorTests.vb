Imports System.IO
Imports System.Windows.Forms
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports GardaTro
Imports GardaTro.AzControl
Imports GardaTro.AzData
Imports GardaTro.Electrical
Imports SqlDB
Imports Xunit

''' <summary>The electrical system editor (配电箱 and 回路) on a copy of the shipped project database.</summary>
Public Class ElecSystemEditorTests
    ''' <summary>Opens the editor on the project database as the host does (KindProjId, then DataDB) and shows it.</summary>
    Private Shared Sub Edit(dbFile As String, kindProjId As Byte, work As Action(Of ElecSystemEditor, Form))
        ' The login must succeed before the editor gets the connection; a failed login stops the
        ' test here.
        Dim db As New DbClass
        db.DbLogin(dbFile, "any password")
        Assert.True(db.bLogin)
        Dim editor As New ElecSystemEditor With {.KindProjId = kindProjId}
        Try
            editor.DataDB = db
            ' Leaving the Using disposes the form, which also stops the guard timer of Showing;
            ' Finally then disposes the database even when work throws.
            Using form As Form = Showing(editor)
                work(editor, form)
            End Using
        Finally
            db.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Runs the query on a connection of its own and turns each row into its values joined by
    ''' spaces, e.g. "W1 1 照明"; the connection is disposed even when the query throws.
    ''' </summary>
    Private Shared Function Table(dbFile As String, sql As String) As String()
        Dim db As New DbClass
        db.DbLogin(dbFile, "any password")
        Try
            Return AzDB.GetTableBySql(db, sql).Rows.Cast(Of DataRow)().Select(Function(r) String.Join(" ", r.ItemArray)).ToArray()
        Finally
            db.Dispose()
        End Try
    End Function

    Private Shared Function Circuits(editor As Control) As String()
        Dim view As GridView = DirectCast(Find(Of GridControl)(editor, "gcElecCircuit").MainView, GridView)
        ' Reads at most 20 grid rows as "CircuitName LoadName", stopping at the first index that
        ' gives no row.
        Return Enumerable.Range(0, 20).Select(Function(i) DirectCast(view.GetRow(i), ElectricCircuitData)).TakeWhile(Function(c) c IsNot Nothing).
            Select(Function(c) c.CircuitName & " " & c.LoadName).ToArray()
    End Function

    <Fact>
    Public Sub AddedBoxesAndCircuitsAreSavedAndLoadAgain()
        Using host As New Host(closeBoxes:=False)
            ' Each test works on its own copy of ProjectDB.sdf in the host's folder, so saves do
            ' not reach the shipped file.
            Dim dbFile As String = Path.Combine(host.Folder, "ProjDB.tmp")
            File.Copy(Path.Combine(Host.DataFolder, "ProjectDB.sdf"), dbFile)
            Edit(dbFile, 3, Sub(editor, form)
                                Dim boxes As TreeView = Find(Of TreeView)(editor, "tvwPowerBoxList")
                                ' Kind project 3 shows the roots 强电 and 弱电.
                                Assert.Equal({"强电", "弱电"}, boxes.Nodes.Cast(Of TreeNode)().Select(Function(n) n.Text))
                                ' A new box goes under the selected node, so the 强电 root is
                                ' clicked first.
                                Click(boxes.Nodes(0))
                                Press(editor, "tsrBtnAddPower")
                                ' Each click adds a circuit to the new box, W1 then W2.
                                Find(Of SimpleButton)(editor, "btnCreateCircuit").PerformClick()
                                Find(Of SimpleButton)(editor, "btnCreateCircuit").PerformClick()
                                Dim grid As GridControl = Find(Of GridControl)(editor, "gcElecCircuit")
                                ' Clicking row 1 and then its LoadName cell lets the typed text
                                ' and Enter go into that cell, which changes W2's load to Pump.
                                Click(grid, Cell(grid, 1, "CircuitName"))
                                Click(grid, Cell(grid, 1, "LoadName"))
                                Type(form, "Pump")
                                Enter(form)
                                Assert.Equal({"W1 照明", "W2 Pump"}, Circuits(editor))
                                Assert.True(editor.Save())
                            End Sub)

            ' The table holds one box row: AL1 with id 1, under 强电, not marked deleted.
            Assert.Equal({"1 AL1 500 700 300 强电 3 False"}, Table(dbFile, "Select * From Az_Elec_PowerBox"))
            ' Each circuit's Pid is the id of its box, 1.
            Assert.Equal({"W1 1 照明", "W2 1 Pump"}, Table(dbFile, "Select CircuitCode,Pid,LoadName From Az_Elec_Circuit Order By ID"))
            ' A second editor on the saved file must show the same box and circuits.
            Edit(dbFile, 3, Sub(editor, form)
                                Dim boxes As TreeView = Find(Of TreeView)(editor, "tvwPowerBoxList")
                                Assert.Equal({"AL1"}, boxes.Nodes(0).Nodes.Cast(Of TreeNode)().Select(Function(n) n.Text))
                                Assert.Equal({"W1 照明", "W2 Pump"}, Circuits(editor))
                            End Sub)

            ' A box that the database refuses fails the save, and its circuit is not written without it.
            Dim db As New DbClass
            db.DbLogin(dbFile, "any password")
            ' The trigger aborts every insert into Az_Elec_PowerBox with 'disk full', so saving a
            ' new box fails.
            Assert.True(db.ExecSQLPara("Create Trigger refuse Before Insert On Az_Elec_PowerBox Begin Select Raise(Abort, 'disk full'); End", True, ""))
            db.Dispose()
            Edit(dbFile, 3, Sub(editor, form)
                                Click(Find(Of TreeView)(editor, "tvwPowerBoxList").Nodes(0))
                                Press(editor, "tsrBtnAddPower")
                                Find(Of SimpleButton)(editor, "btnCreateCircuit").PerformClick()
                                ' The failing save shows a box captioned 数据操作, which Acknowledging
                                ' closes; NotNull checks that the box opened, and Save returns
                                ' False.
                                Assert.NotNull(Acknowledging("数据操作", Sub() Assert.False(editor.Save())))
                            End Sub)
            ' Only the two circuits of the first save remain; the new box's circuit was not
            ' inserted.
            Assert.Equal({"W1 1", "W2 1"}, Table(dbFile, "Select CircuitCode,Pid From Az_Elec_Circuit Order By ID"))
        End Using
    End Sub

    <Fact>
    Public Sub BoxesAreRenamedButNotToAnEmptyNameCopiedAndDeletedWithTheirCircuits()
        Using host As New Host(closeBoxes:=False)
            Dim dbFile As String = Path.Combine(host.Folder, "ProjDB.tmp")
            File.Copy(Path.Combine(Host.DataFolder, "ProjectDB.sdf"), dbFile)
            Edit(dbFile, 3, Sub(editor, form)
                                Dim boxes As TreeView = Find(Of TreeView)(editor, "tvwPowerBoxList")
                                Click(boxes.Nodes(0))
                                Press(editor, "tsrBtnAddPower")
                                Find(Of SimpleButton)(editor, "btnCreateCircuit").PerformClick()
                                Press(editor, "tsrBtnRenamePower")
                                ' A single backspace leaves the name empty, which Enter then
                                ' refuses.
                                Type(form, vbBack)
                                Assert.NotNull(Acknowledging("提示", Sub() Enter(form))) ' 配电箱名称不能为空。
                                ' The refused rename keeps the old name AL1.
                                Assert.Equal("AL1", boxes.Nodes(0).Nodes(0).Text)
                                Press(editor, "tsrBtnRenamePower")
                                Type(form, "AP9")
                                Enter(form)
                                ' A right click selects the box and opens its context menu, where
                                ' tsrMnuCopyPower is found.
                                Click(boxes.Nodes(0).Nodes(0), MouseButtons.Right)
                                Press(editor, "tsrMnuCopyPower")
                                Dim grid As GridControl = Find(Of GridControl)(editor, "gcElecCircuit")
                                ' Copying the selected circuit W1 adds W2 to the shown box.
                                Click(grid, Cell(grid, 0, "CircuitName"))
                                Find(Of SimpleButton)(editor, "btnCopyCircuit").PerformClick()
                                Assert.Equal({"W1", "W2"}, Circuits(editor).Select(Function(c) c.Split(" "c)(0)))
                                Assert.True(editor.Save())
                            End Sub)
            Edit(dbFile, 3, Sub(editor, form)
                                Dim boxes As TreeView = Find(Of TreeView)(editor, "tvwPowerBoxList")
                                ' The copy, saved after AP9, keeps the name AL1.
                                Assert.Equal({"AP9", "AL1"}, boxes.Nodes(0).Nodes.Cast(Of TreeNode)().Select(Function(n) n.Text))
                                ' Deletes the circuit shown on opening, which is AP9's W1 (Pid 1
                                ' below).
                                Find(Of SimpleButton)(editor, "btnDeleteCircuit").PerformClick()
                                Click(boxes.Nodes(0).Nodes(1))
                                ' Deleting the AL1 box takes its two circuits with it.
                                Press(editor, "tsrBtnDeletePower")
                                Assert.Equal({"AP9"}, boxes.Nodes(0).Nodes.Cast(Of TreeNode)().Select(Function(n) n.Text))
                                Assert.True(editor.Save())
                            End Sub)

            ' Deleted rows stay in the tables with IsDelete True; the copy got id 2.
            Assert.Equal({"1 AP9 False", "2 AL1 True"}, Table(dbFile, "Select ID,Name,IsDelete From Az_Elec_PowerBox Order By ID"))
            ' AP9's one circuit and both circuits of the copy, Pid 2, are marked deleted.
            Assert.Equal({"W1 1 True", "W1 2 True", "W2 2 True"}, Table(dbFile, "Select CircuitCode,Pid,IsDelete From Az_Elec_Circuit Order By ID"))
        End Using
    End Sub

    <Fact>
    Public Sub ABoxDeletedBeforeItWasSavedLeavesTheNextBoxItsCircuits()
        Using host As New Host(closeBoxes:=False)
            Dim dbFile As String = Path.Combine(host.Folder, "ProjDB.tmp")
            File.Copy(Path.Combine(Host.DataFolder, "ProjectDB.sdf"), dbFile)
            Edit(dbFile, 3, Sub(editor, form)
                                Dim boxes As TreeView = Find(Of TreeView)(editor, "tvwPowerBoxList")
                                Click(boxes.Nodes(0))
                                Press(editor, "tsrBtnAddPower")
                                ' The unsaved box is deleted at once, so the next added box is
                                ' again named AL1.
                                Press(editor, "tsrBtnDeletePower")
                                Click(boxes.Nodes(0))
                                Press(editor, "tsrBtnAddPower")
                                Find(Of SimpleButton)(editor, "btnCreateCircuit").PerformClick()
                                ' Save must write only the second box and its circuit.
                                Assert.True(editor.Save())
                            End Sub)
            Edit(dbFile, 3, Sub(editor, form)
                                Dim boxes As TreeView = Find(Of TreeView)(editor, "tvwPowerBoxList")
                                ' Only one box exists after reloading, with its one new circuit
                                ' W1.
                                Assert.Equal({"AL1"}, boxes.Nodes(0).Nodes.Cast(Of TreeNode)().Select(Function(n) n.Text))
                                Assert.Equal({"W1 照明"}, Circuits(editor))
                            End Sub)
        End Using
    End Sub
End Class
