' Holds a keyed collection of RiskItem entries under one group. It links upward through Parent, a
' RiskGroups whose Parent is the RiskApplication. Item additions and removals reach listeners both
' through the group's own events and through RiskApplication.ReportItemAdded. Drawing, height,
' risk averaging, selection, expansion, activation and key reissue all recurse from the group into
' its items. For DataSet output, the group writes one row to its own table and one row per item to
' each item's table.
Option Strict Off
Option Explicit On
Public Class RiskGroup
    Inherits RiskRenderableBase

    Friend Delegate Sub AfterItemChangedEventHandler(ByVal e As RiskItem)
    Friend Event AfterItemChanged As AfterItemChangedEventHandler

    Friend Delegate Sub AfterItemAddedFromFormEventHandler(ByVal e As RiskItem)
    Friend Event AfterItemAddedFromForm As AfterItemAddedFromFormEventHandler

    Friend Delegate Sub AfterItemAddedEventHandler(ByVal Key As String)
    Friend Event AfterItemAdded As AfterItemAddedEventHandler

    Friend Delegate Sub AfterItemRemovedEventHandler(ByVal Key As String)
    Friend Event AfterItemRemoved As AfterItemRemovedEventHandler

    Friend Sub Clear()
        Items.Clear()
    End Sub
    Dim _ActiveItemKey As String
    Friend Property ActiveItemKey() As String
        Get
            Return _ActiveItemKey
        End Get
        Set(ByVal Value As String)
            _ActiveItemKey = Value
        End Set
    End Property

    Friend Function GetActiveItem() As RiskItem
        ' With no active key the result is Nothing; otherwise the item is looked up by that key.
        If _ActiveItemKey = Nothing Then Return Nothing
        Return Items.Item(_ActiveItemKey)
    End Function

    ''' <summary>
    ''' Adds only each entry's own Height, unlike the override below, which adds each entry's total
    ''' height. When IncludeCollapsed is set, the entries count even while the group is collapsed.
    ''' </summary>
    Friend Overloads Function GetTotalHeight(ByVal IncludeCollapsed As Boolean) As Integer
        Dim i As RiskItem
        ' This writes the inherited CurrentHeight field, so calling the method also changes that
        ' stored value.
        CurrentHeight = Height()
        If Expanded Or IncludeCollapsed Then
            For Each i In Items
                CurrentHeight = CurrentHeight + i.Height
            Next
        End If
        Return CurrentHeight
    End Function
    Dim _Parent As RiskGroups
    Friend Property Parent() As RiskGroups
        Get
            Return _Parent
        End Get
        Set(ByVal Value As RiskGroups)
            _Parent = Value
        End Set
    End Property

    Friend Function ChangeItem(ByVal e As RiskItem) As Boolean
        Try
            ' CopyFrom copies values into the stored instance instead of replacing it, so existing
            ' references to that instance stay current. Any exception returns False and raises no
            ' AfterItemChanged.
            CType(Items.Item(e.Key), RiskItem).CopyFrom(e)
            RaiseEvent AfterItemChanged(e)
            Return True
        Catch
            Return False
        End Try
    End Function

    Friend Function RemoveItem(ByVal key As String) As Boolean

        Try
            Items.Remove(key)
            Return Not Items(key)
        Catch
            Return False
        End Try

    End Function

    Friend Sub WriteToDataSet(ByVal d As DataSet)
        Dim i As RiskItem
        ' The DataSet must already hold a table named for the group and one for each item type.
        ' The group row is written first, then one row per item.
        WriteTo(d.Tables(GetTableName))
        For Each i In Items
            i.WriteTo(d.Tables(i.GetTableName))
        Next
    End Sub
    Friend Sub AddNew()
        Add(CreateNew)
    End Sub
    ''' <summary>
    ''' The new item gets a fresh key and this group's Key, but it is not stored until Add is
    ''' called.
    ''' </summary>
    Friend Function CreateNew() As RiskItem
        Dim i As New RiskItem
        With i
            .Title = "New Item"
            .SetNewKey()
            .Group = Key
        End With
        Return i
    End Function
    Friend Function Add(ByVal c As RiskItem, ByVal FromForm As Boolean) As RiskItem

        c = Add(c)
        If FromForm Then
            RaiseEvent AfterItemAddedFromForm(c)
        End If
        Return c

    End Function
    Friend Function Add(ByVal c As RiskItem) As RiskItem

        ' Parent and Group are set before the key check, so a replacing item is linked to this
        ' group as well.
        c.Parent = Me
        c.Group = Key

        ' If an entry already exists under the same key, it is removed first, so re-adding an item
        ' replaces the stored one.
        If Items(c.Key) Then
            Items.RemoveQuietly(c.Key)
        End If

        c = Items.Add(c, c.Key)
        ' A group that is not attached to a RiskGroups with an application skips this report.
        If Parent IsNot Nothing AndAlso Parent.Parent IsNot Nothing Then
            Parent.Parent.ReportItemAdded(c)
        End If
        Return c

    End Function
    Dim WithEvents _Items As New CollectionBase
    Friend ReadOnly Property Items() As CollectionBase
        Get
            Return _Items
        End Get
    End Property

    Private Sub _Items_AfterNewItemAdded(ByVal Key As String) Handles _Items.AfterNewItemAdded

        RaiseEvent AfterItemAdded(Key)

    End Sub

    Private Sub _Items_AfterItemRemoved(ByVal Key As String) Handles _Items.AfterItemRemoved

        RaiseEvent AfterItemRemoved(Key)

    End Sub

    Friend Overrides Function IsGroupItem() As Boolean

        Return True

    End Function


    Friend Overrides Sub ReDraw(ByVal e As Graphics)

        DrawBackGround(e)
        DrawTitle(e)
        DrawExpansionArrow(e)
        DrawIndicator(e)

    End Sub
    Friend Overrides Sub Draw(ByVal e As RenderArgument)

        Dim i As RiskItem
        ' e.ParentBounds is replaced, so items drawn later with the same argument receive the
        ' updated bounds.
        e.ParentBounds = GetNextDrawBounds(e.ParentBounds)

        ' The rectangle is inset by 1 pixel on the left and top and narrowed by 4. For example,
        ' parent bounds (0,100,300,20) give (1,101,296,18).
        CurrentBounds = New Rectangle(e.ParentBounds.X + 1, _
        e.ParentBounds.Y + 1, e.ParentBounds.Width - 4, _
        e.ParentBounds.Height - 2)

        ' Only a group visible inside the clip is painted and registered, but its children are
        ' still visited below.
        If e.Graphics.Clip.IsVisible(CurrentBounds) Then
            ReDraw(e.Graphics)
            Parent.RegisterDrawnItems(Me)

        End If

        ' Children are drawn only when the group is expanded and the mode is Full.
        If Expanded And e.DrawMode = RenderArgument.EnumRedrawMode.Full Then
            For Each i In Items
                i.Draw(e)
            Next
        End If

    End Sub

    Friend Overrides Function CalculateRisk() As AveragerItem

        Dim i As RiskItem
        Dim a As New AveragerItem

        ' A disabled group adds nothing to the averager, yet Risk is still set from that averager.
        If Enabled Then
            For Each i In Items
                a.Add(i.CalculateRisk)
            Next
        End If

        ' CInt rounds halves to the nearest even number, so an average of 2.5 becomes 2.
        Risk = CInt(a.GetRiskAverage)
        Return a

    End Function

    Friend Sub SelectSubItems()

        Dim i As RiskItem
        For Each i In Items
            RiskApplication.Items.SelectItem(i)
        Next

    End Sub

    Friend Sub DeSelectSubItems()

        Dim i As RiskItem
        For Each i In Items
            RiskApplication.Items.DeSelectItem(i)
        Next

    End Sub

    Friend Overrides Sub DeSelectAll()
        Selected = False
        Dim r As RiskItem
        For Each r In Items
            r.DeSelectAll()
        Next

    End Sub
    Friend Overrides Sub SelectAll()
        RiskApplication.Items.SelectItem(Me)
        SelectSubItems()
    End Sub

    Public Sub New()
        SetNewKey()
    End Sub

    Friend Overrides Sub ReadFrom(ByVal t As DataTable)
        Dim r As DataRow
        Dim i As RiskItem
        For Each r In t.Rows
            ' The table holds items from every group, and only rows whose Group column equals this
            ' Key are taken.
            If r.Item("Group") = Key Then
                i = New RiskItem
                i.LoadFromRow(r)
                Add(i)
            End If
        Next
    End Sub

    Friend Overrides Function HasSubItems() As Boolean
        Return Items.Count > 0
    End Function

    Friend Overrides Sub DrawTitle(ByVal e As Graphics)

        Dim s As Size
        Dim b As Rectangle
        b = CurrentBounds
        ' The title is measured and then placed 38 pixels to the right, centred vertically within
        ' StandardHeight. For example, a height of 20 with text 14 high gives an offset of 3.
        s = Size.Round(e.MeasureString(GetRiskTitle, Style.Font))
        b.Offset(38, (StandardHeight - s.Height) / 2)

        ' TitleBounds keeps the measured text rectangle, and the string is drawn at its corner.
        TitleBounds = Rectangle.FromLTRB(b.Left, b.Top _
        , b.Left + s.Width, b.Top + s.Height)
        e.DrawString(GetRiskTitle, Style.Font, _
        Brushes.Black, TitleBounds.X, _
        TitleBounds.Y)

    End Sub

    Friend Overrides ReadOnly Property RiskApplication() As RiskApplication
        Get
            ' This throws if the group has no Parent.
            Return Parent.Parent
        End Get
    End Property

    ''' <summary>
    ''' Unlike the overload, this adds each item's own total height, and only while the group is
    ''' expanded.
    ''' </summary>
    Friend Overrides Function GetTotalHeight() As Integer

        Dim r As RiskItem
        Dim c As Integer
        c = Height()
        If Expanded Then
            For Each r In Items
                c = c + r.GetTotalHeight()
            Next
        End If
        Return c

    End Function

    Friend Overrides Sub CollapseAll()
        Expanded = False
        Dim r As RiskItem
        For Each r In Items
            r.CollapseAll()
        Next

    End Sub

    Friend Overrides Sub ExpandAll()
        Expanded = True
        Dim r As RiskItem
        For Each r In Items
            r.ExpandAll()
        Next

    End Sub

    ''' <summary>
    ''' Writes the title as a label with the group's font, wrapped in line breaks. Every item's HTML
    ''' follows, whether or not the group is expanded.
    ''' </summary>
    Friend Overrides Sub ToHTML(ByVal o As System.Web.UI.HtmlTextWriter)
        Dim l As New Web.UI.WebControls.Label
        Dim r As RiskItem
        With l
            .Font.Name = Style.Font.Name
            .Font.Bold = Style.Font.Bold
            .Font.Size = Web.UI.WebControls.FontUnit.Point(Style.Font.SizeInPoints)


            .Text = GetRiskTitle()

        End With
        o.Write("<br>")
        l.RenderControl(o)
        o.Write("<br>")
        For Each r In Items

            r.ToHTML(o)

        Next
    End Sub
    ''' <summary>
    ''' The title and each item's text end with CRLF, one per line.
    ''' </summary>
    Friend Overrides Function ToText() As String
        Dim s As String
        Dim r As RiskItem
        s = GetRiskTitle() & vbCrLf
        For Each r In Items
            s = s & r.ToText & vbCrLf
        Next
        Return s
    End Function

    Friend Overrides Sub ReissueKey()
        Dim i As RiskItem
        ' The base call runs first so that the new Key exists before each item is re-parented and
        ' given it as its Group.
        MyBase.ReissueKey()

        For Each i In Items
            i.Parent = Me
            i.Group = Key
            i.ReissueKey()
        Next

    End Sub

    Friend Overrides Function Copy() As RiskRenderableBase
        Dim r As New RiskGroup
        r.CopyFrom(Me)
        Return r
    End Function
    ''' <summary>
    ''' Passing True activates every item and False deactivates them, after the group's own state
    ''' has been changed by the caller.
    ''' </summary>
    Private Sub OnOff(ByVal e As Boolean)
        Dim r As RiskItem
        For Each r In Items
            If e Then
                r.Activate()
            Else
                r.DeActivate()
            End If
        Next
    End Sub
    Friend Overrides Sub DeActivate()
        MyBase.DeActivate()
        OnOff(False)
    End Sub

    Friend Overrides Sub Activate()
        MyBase.Activate()
        OnOff(True)
    End Sub

End Class
