' Holds the top-level, key-indexed collection of risk groups and drives selection, clipboard
' transfer, risk averaging, drawing and export across them. Selection lives both on each element's
' Selected flag and in the SelectedItems list. SelectItem, DeSelectItem and ToggleSelectItem keep
' the two in step, and Copy, DeleteSelected and the activate methods read the list. Copy
' serialises the selection through a temporary RiskGroups into a DataSet on the clipboard, and
' Paste rebuilds one and merges it back with fresh keys. Full drawing empties the drawn-item
' registry and recalculates risk, while visible-only redraws and hit testing work from that
' registry.
#Region "Imports"

Imports System
Imports System.Drawing
Imports System.Collections
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls


Imports RALMETEC.Utility

#End Region




Public Class RiskGroups
    Inherits RiskRenderableBase


    ''' <summary>
    ''' Raised from the collection's AfterItemRemoved handler with the removed key.
    ''' </summary>
    Friend Event AfterNewItemRemoved(ByVal Key As String)
    Friend Event AfterNewItemAddedFromForm(ByVal e As RiskGroup)
    Friend Event AfterNewItemChanged(ByVal e As RiskGroup)

    Friend Event AfterNewItemAdded(ByVal Key As String)
    Friend Event BeforeDeleteSelected()

    ''' <summary>
    ''' Declared WithEvents so the handlers below can forward the collection's add and remove
    ''' notifications.
    ''' </summary>
    Private WithEvents _Items As New CollectionBase

    Private _Parent As RiskApplication
    ''' <summary>
    ''' Key of the group that new or pasted risk items go into; GetActiveItem looks it up in Items.
    ''' </summary>
    Private _ActiveItemKey As String

    ''' <summary>
    ''' Elements recorded by RegisterDrawnItems, keyed by element key. Visible-only redraws and
    ''' GetItemAtPoint use it, and full draws and deletes empty it.
    ''' </summary>
    Private _DrawnItems As New CollectionBase
    ''' <summary>
    ''' Selected groups and items, keyed by their keys and held in selection order. It is kept in
    ''' step with each element's Selected flag.
    ''' </summary>
    Private _SelectedItems As New CollectionBase

    ''' <summary>
    ''' Cascades a group's new state to its sub-items, then makes SelectedItems agree with
    ''' e.Selected. The default indexer is used as a key-presence test, so an element already listed
    ''' is not added twice.
    ''' </summary>
    Private Sub SelectDeSelectItem(ByVal e As RiskRenderableBase)
        If TypeOf e Is RiskGroup Then
            If e.Selected Then
                CType(e, RiskGroup).SelectSubItems()
            Else
                CType(e, RiskGroup).DeSelectSubItems()
            End If
        End If

        If e.Selected Then
            With _SelectedItems
                If Not _SelectedItems(e.Key) Then
                    .Add(e, e.Key)
                End If
            End With
        Else
            _SelectedItems.Remove(e.Key)
        End If
    End Sub

    Friend Sub ToggleSelectItem(ByVal e As RiskRenderableBase)
        e.Selected = Not e.Selected
        SelectDeSelectItem(e)
    End Sub

    Friend Sub SelectItem(ByVal e As RiskRenderableBase)
        ' An item that is already selected needs no work, but a group always passes through so its
        ' sub-items are reselected.
        If TypeOf e Is RiskItem And e.Selected Then
            Exit Sub
        End If

        e.Selected = True
        SelectDeSelectItem(e)

    End Sub

    Friend Sub DeSelectItem(ByVal e As RiskRenderableBase)

        ' Mirrors SelectItem: only an item that is already deselected is skipped.
        If TypeOf e Is RiskItem And Not e.Selected Then
            Exit Sub
        End If

        e.Selected = False
        SelectDeSelectItem(e)

    End Sub

    Friend Overrides Function IsGroupItem() As Boolean
        'True for a Group, False for an Item

        Return True
    End Function

    ''' <summary>
    ''' The selection must be copied before DeleteSelected clears it.
    ''' </summary>
    Friend Sub Cut()
        Copy()
        DeleteSelected()
    End Sub

    ''' <summary>
    ''' Rebuilds the clipboard DataSet in a throwaway RiskGroups and merges it in. Call this only
    ''' when ClipBoardFormatIsValid is true, since the data is read without a check.
    ''' </summary>
    Friend Sub Paste()
        Dim d As DataObject
        d = Windows.Forms.Clipboard.GetDataObject
        Dim t As DataSet = CType(d.GetData(ClipBoardType()), DataSet)

        Dim z As New RiskGroups
        z.FromDataSet(t)
        'Retrieve Orphan Group Items 
        Dim orphangroup As RiskGroup
        ' The placeholder group from Copy holds items whose own group was not copied. Each gets a
        ' new key and goes through AddNewRiskItem into the active group, or into one new group
        ' that then becomes active for the rest.
        orphangroup = z.GetRiskGroup("OrphanGroup")
        If orphangroup IsNot Nothing Then
            Dim orphanitem As RiskItem
            For Each orphanitem In orphangroup.Items
                orphanitem.ReissueKey()
                Me.AddNewRiskItem(CType(orphanitem.Copy, RiskItem))
            Next

            ' Removed so the placeholder itself is not added as a real group below.
            z.Items.Remove(orphangroup.Key)
        End If

        'Copy Standard Groups
        Dim riskgroup As RiskGroup
        For Each riskgroup In z.Items
            ' New keys keep pasted groups from clashing with existing ones, since Items is indexed
            ' by key.
            riskgroup.ReissueKey()
            Me.Add(riskgroup)
        Next


    End Sub
    ''' <summary>
    ''' Serialises the selection through a temporary RiskGroups whose first entry is a placeholder
    ''' group keyed OrphanGroup.
    ''' </summary>
    Friend Overrides Function Copy() As RiskRenderableBase
        Dim d As New DataObject
        Dim itemgroups As New RiskGroups
        Dim item As RiskRenderableBase
        Dim itm1 As RiskGroup
        Dim itms As RiskItem
        Dim grp1 As New RiskGroup

        grp1.Key = "OrphanGroup"

        itemgroups.Items.Add(grp1, grp1.Key)

        ' The first pass adds emptied copies of selected groups, so group contents come only from
        ' the selected items handled in the second pass.
        For Each item In SelectedItems
            If TypeOf item Is RiskGroup Then

                itm1 = CType(item.Copy, RiskGroup)
                itm1.Items.Clear()
                itemgroups.Items.Add(itm1, itm1.Key)
            End If
        Next

        For Each item In SelectedItems
            If TypeOf item Is RiskItem Then
                itms = CType(item.Copy, RiskItem)
                ' Take an item selected without its group: no group copy exists under its Group
                ' key, so it moves to the placeholder. An item whose group was also selected joins
                ' that group's copy instead.
                If Not itemgroups.Items(itms.Group) Then itms.Group = grp1.Key
                itemgroups.GetRiskGroup(itms.Group).Add(itms)
            End If
        Next

        Dim ds As DataSet = itemgroups.ToDataSet
        ' Stored under the type-name format for Paste and as plain text for other applications.
        ' The True flag keeps the data on the clipboard after the application exits.
        d.SetData(ClipBoardType, ds)
        d.SetData(DataFormats.Text, ToText)
        Windows.Forms.Clipboard.SetDataObject(d, True)

    End Function

    ''' <summary>
    ''' Clipboard format name shared by Copy, Paste and ClipBoardFormatIsValid; building it from the
    ''' runtime type keeps all three in agreement.
    ''' </summary>
    Private Function ClipBoardType() As String
        Return Me.GetType.FullName

    End Function

    ''' <summary>
    ''' False when the clipboard is empty or holds nothing in this class's format.
    ''' </summary>
    Friend Function ClipBoardFormatIsValid() As Boolean
        Dim d As DataObject
        d = Windows.Forms.Clipboard.GetDataObject
        Return d IsNot Nothing AndAlso d.GetDataPresent(ClipBoardType())


    End Function
    Friend Sub Clear()
        Items.Clear()
    End Sub
    Friend ReadOnly Property SelectedItems() As CollectionBase
        Get
            Return _SelectedItems
        End Get
    End Property
    Friend ReadOnly Property DrawnItems() As CollectionBase
        Get
            Return _DrawnItems
        End Get

    End Property
    ''' <summary>
    ''' Each group recalculates its own risk first. Then every item's result across all groups goes
    ''' into one averager, so the total is built from items rather than from group results. The
    ''' average is stored in Risk and the averager is returned.
    ''' </summary>
    Friend Overrides Function CalculateRisk() As AveragerItem
        Dim RiskAverage As New AveragerItem
        Dim itemgroup As RiskGroup
        Dim item As RiskItem
        For Each itemgroup In Items
            itemgroup.CalculateRisk()
            For Each item In itemgroup.Items
                RiskAverage.Add(item.CalculateRisk)
            Next
        Next

        Me.Risk = RiskAverage.GetRiskAverage()
        Return RiskAverage

    End Function

    ''' <summary>
    ''' Any error from the add is swallowed, so registering an element never interrupts drawing.
    ''' </summary>
    Friend Sub RegisterDrawnItems(ByVal e As RiskRenderableBase)
        Try
            DrawnItems.Add(e, e.Key)
        Catch
        End Try
    End Sub
    ''' <summary>
    ''' Returns the first registered element whose last drawn bounds contain p, in registration
    ''' order. It returns Nothing when no element matches or none was registered.
    ''' </summary>
    Friend Function GetItemAtPoint(ByVal p As Point) As RiskRenderableBase
        Dim d As RiskRenderableBase
        For Each d In DrawnItems
            If d.CurrentBounds.Contains(p) Then
                Return d
            End If
        Next
    End Function

    Private Sub ReleaseDrawnItems()

        DrawnItems.Clear()

    End Sub
    Friend Property ActiveItemKey() As String
        Get
            Return _ActiveItemKey
        End Get

        Set(ByVal Value As String)
            _ActiveItemKey = Value
        End Set
    End Property
    ''' <summary>
    ''' Rebuilds the inherited CurrentHeight from zero as the sum of group heights and returns it,
    ''' so the stored value changes as well.
    ''' </summary>
    Friend Overloads Function GetTotalHeight(ByVal IncludeCollapsed As Boolean) As Integer
        CurrentHeight = 0
        Dim rg As RiskGroup
        For Each rg In Items
            CurrentHeight = CurrentHeight + rg.GetTotalHeight(IncludeCollapsed)
        Next
        Return CurrentHeight
    End Function
    Friend Function GetActiveItem() As RiskGroup
        ' In Visual Basic a string compared with Nothing is also equal when empty, so an empty key
        ' counts as no active group.
        If _ActiveItemKey = Nothing Then Return Nothing

        Return CType(Items.Item(_ActiveItemKey), RiskGroup)
    End Function
    ''' <summary>
    ''' Any error from the lookup or the cast yields Nothing instead of an exception.
    ''' </summary>
    Friend Function GetRiskGroup(ByVal Key As String) As RiskGroup
        Try

            Return CType(Items.Item(Key), RiskGroup)
        Catch
        End Try
    End Function
    Friend Property Parent() As RiskApplication
        Get
            Return _Parent
        End Get

        Set(ByVal Value As RiskApplication)
            _Parent = Value
        End Set
    End Property

    ''' <summary>
    ''' True only when the key is absent after removal; any exception gives False.
    ''' </summary>
    Friend Function RemoveItem(ByVal key As String) As Boolean
        Try
            Items.Remove(key)
            Return Not Items(key)
        Catch
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Deletes in two passes over the selection. Items go first, each through its parent group
    ''' found by key, and the entries left, the groups, are then removed from Items. Drawn items are
    ''' dropped first and the parent is redrawn at the end.
    ''' </summary>
    Friend Sub DeleteSelected()

        RaiseEvent BeforeDeleteSelected()


        DrawnItems.Clear()
        Dim i As Int32 = SelectedItems.Count
        Dim t As Int32
        Dim z As RiskRenderableBase
        If (i > 0) Then

            ' Positions are 1-based and walked backward. With three selected entries the loop
            ' visits 3, 2, 1, and removing entry 3 leaves 1 and 2 where they were.
            For t = i To 1 Step -1

                z = CType(SelectedItems.Item(t), RiskRenderableBase)
                If TypeOf z Is RiskItem Then

                    Dim h As RiskGroup = GetRiskGroup(CType(z, RiskItem).Parent.Key)

                    SelectedItems.Remove(t)

                    h.RemoveItem(z.Key)

                End If

            Next

            ' Only non-item entries remain, and they are removed from this collection by key.
            i = SelectedItems.Count
            If (i > 0) Then

                For t = i To 1 Step -1

                    z = CType(SelectedItems.Item(t), RiskRenderableBase)
                    SelectedItems.Remove(t)

                    Me.RemoveItem(z.Key)
                Next

            End If
            ' Clears selection state left on the remaining elements.
            DeSelectAll()

            If _Parent IsNot Nothing Then _Parent.Redraw()
        End If
    End Sub

    ''' <summary>
    ''' Produces a table named RiskNewItem with no columns and one empty row per group, so only the
    ''' group count is carried.
    ''' </summary>
    Friend Function ToDataTable() As Data.DataTable
        Dim d As New DataSet
        d.Tables.Add(New DataTable("RiskNewItem"))

        Dim t As DataTable = d.Tables.Item(0)
        Dim item As RiskGroup
        Dim dr As DataRow

        For Each item In Items
            dr = t.NewRow()

            t.Rows.Add(dr)
        Next


        Return t

    End Function

    ''' <summary>
    ''' Adds one default group per row without reading the row contents; a null table adds nothing.
    ''' </summary>
    Friend Sub FromDataTable(ByVal t As Data.DataTable)
        If t Is Nothing Then Exit Sub
        Dim dr As DataRow
        Dim item As RiskGroup
        For Each dr In t.Rows
            item = New RiskGroup
            Add(item)

        Next

    End Sub

    Friend Function CreateNewGroup() As RiskGroup
        Dim i As New RiskGroup
        i.Title = "New Risk Group"

        Return i
    End Function

    ''' <summary>
    ''' The item's Group is set to this collection's own Key.
    ''' </summary>
    Friend Function CreateNewRiskItem() As RiskItem
        Dim i As New RiskItem
        With i
            .Title = "New Risk Item "
            .Group = Key
            .Enabled = True
            .Expanded = True
        End With
        Return i
    End Function

    ''' <summary>
    ''' Uses the default title that CreateNewGroup supplies.
    ''' </summary>
    Friend Sub AddNewGroup()
        AddNewGroup(CreateNewGroup.Title)
    End Sub

    Friend Sub AddNewGroup(ByVal Title As String)
        Me.DeSelectAll()

        Dim a As RiskGroup = CreateNewGroup()

        a.Title = Title

        Me.Add(a)


    End Sub

    ''' <summary>
    ''' Unlike CreateNewGroup, this gives the group a fresh key before it is added, and enables and
    ''' expands it.
    ''' </summary>
    Friend Function CreateNewRiskGroup() As RiskGroup
        Dim i As New RiskGroup
        With i
            .SetNewKey()
            .Title = "New Group"
            .Enabled = True
            .Expanded = True
        End With
        Return i
    End Function

    ''' <summary>
    ''' The target is the active group, else the first group, else a newly created and added group.
    ''' The group is expanded so the new item shows, but this path does not make a new group active.
    ''' </summary>
    Friend Sub AddNewRiskItem()
        Me.DeSelectAll()
        Dim rk As RiskGroup = GetActiveItem()

        If rk Is Nothing Then

            ' Position 1 is the first group; the indexer serves as a presence test before the
            ' group is fetched.
            If Items(1) Then
                rk = CType(Items.Item(1), RiskGroup)
            End If

            If rk Is Nothing Then
                rk = CreateNewRiskGroup()
                Add(rk)
            End If

        End If

        GetRiskGroup(rk.Key).Add(CreateNewRiskItem)
        GetRiskGroup(rk.Key).Expanded = True
    End Sub

    ''' <summary>
    ''' A newly created group becomes active, so later calls land in the same group. In Paste, for
    ''' example, each orphan goes into one group rather than one group per item.
    ''' </summary>
    Friend Sub AddNewRiskItem(ByVal c As RiskItem)

        Dim rk As RiskGroup = GetActiveItem()

        If rk Is Nothing Then

            rk = CreateNewRiskGroup()
            Add(rk)
            ActiveItemKey = rk.Key
        End If

        GetRiskGroup(rk.Key).Add(c)
    End Sub

    ''' <summary>
    ''' Parent is set before insertion, and the value returned by Items.Add is the one reported to
    ''' the application and returned.
    ''' </summary>
    Friend Function Add(ByVal c As RiskGroup) As RiskGroup

        c.Parent = Me
        c = CType(Items.Add(c, c.Key), RiskGroup)
        If Parent IsNot Nothing Then
            Parent.ReportItemAdded(c)
        End If
        Return c

    End Function
    Friend ReadOnly Property Items() As CollectionBase
        Get
            Return _Items
        End Get
    End Property

    ''' <summary>
    ''' Re-raised so listeners of this class hear about groups added to or removed from Items.
    ''' </summary>
    Private Sub _Items_AfterNewItemAdded(ByVal Key As String) Handles _Items.AfterNewItemAdded
        RaiseEvent AfterNewItemAdded(Key)

    End Sub

    Private Sub _Items_AfterItemRemoved(ByVal Key As String) Handles _Items.AfterItemRemoved
        RaiseEvent AfterNewItemRemoved(Key)
    End Sub

    ''' <summary>
    ''' VisibleOnly replays only the elements registered since the registry was last emptied. Any
    ''' other mode empties the registry, refreshes Risk and draws every group.
    ''' </summary>
    Friend Overrides Sub Draw(ByVal e As RenderArgument)


        If e.DrawMode = RenderArgument.EnumRedrawMode.VisibleOnly Then


            Dim ri As RiskRenderableBase
            For Each ri In DrawnItems
                ri.ReDraw(e.Graphics)

            Next

        Else

            ReleaseDrawnItems()
            Risk = CalculateRisk.GetRiskAverage()

            Dim r As RiskRenderableBase

            For Each r In Items
                r.Draw(e)
            Next

        End If

    End Sub

    ''' <summary>
    ''' Clears the selection list and flag, then each group deselects itself and its contents.
    ''' </summary>
    Friend Overrides Sub DeSelectAll()
        SelectedItems.Clear()
        Selected = False

        Dim r As RiskGroup

        For Each r In Items
            r.DeSelectAll()
        Next

    End Sub

    ''' <summary>
    ''' Sets flags through the groups and adds nothing to SelectedItems here.
    ''' </summary>
    Friend Overrides Sub SelectAll()
        Selected = True

        Dim r As RiskGroup

        For Each r In Items
            r.SelectAll()
        Next

    End Sub

#Region "Dependency Properties and Functions"
    Public Sub New()

    End Sub
#End Region

    ''' <summary>
    ''' Item and group table schemas come from blank prototypes, and each group then writes its own
    ''' rows into the shared DataSet.
    ''' </summary>
    Public Overrides Function ToDataSet() As DataSet
        Dim ds As New DataSet
        Dim g As New RiskGroup
        Dim i As New RiskItem

        Dim dg As RiskGroup

        With ds.Tables
            .Add(i.CreateTable)
            .Add(g.CreateTable)

        End With

        For Each dg In Items
            dg.WriteToDataSet(ds)
        Next

        Return ds

    End Function

    ''' <summary>
    ''' Each new group loads its row and is handed the whole item table. DataTableCollection returns
    ''' Nothing for an unknown name, so a DataSet without the group table adds nothing.
    ''' </summary>
    Public Overrides Sub FromDataSet(ByVal d As System.Data.DataSet)

        Dim itm As New RiskItem
        Dim dg As New RiskGroup
        Dim GroupTable As DataTable = d.Tables(dg.GetTableName())
        Dim dr As DataRow

        If GroupTable IsNot Nothing Then

            For Each dr In GroupTable.Rows

                dg = New RiskGroup
                dg.LoadFromRow(dr)
                dg.ReadFrom(d.Tables(itm.GetTableName))

                Me.Add(dg)
            Next

        End If

    End Sub

    ''' <summary>
    ''' Sums group heights into a local and leaves CurrentHeight untouched, unlike the overload
    ''' above.
    ''' </summary>
    Friend Overrides Function GetTotalHeight() As Integer
        Dim rg As RiskGroup
        Dim h As Integer
        For Each rg In Items
            h = h + rg.GetTotalHeight()
        Next
        Return h
    End Function

    ''' <summary>
    ''' Sets this collection's flag and cascades the collapse to every group; ExpandAll below does
    ''' the reverse.
    ''' </summary>
    Friend Overrides Sub CollapseAll()
        Expanded = False

        Dim z As RiskGroup
        For Each z In Items
            z.CollapseAll()
        Next

    End Sub

    Friend Overrides Sub ExpandAll()

        Expanded = True

        Dim z As RiskGroup
        For Each z In Items
            z.ExpandAll()
        Next

    End Sub

    ''' <summary>
    ''' Renders through a new writer and returns the text accumulated in its inner writer.
    ''' </summary>
    Friend Function ToHTMLDirect() As String
        Dim w As New RALMETEC.Utility.WebControlOperations
        Dim t As HtmlTextWriter = w.CreateNewHtmlTextWriter()
        ToHTML(t)

        Return t.InnerWriter.ToString

    End Function
    ''' <summary>
    ''' Opens Html, Body, a centred 600-wide Table, Tr and Td, and reuses one Label for the heading
    ''' and totals. Each group then renders inside the cell. Parent must be set, since its Subject
    ''' starts the heading.
    ''' </summary>
    Friend Overrides Sub ToHTML(ByVal o As System.Web.UI.HtmlTextWriter)

        Dim riskgroup As RiskGroup
        Dim n As New Label

        With o
            .RenderBeginTag(HtmlTextWriterTag.Html)
            .RenderBeginTag(HtmlTextWriterTag.Body)
            ' Attributes added before RenderBeginTag apply to the next tag, here the Table.
            .AddAttribute(HtmlTextWriterAttribute.Width, "600")
            .AddAttribute(HtmlTextWriterAttribute.Align, "center")
            .RenderBeginTag(HtmlTextWriterTag.Table)
            .RenderBeginTag(HtmlTextWriterTag.Tr)
            .RenderBeginTag(HtmlTextWriterTag.Td)

        End With

        With n
            .Font.Name = Me.Style.Font.Name
            .Font.Bold = Me.Style.Font.Bold
            ' The heading is one point larger than the style font; later lines reuse the same
            ' label without bold.
            .Font.Size = FontUnit.Point(Me.Style.Font.SizeInPoints + 1)
            .Text = Parent.Subject & " Risk Summary - " & GetRiskTitle(True)
        End With
        n.RenderControl(o)

        o.Write("<br>")
        o.Write("&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;")
        With n
            .Font.Bold = False

            .Text = "Total Items  : " & GetTotalRiskItems()
        End With
        n.RenderControl(o)
        o.Write("<br>")
        o.Write("&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;")

        n.Text = "Total Groups : " & Items.Count
        n.RenderControl(o)

        o.Write("<br>")
        o.Write("<br>")

        For Each riskgroup In Items
            riskgroup.ToHTML(o)
        Next


        With o
            ' Closes the Td, Tr, Table, Body and Html tags.
            .RenderEndTag()
            .RenderEndTag()
            .RenderEndTag()
            .RenderEndTag()
            .RenderEndTag()
        End With
    End Sub

    ''' <summary>
    ''' The heading block comes first, then each group's text followed by a line end and a blank
    ''' line.
    ''' </summary>
    Friend Overrides Function ToText() As String
        Dim t As String = GetRiskTitle()
        Dim riskgroups As RiskGroup
        For Each riskgroups In Items
            t = t & riskgroups.ToText() & vbCrLf & vbCrLf
        Next
        Return t
    End Function

    Friend Function GetTotalRiskItems() As Integer
        Dim tri As Integer
        Dim riskgroup As RiskGroup
        For Each riskgroup In Items
            tri = tri + riskgroup.Items.Count
        Next
        Return tri
    End Function

    ''' <summary>
    ''' The base key is reissued first. Each group is then reparented to this instance before it
    ''' issues its own new keys.
    ''' </summary>
    Friend Overrides Sub ReissueKey()
        'Overridden because we have to reset the parent of these risk groups as a datasetfrom and to operation is done see risk app reissuekeys

        MyBase.ReissueKey()
        Dim c As RiskGroup
        For Each c In Items
            c.Parent = Me
            c.ReissueKey()

        Next

    End Sub

    ''' <summary>
    ''' Builds a heading of subject and title, item total and group total, ending with a blank line.
    ''' Parent must be set.
    ''' </summary>
    Friend Overrides Function GetRiskTitle() As String
        Dim t As String
        t = Parent.Subject & " Risk Summary - " & GetRiskTitle(True) & vbCrLf
        t = t & "   Total Items  : " & GetTotalRiskItems() & vbCrLf
        t = t & "   Total Groups : " & Items.Count & vbCrLf & vbCrLf

        Return t

    End Function
    ''' <summary>
    ''' Activates or deactivates each selected element, then recalculates Risk once after all the
    ''' changes.
    ''' </summary>
    Private Sub OnOff(ByVal e As Boolean)
        Dim r As RiskRenderableBase
        For Each r In SelectedItems

            If e Then
                r.Activate()
            Else
                r.DeActivate()
            End If

        Next
        CalculateRisk()

    End Sub
    Friend Overrides Sub DeActivate()
        OnOff(False)
    End Sub

    Friend Overrides Sub Activate()
        OnOff(True)

    End Sub


End Class
