' Keeps an in-memory edit set of power boxes and their circuits, loaded from two DataTables, and
' tracks each record's DataState so the changes can later be written back. ElectricCircuitTable
' owns all the lists and the lookup sets that go with them: box names per speciality, circuit
' names per box and a circuit-ID counter per box. Every add, copy, rename and delete goes through
' the table, which keeps those structures in step. Circuit additions act on the current box, which
' only FilterByPowerBoxId sets, so that method must run before AddCircuitItem. Renames made
' directly on a circuit are checked through its CircuitNameChanging event, which the table
' subscribes to for each circuit it loads or creates.
Namespace Electrical

    Friend Class ElectricCircuitTable

        ''' <summary>
        ''' Box whose circuits FilterByPowerBoxId last loaded into lisCircuitFilter. It is zero
        ''' until then, and in that state AddCircuitItem returns Nothing.
        ''' </summary>
        Private curPowerBoxId As Integer
        ''' <summary>
        ''' 当前的回路最大主键值。
        ''' </summary>
        Private maxPowerBoxId As Integer

        ''' <summary>
        ''' Last issued circuit ID per box. Each box starts at boxId*1000 and is raised to its
        ''' highest stored circuit ID, and callers increment before use. For example, box 3 with
        ''' stored circuits 3001 and 3004 hands out 3005 next.
        ''' </summary>
        Private dicMaxCircuitId As New SortedDictionary(Of Integer, Integer)

        ''' <summary>
        ''' Box names in use, keyed by speciality name. It is filled for every ElectricalSpeciality
        ''' member up front so lookups never miss. Names of deleted boxes are left out so they can
        ''' be reused.
        ''' </summary>
        Private dicPowerName As New Dictionary(Of String, HashSet(Of String))

        ''' <summary>
        ''' Circuit names in use per box ID. It holds an entry, possibly empty, for every box,
        ''' deleted boxes too, because the constructor adds it before the delete check.
        ''' </summary>
        Private dicCircuitName As New Dictionary(Of Integer, HashSet(Of String))

        Private lisPowerBoxData As New List(Of ElectricPowerBoxData)

        Private lisCircuitData As New List(Of ElectricCircuitData)

        ''' <summary>
        ''' Live circuits of the current box. FilterByPowerBoxId returns this same instance, and
        ''' AddCircuitItem and DeleteCircuitItem update it in place.
        ''' </summary>
        Private lisCircuitFilter As New List(Of ElectricCircuitData)

        Public ReadOnly Property ItemCircuitCount As Integer
            Get
                Return lisCircuitData.Count
            End Get
        End Property
        Public ReadOnly Property ItemCircuits As ObjectModel.ReadOnlyCollection(Of ElectricCircuitData)
            Get
                ' Each call wraps the live list, so the view reflects later adds and removals, but
                ' it also includes circuits marked Deleted.
                Return New ObjectModel.ReadOnlyCollection(Of ElectricCircuitData)(lisCircuitData)
            End Get
        End Property

        Public ReadOnly Property ItemPowerBoxCount As Integer
            Get
                Return lisPowerBoxData.Count
            End Get
        End Property
        Public ReadOnly Property ItemPowerBoxs As ObjectModel.ReadOnlyCollection(Of ElectricPowerBoxData)
            Get
                Return New ObjectModel.ReadOnlyCollection(Of ElectricPowerBoxData)(lisPowerBoxData)
            End Get
        End Property

        ''' <summary>
        ''' Boxes are loaded first because each circuit row indexes dicMaxCircuitId and
        ''' dicCircuitName by its Pid. A circuit whose Pid has no box row, not even a deleted one,
        ''' throws KeyNotFoundException.
        ''' </summary>
        Public Sub New(ByVal dtElecPowerBox As DataTable, ByVal dtElecCircuit As DataTable)

            For Each item As String In [Enum].GetNames(GetType(AzEnum.ElectricalSpeciality))
                dicPowerName.Add(item, New HashSet(Of String))
            Next

            Dim rowPowerBox As DataRow
            Dim newPwBoxData As ElectricPowerBoxData
            Dim boxId As Integer
            For Each rowPowerBox In dtElecPowerBox.Rows

                boxId = CInt(rowPowerBox("ID"))
                If boxId > maxPowerBoxId Then maxPowerBoxId = boxId

                ' Registered before the IsDelete check, so deleted boxes still reserve their ID
                ' range and keep a name set.
                dicMaxCircuitId.Add(boxId, boxId * 1000)
                dicCircuitName.Add(boxId, New HashSet(Of String))

                If CBool(rowPowerBox("IsDelete")) Then Continue For

                newPwBoxData = New ElectricPowerBoxData(boxId, CByte(rowPowerBox("KindProjId")))
                newPwBoxData.PowerBoxName = CStr(rowPowerBox("Name"))
                newPwBoxData.Width = UShort.Parse(rowPowerBox("Width").ToString)
                newPwBoxData.Height = UShort.Parse(rowPowerBox("Height").ToString)
                newPwBoxData.Thickness = UShort.Parse(rowPowerBox("Thickness").ToString)
                ' The Speciality text must match an ElectricalSpeciality member name, otherwise
                ' Enum.Parse throws.
                newPwBoxData.SpecialityType = CByte([Enum].Parse(GetType(AzEnum.ElectricalSpeciality), rowPowerBox("Speciality").ToString))
                newPwBoxData.DataState = AzEnum.DataState.Unchanged
                lisPowerBoxData.Add(newPwBoxData)
                dicPowerName(newPwBoxData.SpecialityType.ToString).Add(newPwBoxData.PowerBoxName)
            Next


            Dim rowCircuit As DataRow
            Dim newCircuitData As ElectricCircuitData
            Dim circuitBoxId As Integer
            Dim circuitId As Integer
            For Each rowCircuit In dtElecCircuit.Rows
                circuitId = CInt(rowCircuit("ID"))
                circuitBoxId = CInt(rowCircuit("Pid"))

                ' Counted before the IsDelete check, so the IDs of deleted circuits are never
                ' handed out again.
                dicMaxCircuitId(circuitBoxId) = Math.Max(circuitId, dicMaxCircuitId(circuitBoxId))

                If CBool(rowCircuit("IsDelete")) Then Continue For

                newCircuitData = New ElectricCircuitData(CInt(rowCircuit("Pid")), circuitId, CStr(rowCircuit("CircuitCode")))
                newCircuitData.WiringMaterial1 = CStr(rowCircuit("LineCode1"))
                newCircuitData.WiringCount1 = CByte(rowCircuit("LineCount1"))
                newCircuitData.WiringSize1 = CStr(rowCircuit("LineDiameter1"))
                newCircuitData.IsCombine1 = CBool(rowCircuit("IsCombine1"))
                ' The second conductor group is read only when its code, diameter and count are
                ' all present. Otherwise those properties keep their defaults.
                If rowCircuit("LineCode2") IsNot DBNull.Value _
                    AndAlso rowCircuit("LineDiameter2") IsNot DBNull.Value _
                    AndAlso rowCircuit("LineCount2") IsNot DBNull.Value Then
                    newCircuitData.WiringMaterial2 = CStr(rowCircuit("LineCode2"))
                    newCircuitData.WiringCount2 = CStr(rowCircuit("LineCount2"))
                    newCircuitData.WiringSize2 = CStr(rowCircuit("LineDiameter2"))
                    newCircuitData.IsCombine2 = CBool(rowCircuit("IsCombine2"))
                End If

                newCircuitData.LayType = CStr(rowCircuit("LayType"))
                newCircuitData.PipeMaterial = CStr(rowCircuit("DuctCode"))
                newCircuitData.PipeDiameter = UShort.Parse(rowCircuit("DuctDiameter").ToString)

                newCircuitData.SystemType = CByte([Enum].Parse(GetType(AzEnum.ElectricalSystem), CStr(rowCircuit("SystemType"))))
                newCircuitData.LoadName = CStr(rowCircuit("LoadName"))
                newCircuitData.WiringType = CByte([Enum].Parse(GetType(AzEnum.WiringType), CStr(rowCircuit("LineType"))))

                If rowCircuit("Reserve") IsNot DBNull.Value Then
                    newCircuitData.ReserveValue = rowCircuit("Reserve").ToString
                End If
                If rowCircuit("SlackFactor") IsNot DBNull.Value Then
                    newCircuitData.SlackFactor = rowCircuit("SlackFactor").ToString
                End If
                newCircuitData.IsUseSlackFactor = CBool(rowCircuit("IsUseSlack"))

                newCircuitData.DataState = AzEnum.DataState.Unchanged

                lisCircuitData.Add(newCircuitData)

                ' The table listens to every loaded circuit so that later renames are checked
                ' against the box's name set.
                AddHandler newCircuitData.CircuitNameChanging, AddressOf Me.ElectricCircuitData_CircuitNameChanging

                dicCircuitName(newCircuitData.PowerBoxId).Add(newCircuitData.CircuitName)
            Next

        End Sub

        ''' <summary>
        ''' Picks the lowest free number after the base name: with AL1 and AL3 taken in that
        ''' speciality, the new box is AL2. The box gets the next ID, default sizes and state Added.
        ''' Its empty name set and its counter (ID*1000) are created here so circuits can be added
        ''' at once. An unknown specialityName throws from the dictionary lookup.
        ''' </summary>
        Public Function AddPowerBoxItem(ByVal specialityName As String, ByVal kindProjId As Byte) As ElectricPowerBoxData
            Dim num As Integer = 0
            Dim hashSetName As HashSet(Of String) = dicPowerName(specialityName)
            Dim baseName As String = If(specialityName = AzEnum.ElectricalSpeciality.强电.ToString, "AL", "综合布电箱")
            Do
                num += 1
            Loop While hashSetName.Contains(baseName & num)

            maxPowerBoxId += 1

            Dim powerBox As ElectricPowerBoxData = New ElectricPowerBoxData(maxPowerBoxId, kindProjId)
            powerBox.PowerBoxName = baseName & num
            powerBox.SpecialityType = CByte([Enum].Parse(GetType(AzEnum.ElectricalSpeciality), specialityName))
            powerBox.DataState = AzEnum.DataState.Added

            lisPowerBoxData.Add(powerBox)

            dicCircuitName.Add(maxPowerBoxId, New HashSet(Of String))
            dicMaxCircuitId.Add(maxPowerBoxId, maxPowerBoxId * 1000)

            hashSetName.Add(baseName & num)

            Return powerBox
        End Function

        ''' <summary>
        ''' Looks the box up among all boxes, deleted ones included, and returns Nothing if it is
        ''' absent. The new box comes from AddPowerBoxItem, so it gets a fresh name and default
        ''' sizes; only the speciality and KindProjId are carried over. Each live circuit is cloned
        ''' with the next ID in the new box's range and keeps its name, which cannot clash because
        ''' the new box starts with no names.
        ''' </summary>
        Public Function CopyPowerBoxItem(ByVal powerBoxId As Integer) As ElectricPowerBoxData
            Dim selectPowerBox As ElectricPowerBoxData = Nothing
            For Each item As ElectricPowerBoxData In lisPowerBoxData
                If item.PowerBoxId = powerBoxId Then
                    selectPowerBox = item
                    Exit For
                End If
            Next
            If selectPowerBox Is Nothing Then
                Return Nothing
            Else
                Dim newbox As ElectricPowerBoxData = AddPowerBoxItem(selectPowerBox.SpecialityType.ToString, selectPowerBox.KindProjId)

                Dim selectCircuit As New List(Of ElectricCircuitData)
                For Each item As ElectricCircuitData In lisCircuitData
                    If item.PowerBoxId = powerBoxId AndAlso item.DataState <> AzEnum.DataState.Deleted Then
                        selectCircuit.Add(item)
                    End If
                Next

                Dim newCircuit As ElectricCircuitData
                For Each item As ElectricCircuitData In selectCircuit
                    dicMaxCircuitId(newbox.PowerBoxId) += 1
                    newCircuit = item.Clone(newbox.PowerBoxId, dicMaxCircuitId(newbox.PowerBoxId))
                    newCircuit.DataState = AzEnum.DataState.Added
                    lisCircuitData.Add(newCircuit)
                    ' Registered like a loaded circuit: without it the copy's names were free, so a
                    ' circuit added to or renamed in the copied box took a name it already had.
                    AddHandler newCircuit.CircuitNameChanging, AddressOf Me.ElectricCircuitData_CircuitNameChanging
                    dicCircuitName(newbox.PowerBoxId).Add(newCircuit.CircuitName)
                Next
                selectCircuit.Clear()

                Return newbox
            End If
        End Function

        ''' <summary>
        ''' Only marks the box: it stays in the list and its circuits are left untouched. Its name
        ''' leaves the speciality set, so AddPowerBoxItem or RenamePowerBox may reuse it. Returns
        ''' False when no box has the ID.
        ''' </summary>
        Public Function DeletePowerBoxItem(ByVal powerBoxId As Integer) As Boolean
            For Each item As ElectricPowerBoxData In lisPowerBoxData
                If item.PowerBoxId = powerBoxId Then
                    item.IsUnsaved = (item.DataState = AzEnum.DataState.Added)
                    item.DataState = AzEnum.DataState.Deleted
                    dicPowerName(item.SpecialityType.ToString).Remove(item.PowerBoxName)
                    Return True
                End If
            Next
            Return False
        End Function

        ''' <summary>
        ''' Fails on a blank name, an unknown ID or a name already used in the same speciality. That
        ''' includes the box's current name, so renaming a box to its own name returns False.
        ''' </summary>
        Public Function RenamePowerBox(ByVal powerBoxId As Integer, ByVal powerBoxName As String) As Boolean
            powerBoxName = powerBoxName.Trim
            If String.IsNullOrEmpty(powerBoxName) Then Return False

            Dim powerBox As ElectricPowerBoxData = Nothing
            For Each item As ElectricPowerBoxData In lisPowerBoxData
                If item.PowerBoxId = powerBoxId Then
                    powerBox = item
                    Exit For
                End If
            Next
            If powerBox IsNot Nothing Then
                Dim hashSetName As HashSet(Of String) = dicPowerName(powerBox.SpecialityType.ToString)
                If Not hashSetName.Contains(powerBoxName) Then
                    hashSetName.Remove(powerBox.PowerBoxName)
                    hashSetName.Add(powerBoxName)
                    powerBox.PowerBoxName = powerBoxName
                    Return True
                End If
            End If
            Return False
        End Function

        ''' <summary>
        ''' Needs FilterByPowerBoxId to have chosen a box. The ID is reserved before any cloning, so
        ''' template-based and fresh circuits draw from the same counter. Whatever name is passed,
        ''' the stored name comes from GetNextCircuitName, so "WL" yields "WL1" in a box that has no
        ''' WL1.
        ''' </summary>
        Public Function AddCircuitItem(ByVal circuitName As String, Optional ByVal templateData As ElectricCircuitData = Nothing) As ElectricCircuitData
            If curPowerBoxId <= 0 Then Return Nothing
            Dim circuitData As ElectricCircuitData = Nothing
            dicMaxCircuitId(curPowerBoxId) += 1
            If templateData Is Nothing Then
                circuitData = New ElectricCircuitData(curPowerBoxId, dicMaxCircuitId(curPowerBoxId), circuitName)
            Else
                circuitData = templateData.Clone(curPowerBoxId, dicMaxCircuitId(curPowerBoxId))
            End If
            circuitName = GetNextCircuitName(curPowerBoxId, circuitName)
            ' Set before the handler is attached, so this assignment skips the duplicate check;
            ' GetNextCircuitName has already made the name unique.
            circuitData.CircuitName = circuitName

            circuitData.DataState = AzEnum.DataState.Added
            AddHandler circuitData.CircuitNameChanging, AddressOf Me.ElectricCircuitData_CircuitNameChanging
            lisCircuitData.Add(circuitData)
            ' Also added to the current view, which is expected to show curPowerBoxId's circuits.
            lisCircuitFilter.Add(circuitData)
            dicCircuitName(curPowerBoxId).Add(circuitName)
            Return circuitData
        End Function

        ''' <summary>
        ''' Searches all circuits, deleted ones included, and returns False for an unknown ID.
        ''' </summary>
        Public Function DelteCircuitItem(ByVal circuitId As Integer) As Boolean
            Dim removeDataItem As ElectricCircuitData = Nothing
            For Each item As ElectricCircuitData In lisCircuitData
                If item.CircuitId = circuitId Then
                    removeDataItem = item
                    Exit For
                End If
            Next
            If removeDataItem Is Nothing Then
                Return False
            Else
                Return DeleteCircuitItem(removeDataItem)
            End If
        End Function

        ''' <summary>
        ''' A circuit that was never saved is dropped outright, while a stored one stays in the list
        ''' marked Deleted so the save can remove its row. Its name is freed either way. The result
        ''' only says whether the circuit was in the current view, so deleting a circuit of another
        ''' box returns False even though it was processed.
        ''' </summary>
        Public Function DeleteCircuitItem(ByVal removeDataItem As ElectricCircuitData) As Boolean
            If removeDataItem.DataState = AzEnum.DataState.Added Then
                lisCircuitData.Remove(removeDataItem)
            Else
                removeDataItem.DataState = AzEnum.DataState.Deleted
            End If
            dicCircuitName(removeDataItem.PowerBoxId).Remove(removeDataItem.CircuitName)
            Return lisCircuitFilter.Remove(removeDataItem)
        End Function

        ''' <summary>
        ''' Clears and refills the shared list, so a list returned by an earlier call changes too.
        ''' Deleted circuits are skipped. The box ID is not checked, so an unknown ID gives an empty
        ''' view yet still becomes the current box.
        ''' </summary>
        Public Function FilterByPowerBoxId(ByVal powerBoxId As Integer) As List(Of ElectricCircuitData)
            lisCircuitFilter.Clear()
            Dim item As ElectricCircuitData
            For Each item In lisCircuitData
                If item.PowerBoxId = powerBoxId AndAlso item.DataState <> AzEnum.DataState.Deleted Then
                    lisCircuitFilter.Add(item)
                End If
            Next
            curPowerBoxId = powerBoxId
            Return lisCircuitFilter
        End Function

        ''' <summary>
        ''' 获取指定电箱内的下一个可用的回路名称。
        ''' </summary>
        ''' <param name="powerBoxId">电箱主键。</param>
        ''' <param name="circuitName">如果指定了参数circuitName，则返回的回路名称为circuitName的文字部分加一个连续的数字。</param>
        Private Function GetNextCircuitName(ByVal powerBoxId As Integer, ByVal circuitName As String) As String
            ' Empty input falls back to "W".
            If circuitName = "" Then
                circuitName = "W"
            Else
                ' Strips one digit run at the start and one at the end: "12WL3" becomes "WL", and
                ' with WL1 taken the result is WL2. Digits in the middle stay, and an all-digit
                ' name reduces to just the number.
                circuitName = Text.RegularExpressions.Regex.Replace(circuitName, "(^\d+)|(\d+$)", "")
            End If
            Dim num As Integer = 0
            Dim hashCircuitName As HashSet(Of String) = dicCircuitName(powerBoxId)
            Do
                num += 1
            Loop While hashCircuitName.Contains(circuitName & num)
            Return circuitName & num
        End Function

        ''' <summary>
        ''' Runs before a circuit's name changes. A name already in the box's set, including the
        ''' circuit's own current name, is refused with a message and e.Cancel. Otherwise the old
        ''' name is swapped for the new one so the set tracks the rename.
        ''' </summary>
        Private Sub ElectricCircuitData_CircuitNameChanging(ByVal sender As Object, ByVal e As CircuitNameChangingEventArgs)
            Dim model As ElectricCircuitData = sender
            If dicCircuitName(model.PowerBoxId).Contains(e.Value) Then
                MessageBox.Show("回路名称""" & e.Value & """已存在。", "提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                e.Cancel = True
            Else
                dicCircuitName(model.PowerBoxId).Remove(model.CircuitName)
                dicCircuitName(model.PowerBoxId).Add(e.Value)
            End If
        End Sub
    End Class

    ''' <summary>
    ''' Editable box record. Each setter ignores unchanged or invalid values and moves an Unchanged
    ''' record to Modified, leaving Added or Deleted as they are so the save step still sees the
    ''' right action.
    ''' </summary>
    Friend Class ElectricPowerBoxData

        Private _powerBoxId As Integer
        Private _kindProjId As Byte
        Private _powerBoxName As String = "AL"
        Private _width As UShort = 500
        Private _height As UShort = 700
        Private _thickness As UShort = 300
        Private _specialityType As AzEnum.ElectricalSpeciality = AzEnum.ElectricalSpeciality.强电

        Private _DataState As AzEnum.DataState

        Friend ReadOnly Property PowerBoxId As Integer
            Get
                Return _powerBoxId
            End Get
        End Property

        Friend Property PowerBoxName As String
            Get
                Return _powerBoxName
            End Get
            Set(ByVal value As String)
                ' The value is trimmed and blank values are ignored, so the name can never become
                ' empty.
                value = value.Trim
                If value = _powerBoxName Then Exit Property
                If Not String.IsNullOrEmpty(value) Then
                    _powerBoxName = value
                    If DataState = AzEnum.DataState.Unchanged Then DataState = AzEnum.DataState.Modified
                End If
            End Set
        End Property

        Friend Property Width As UShort
            Get
                Return _width
            End Get
            Set(ByVal value As UShort)
                ' Zero is ignored as an invalid size.
                If value > 0 AndAlso value <> _width Then
                    _width = value
                    If DataState = AzEnum.DataState.Unchanged Then DataState = AzEnum.DataState.Modified
                End If
            End Set
        End Property

        Friend Property Height As UShort
            Get
                Return _height
            End Get
            Set(ByVal value As UShort)
                If value > 0 AndAlso value <> _height Then
                    _height = value
                    If DataState = AzEnum.DataState.Unchanged Then DataState = AzEnum.DataState.Modified
                End If
            End Set
        End Property

        Friend Property Thickness As UShort
            Get
                Return _thickness
            End Get
            Set(ByVal value As UShort)
                If value > 0 AndAlso value <> _thickness Then
                    _thickness = value
                    If DataState = AzEnum.DataState.Unchanged Then DataState = AzEnum.DataState.Modified
                End If
            End Set
        End Property

        Friend Property SpecialityType As AzEnum.ElectricalSpeciality
            Get
                Return _specialityType
            End Get
            Set(ByVal value As AzEnum.ElectricalSpeciality)
                If value <> _specialityType Then
                    _specialityType = value
                    If DataState = AzEnum.DataState.Unchanged Then DataState = AzEnum.DataState.Modified
                End If
            End Set
        End Property

        Friend ReadOnly Property KindProjId As Byte
            Get
                Return _kindProjId
            End Get
        End Property

        Friend Property DataState() As AzEnum.DataState
            Get
                Return _DataState
            End Get
            Set(ByVal value As AzEnum.DataState)
                _DataState = value
            End Set
        End Property

        ''' <summary>
        ''' True for a box deleted before it was ever saved. Save still inserts it, then flags it.
        ''' </summary>
        Friend Property IsUnsaved As Boolean

        ''' <summary>
        ''' State starts as Unchanged. AddPowerBoxItem changes it to Added afterwards, and the
        ''' table's constructor keeps it for loaded rows.
        ''' </summary>
        Friend Sub New(ByVal powerBoxId As Integer, ByVal kindProjId As Byte)
            _powerBoxId = powerBoxId
            _kindProjId = kindProjId
            DataState = AzEnum.DataState.Unchanged
        End Sub
    End Class
End Namespace
