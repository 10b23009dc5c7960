' Keeps an ordered list of media or link entries, looked up by a string key, and turns it to and
' from delimited text, plain display text, an HTML table and CSV. SOMediaItems wraps a VB
' Collection keyed by each entry's Key, raises events around adds, removals and clears, and
' becomes the Parent of every entry it adds. SOMediaItem holds one entry's fields, and setting its
' MediaLocation derives ItemType and DocumentTypeName from whether the location looks like a web
' address. Text round trips put Chr(1) between entries and Chr(2) between fields, and parsing
' sends each entry through Add, so empty or clashing keys get fresh ones. ListViewItemComparer
' sorts list view rows on one column, as dates or text, in either direction.
Imports System.Web.UI
Imports Microsoft.Win32
Imports System.Windows.Forms

#Region "   SOMediaItems"

' Contains an instance of SOMediaItem class
' each instance holds one and only one media/link item

#End Region ' SOMediaItems
''' <summary>
''' The events are Friend, so only code in the same assembly can handle them.
''' </summary>
<Serializable()> _
Public Class SOMediaItems : Implements IEnumerable
    Friend Event BeforeAllMediaItemsCleared()
    Friend Event AfterNewMediaItemAdded(ByVal Key As String)
    Friend Event BeforeMediaItemRemoved(ByVal Key As String)
    Friend Event AfterMediaItemRemoved(ByVal Key As String)
    ''' <summary>
    ''' The argument is True when the list is empty after the change. Clear, Add, Remove and
    ''' FireDataChangedEvent raise this event; SyncToKeyList, ReplicateData and
    ''' MarkAsRequiresRemoval do not.
    ''' </summary>
    Friend Event AfterMediaItemsCountChange(ByVal ListIsEmpty As Boolean)
    Friend Event AfterAllMediaItemsCleared()
    Friend Event BeforeNewMediaItemAdded()

    ''' <summary>
    ''' Keyed by SOMediaItem.Key. Numeric indexes into a VB Collection start at 1, and keys are
    ''' matched without regard to case.
    ''' </summary>
    Private mCol As Microsoft.VisualBasic.Collection

    ''' <summary>
    ''' Builds a new collection in KeyList order from copies made by CopyTo, then swaps it in. With
    ''' keys A, B, C and KeyList {C, A}, the list becomes C, A and B is dropped. A missing or
    ''' repeated key throws before mCol is replaced, so the list is left as it was. The copies have
    ''' no Parent, and their RequiresRemoval is False, because CopyFrom copies neither field.
    ''' </summary>
    Friend Sub SyncToKeyList(ByVal KeyList() As String)
        Dim oTmpList As Microsoft.VisualBasic.Collection
        Dim oItemInfo As SOMediaItem
        oTmpList = New Microsoft.VisualBasic.Collection
        Try
            For Each s As String In KeyList
                oItemInfo = CType(mCol(s), SOMediaItem).CopyTo
                oTmpList.Add(oItemInfo, oItemInfo.Key)
            Next
            mCol = oTmpList
        Catch
        End Try
    End Sub

    Dim _Parent As SOMediaApplication
    Friend Property Parent() As SOMediaApplication
        Get
            ' A parent is created on first read, so ToHTMLDisplay can read Me.Parent.Subject
            ' without getting Nothing.
            If _Parent Is Nothing Then _Parent = New SOMediaApplication
            Return _Parent
        End Get
        Set(ByVal Value As SOMediaApplication)
            _Parent = Value
        End Set
    End Property


    ''' <summary>
    ''' The index starts at 1. An index out of range is caught, and the property returns Nothing.
    ''' </summary>
    Default Friend ReadOnly Property Item(ByVal index As Integer) As SOMediaItem
        Get
            Try
                Return CType(mCol.Item(index), SOMediaItem)
            Catch
            End Try
        End Get
    End Property


    ''' <summary>
    ''' An unknown key is caught and returns Nothing. Add relies on this to detect a key that is
    ''' already in use.
    ''' </summary>
    Default Friend ReadOnly Property Item(ByVal Key As String) As SOMediaItem
        Get
            Try
                Return CType(mCol.Item(Key), SOMediaItem)
            Catch
            End Try
        End Get
    End Property


    Public ReadOnly Property Count() As Integer
        Get
            Return mCol.Count
        End Get
    End Property

    ''' <summary>
    ''' Returns the collection's own enumerator, so For Each yields the SOMediaItem objects in the
    ''' order they were added.
    ''' </summary>
    Friend Function GetEnumerator() As System.Collections.IEnumerator
        Return mCol.GetEnumerator
    End Function

    Private Function IEnumerable_GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        Return GetEnumerator()
    End Function

    ''' <summary>
    ''' Replaces the collection instead of removing items one at a time, so no per-item removal
    ''' events fire.
    ''' </summary>
    Friend Sub Clear()
        RaiseEvent BeforeAllMediaItemsCleared()
        mCol = New Microsoft.VisualBasic.Collection
        RaiseEvent AfterAllMediaItemsCleared()
        RaiseEvent AfterMediaItemsCountChange(mCol.Count = 0)
    End Sub

    ''' <summary>
    ''' If the key is empty or already used, the item gets a new GUID key and Modified is set to
    ''' now. For example, adding a second item with key "K1" gives it a 32-character hex key. Or
    ''' does not short-circuit, so Item(o.Key) also runs for an empty key, and it returns Nothing
    ''' there. The count event always passes False here, because the list has just grown.
    ''' </summary>
    Friend Function Add(ByVal o As SOMediaItem) As SOMediaItem
        RaiseEvent BeforeNewMediaItemAdded()
        If o.Key = vbNullString Or Item(o.Key) IsNot Nothing Then
            With o
                .Key = CreateGUID()
                .Modified = Now
            End With
        End If
        o.Parent = Me
        mCol.Add(o, o.Key)
        RaiseEvent AfterNewMediaItemAdded(o.Key)
        RaiseEvent AfterMediaItemsCountChange(mCol.Count = 0)
        Return o
    End Function

    ''' <summary>
    ''' Fills the list with the same item objects that o holds, without copying them, so a change
    ''' made through either list shows in both. No events fire, and each item's Parent is left as it
    ''' was.
    ''' </summary>
    Friend Sub ReplicateData(ByVal o As SOMediaItems)
        mCol = New Microsoft.VisualBasic.Collection
        Dim oItem As SOMediaItem
        For Each oItem In o
            mCol.Add(oItem, oItem.Key)
        Next
    End Sub

    ''' <summary>
    ''' Only sets the flag; the item stays in the list. There is no Try here, so an unknown key
    ''' throws to the caller.
    ''' </summary>
    Friend Sub MarkAsRequiresRemoval(ByVal Key As String)
        CType(mCol(Key), SOMediaItem).RequiresRemoval = True
    End Sub

    ''' <summary>
    ''' Each step has its own Try, so a handler that throws or a key that is not found does not stop
    ''' the later steps. The after events fire even when nothing was removed.
    ''' </summary>
    Friend Sub Remove(ByVal Key As String)
        Try
            RaiseEvent BeforeMediaItemRemoved(Key)
        Catch
        End Try
        Try
            mCol.Remove(Key)
        Catch
        End Try
        Try
            RaiseEvent AfterMediaItemRemoved(Key)
        Catch
        End Try

        Try
            RaiseEvent AfterMediaItemsCountChange(mCol.Count = 0)
        Catch
        End Try
    End Sub

    Friend Sub New()
        mCol = New Microsoft.VisualBasic.Collection
    End Sub

    ''' <summary>
    ''' Parses the text through FromText, which adds each entry with Add. Parent stays unset until
    ''' it is first read.
    ''' </summary>
    Friend Sub New(ByVal Text As String)
        mCol = New Microsoft.VisualBasic.Collection
        FromText(Text)
    End Sub

    Friend Sub New(ByVal o As SOMediaApplication)
        mCol = New Microsoft.VisualBasic.Collection
        Parent = o
    End Sub


    ''' <summary>
    ''' Same result as Item(Key): Nothing when the key is unknown.
    ''' </summary>
    Friend Function GuidMediaItemByKey(ByVal Key As String) As SOMediaItem
        Try
            Return Me.Item(Key)
        Catch
        End Try
    End Function

    Friend Sub FireDataChangedEvent()
        RaiseEvent AfterMediaItemsCountChange(mCol.Count = 0)
    End Sub

    ''' <summary>
    ''' Each entry's text is followed by Chr(1), including the last one. An empty list returns
    ''' Nothing. FromText skips the empty part after the trailing separator.
    ''' </summary>
    Friend Function ToText() As String
        For Each o As SOMediaItem In Me
            ToText = ToText & o.ToText & Chr(1)
        Next
    End Function

    ''' <summary>
    ''' Splitting "A&lt;1&gt;B&lt;1&gt;" on Chr(1) gives "A", "B" and "", and the empty part is
    ''' skipped. Parsed entries are added after the existing ones. An entry whose parsing or adding
    ''' throws is skipped silently.
    ''' </summary>
    Friend Sub FromText(ByVal Text As String)
        Dim sParts() As String = Split(Text, Chr(1))
        Dim o As SOMediaItem
        For Each s As String In sParts
            If s <> vbNullString Then
                Try
                    o = New SOMediaItem
                    o.FromText(s)
                    Add(o)
                Catch
                End Try
            End If
        Next
    End Sub

    ''' <summary>
    ''' Every entry is followed by a blank line. An empty list returns Nothing.
    ''' </summary>
    Friend Function ToTextDisplay() As String
        For Each o As SOMediaItem In Me
            ToTextDisplay = ToTextDisplay & o.ToTextDisplay & vbCrLf & vbCrLf
        Next
    End Function


    ''' <summary>
    ''' Makes one header row with the parent's Subject spanning six columns. Each entry then gets a
    ''' row with a running number from 1, a check mark, the shortened title linked to MediaLocation,
    ''' the memo, the category and the modified date. The text values are HTML-encoded. Modified is
    ''' written in its default string form.
    ''' </summary>
    Friend Function ToHTMLDisplay() As String
        Dim iLoop As Integer
        ToHTMLDisplay = "<html><body>"
        ToHTMLDisplay = ToHTMLDisplay + "<DIV ALIGN='left'>" & _
         "  <TABLE BORDER='0' CELLPADDING='3' CELLSPACING='0' STYLE='border-collapse: collapse' BORDERCOLOR='#111111'  >" & _
         "  "

        ToHTMLDisplay = ToHTMLDisplay + " <TR>"
        ToHTMLDisplay = ToHTMLDisplay + " <TD NOWRAP COLSPAN='6'><B><FONT FACE='Arial' SIZE='2'>" & Web.HttpUtility.HtmlEncode(Me.Parent.Subject) & "</FONT></B></TD>"
        ToHTMLDisplay = ToHTMLDisplay + " </TR>"

        For Each o As SOMediaItem In Me
            iLoop += 1
            ToHTMLDisplay = ToHTMLDisplay + " <TR>"
            ToHTMLDisplay = ToHTMLDisplay + " <TD NOWRAP valign='top'><FONT FACE='Arial' SIZE='2'>" & iLoop & "</FONT></TD>"
            If o.Checked Then
                ToHTMLDisplay = ToHTMLDisplay + " <TD NOWRAP valign='top'><FONT FACE='Arial' SIZE='2'>[ X ]</FONT></TD>"
            Else
                ToHTMLDisplay = ToHTMLDisplay + " <TD NOWRAP valign='top'><FONT FACE='Arial' SIZE='2'>[ _ ]</FONT></TD>"
            End If
            ToHTMLDisplay = ToHTMLDisplay + " <TD valign='top'><FONT FACE='Arial' SIZE='2'><A HREF='" & Web.HttpUtility.HtmlEncode(o.MediaLocation) & "'>" & Web.HttpUtility.HtmlEncode(o.GetShortenedTitle) & "</A></FONT></TD>"
            ToHTMLDisplay = ToHTMLDisplay + "  <TD valign='top'><FONT FACE='Arial' SIZE='2'  >" & Web.HttpUtility.HtmlEncode(o.Memo) & "</FONT></TD>"
            ToHTMLDisplay = ToHTMLDisplay + "  <TD valign='top'><FONT FACE='Arial' SIZE='2' NOWRAP>" & Web.HttpUtility.HtmlEncode(o.Category) & "</FONT></TD>"
            ToHTMLDisplay = ToHTMLDisplay + "  <TD valign='top'><FONT FACE='Arial' SIZE='2' NOWRAP>" & o.Modified & "</FONT></TD>"
            ToHTMLDisplay = ToHTMLDisplay + " </TR>"
        Next
        ToHTMLDisplay = ToHTMLDisplay + " </TABLE>"
        ToHTMLDisplay = ToHTMLDisplay + " </DIV>"
        ToHTMLDisplay = ToHTMLDisplay + "</body></html>"
    End Function


    ''' <summary>
    ''' There is no header row, and every line ends with CRLF.
    ''' </summary>
    Friend Function ToCSV() As String
        For Each o As SOMediaItem In Me
            ToCSV = ToCSV & o.ToCSV & vbCrLf
        Next
    End Function


    ''' <summary>
    ''' A GUID's 36-character string form loses its four hyphens, which leaves 32 hex characters.
    ''' </summary>
    Friend Function CreateGUID() As String
        Return System.Guid.NewGuid.ToString.Replace("-", "")
    End Function

End Class

''' <summary>
''' Holds one entry. RequiresRemoval is not written by ToText and not copied by CopyFrom.
''' </summary>
<Serializable()> _
Friend Class SOMediaItem

    Friend RequiresRemoval As Boolean = False
    ''' <summary>
    ''' GetMediaType only produces URL or UnKnown. The other values get in only through the ItemType
    ''' setter or a copy.
    ''' </summary>
    Friend Enum SOMediaItemTypeEnum
        SOMediaItemType_URL = 1
        SOMediaItemType_Folder = 2
        SOMediaItemType_Video = 3
        SOMediaItemType_Picture = 4
        SOMediaItemType_Sound = 5
        SOMediaItemType_UnKnown = 99
    End Enum

    ''' <summary>
    ''' The field initializer skips the setter. Until MediaLocation is set, ItemType keeps its URL
    ''' default and DocumentTypeName is Nothing.
    ''' </summary>
    Dim _MediaLocation As String = "http://"
    Friend Property MediaLocation() As String
        Get
            Return _MediaLocation
        End Get
        Set(ByVal Value As String)
            ' Trim on Nothing throws, and the Catch then stores Nothing. GetMediaType then sees an
            ' empty string and returns UnKnown.
            Try
                _MediaLocation = Value.Trim
            Catch
                _MediaLocation = Value
            End Try
            _ItemType = GetMediaType(_MediaLocation)
            _DocumentTypeName = GetMediaTypeByName(_ItemType)
        End Set
    End Property

    Dim _Title As String = "New Item"
    ''' <summary>
    ''' A title longer than 75 characters is cut to 75 and gets "..." added, so an 80-character
    ''' title becomes 78 characters. If Length throws, the Catch returns the title unchanged.
    ''' </summary>
    Friend Function GetShortenedTitle() As String
        Try
            If Title.Length > 75 Then
                GetShortenedTitle = Title.Substring(0, 75) & "..."
            Else
                GetShortenedTitle = Title
            End If
        Catch
            GetShortenedTitle = Title
        End Try
    End Function
    Friend Property Title() As String
        Get
            Return _Title
        End Get
        Set(ByVal Value As String)
            ' An empty or Nothing value becomes "Untitled", and a longer value is cut to 200
            ' characters. The constructors write _Title directly and skip these rules.
            If Value = vbNullString Then
                Value = "Untitled"
            ElseIf Value.Length > 200 Then
                Value = Value.Substring(0, 200)
            End If
            _Title = Value
        End Set
    End Property

    Dim _Key As String
    Friend Property Key() As String
        Get
            Return _Key
        End Get
        Set(ByVal Value As String)
            _Key = Value
        End Set
    End Property

    Dim _Parent As SOMediaItems
    Friend Property Parent() As SOMediaItems
        Get
            Return _Parent
        End Get
        Set(ByVal Value As SOMediaItems)
            _Parent = Value
        End Set
    End Property

    Dim _ItemType As SOMediaItemTypeEnum = SOMediaItemTypeEnum.SOMediaItemType_URL
    Friend Property ItemType() As SOMediaItemTypeEnum
        Get
            Return _ItemType
        End Get
        Set(ByVal Value As SOMediaItemTypeEnum)
            _ItemType = Value
        End Set
    End Property

    Dim _DocumentTypeName As String
    Friend Property DocumentTypeName() As String
        Get
            Return _DocumentTypeName
        End Get
        Set(ByVal Value As String)
            _DocumentTypeName = Value
        End Set
    End Property

    Dim _Modified As Date = Now
    Friend Property Modified() As Date
        Get
            Return _Modified
        End Get
        Set(ByVal Value As Date)
            _Modified = Value
        End Set
    End Property

    Dim _Memo As String
    Friend Property Memo() As String
        Get
            Return _Memo
        End Get
        Set(ByVal Value As String)
            _Memo = Value
        End Set
    End Property

    Dim _Checked As Boolean = False
    Friend Property Checked() As Boolean
        Get
            Return _Checked
        End Get
        Set(ByVal Value As Boolean)
            _Checked = Value
        End Set
    End Property

    Dim _Category As String
    Friend Property Category() As String
        Get
            Return _Category
        End Get
        Set(ByVal Value As String)
            _Category = Value
        End Set
    End Property

    ''' <summary>
    ''' Title goes through its setter, so an empty source title comes out as "Untitled". Parent and
    ''' RequiresRemoval are not copied.
    ''' </summary>
    Friend Sub CopyFrom(ByVal o As SOMediaItem)
        With Me
            .Key = o.Key
            .Title = o.Title
            .Modified = o.Modified
            ' The MediaLocation setter recomputes ItemType and DocumentTypeName.
            ' Both are copied after it so the source's values are kept.
            .MediaLocation = o.MediaLocation
            .ItemType = o.ItemType
            .DocumentTypeName = o.DocumentTypeName
            .Memo = o.Memo
            .Checked = o.Checked
            .Category = o.Category
        End With
    End Sub

    ''' <summary>
    ''' Returns a new item holding copied field values, not shared with this one.
    ''' </summary>
    Friend Function CopyTo() As SOMediaItem
        Dim oClone As New SOMediaItem
        oClone.CopyFrom(Me)
        Return oClone
    End Function

    Public Sub New()
    End Sub

    ''' <summary>
    ''' The title is also used as the location. The fields are written directly, so there is no
    ''' trimming, no type detection and no title limit, and DocumentTypeName stays Nothing.
    ''' </summary>
    Public Sub New(ByVal Title As String)
        _MediaLocation = Title
        _Title = Title
    End Sub

    Public Sub New(ByVal Title As String, ByVal Link As String)
        _MediaLocation = Link
        _Title = Title
    End Sub

    Friend Function IsUrl(ByVal URL As String) As Boolean

        Dim iPos1 As Integer = InStr(UCase(URL), "TP://")
        Dim iPos2 As Integer = InStr(UCase(URL), "TPS://")
        IsUrl = False

        If iPos1 > 0 And InStr(URL, ".") > 0 And iPos1 < 5 Then IsUrl = True
        If iPos2 > 0 And InStr(URL, ".") > 0 And iPos2 < 5 Then IsUrl = True

    End Function

    Friend Function GetMediaType(ByVal iMediaLocation As String) As SOMediaItemTypeEnum
        If IsUrl(iMediaLocation) Then
            Return SOMediaItemTypeEnum.SOMediaItemType_URL
        Else
            GetMediaType = SOMediaItemTypeEnum.SOMediaItemType_UnKnown
        End If
    End Function

    ''' <summary>
    ''' A value not listed returns Nothing.
    ''' </summary>
    Friend Function GetMediaTypeByName(ByVal t As SOMediaItemTypeEnum) As String
        Select Case t
            Case SOMediaItemTypeEnum.SOMediaItemType_Folder
                Return "Folder"
            Case SOMediaItemTypeEnum.SOMediaItemType_Picture
                Return "Picture"
            Case SOMediaItemTypeEnum.SOMediaItemType_Sound
                Return "Sound"
            Case SOMediaItemTypeEnum.SOMediaItemType_UnKnown
                Return "Unknown"
            Case SOMediaItemTypeEnum.SOMediaItemType_URL
                Return "Web Link"
            Case SOMediaItemTypeEnum.SOMediaItemType_Video
                Return "Video"
        End Select
    End Function

    ''' <summary>
    ''' Writes seven fields, each followed by Chr(2): title, location, key, modified, memo, checked
    ''' and category. FromText reads them back by position, so both methods must keep this order.
    ''' Modified and Checked use their default string conversions.
    ''' </summary>
    Friend Function ToText() As String
        ToText = ToText & _Title & Chr(2)
        ToText = ToText & _MediaLocation & Chr(2)
        ToText = ToText & _Key & Chr(2)
        ToText = ToText & Modified & Chr(2)
        ToText = ToText & Memo & Chr(2)
        ToText = ToText & Checked & Chr(2)
        ToText = ToText & Category & Chr(2)
    End Function

    ''' <summary>
    ''' With On Error Resume Next, a missing or unreadable field leaves that property as it was, and
    ''' reading goes on. For example, text with three parts sets only Title, MediaLocation and Key.
    ''' Title and MediaLocation go through their setters, so ItemType is worked out again.
    ''' </summary>
    Friend Sub FromText(ByVal Text As String)
        On Error Resume Next
        Dim sParts() As String = Split(Text, Chr(2))
        Title = sParts(0)
        MediaLocation = sParts(1)
        Key = sParts(2)
        Modified = sParts(3)
        Memo = sParts(4)
        Checked = sParts(5)
        Category = sParts(6)
    End Sub

    Friend Function ToTextDisplay() As String
        ToTextDisplay = _Title & vbCrLf & Memo & vbCrLf & _MediaLocation & vbCrLf & Category & vbCrLf & CType(Modified, String)
    End Function

    ''' <summary>
    ''' Writes five columns: title, memo, location, category and modified. Key, Checked and ItemType
    ''' are left out.
    ''' </summary>
    Friend Function ToCSV() As String
        ToCSV = CSVField(_Title) & "," & CSVField(Memo) & "," & CSVField(_MediaLocation) & "," & CSVField(Category) & "," & CSVField(CType(Modified, String))
    End Function

    Private Function CSVField(ByVal Value As String) As String
        ' A field holding a comma, a quote or a line break is quoted, with its quotes doubled.
        If Value Is Nothing OrElse Value.IndexOfAny(New Char() {","c, """"c, ControlChars.Cr, ControlChars.Lf}) < 0 Then Return Value
        ' The value He said "hi", ok becomes "He said ""hi"", ok".
        Return """" & Value.Replace("""", """""") & """"
    End Function

End Class


''' <summary>
''' Compares two ListViewItem objects by the text of the SubItem at index col.
''' </summary>
Friend Class ListViewItemComparer
    Implements IComparer

    Private col As Integer = 0
    Private IsDate As Boolean
    Private iDirection As SortOrder

    Public Sub New(ByVal column As Integer, ByVal iDate As Boolean, ByVal Direction As SortOrder)
        col = column
        IsDate = iDate
        iDirection = Direction
    End Sub

    ''' <summary>
    ''' The descending branches swap x and y. Any direction other than Ascending, including None,
    ''' sorts descending. In date mode CDate throws if a cell's text is not a date. Text mode uses
    ''' String.Compare with its default, culture-aware comparison.
    ''' </summary>
    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
        If IsDate Then
            If iDirection = Windows.Forms.SortOrder.Ascending Then
                Return DateTime.Compare(CDate(CType(x, System.Windows.Forms.ListViewItem).SubItems(col).Text), _
                                   CDate(CType(y, System.Windows.Forms.ListViewItem).SubItems(col).Text))
            Else
                Return DateTime.Compare(CDate(CType(y, System.Windows.Forms.ListViewItem).SubItems(col).Text), _
                                   CDate(CType(x, System.Windows.Forms.ListViewItem).SubItems(col).Text))
            End If
        End If
        If iDirection = Windows.Forms.SortOrder.Ascending Then
            Return String.Compare(CType(x, System.Windows.Forms.ListViewItem).SubItems(col).Text, _
                               CType(y, System.Windows.Forms.ListViewItem).SubItems(col).Text)
        Else
            Return String.Compare(CType(y, System.Windows.Forms.ListViewItem).SubItems(col).Text, _
                               CType(x, System.Windows.Forms.ListViewItem).SubItems(col).Text)
        End If

    End Function
End Class
