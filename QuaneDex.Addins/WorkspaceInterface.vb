''' <summary>
''' Relays workspace commands as events to whatever the host has subscribed. Most methods raise one
''' event and swallow any exception a handler throws, so a failing handler never reaches the caller.
''' StartApplication fixes the start-up order: clear, lay out, then add a root node. Clear raises
''' OnClear and then ClearNodes, and OpenInNewWindow hands a URL to the system and shows a message
''' if that fails.
''' </summary>
Public Class WorkspaceInterface

    Friend Delegate Sub OnAddCategoryNodeEventHandler(ByVal n As RiskItem)
    Friend Event OnAddCategoryNode As OnAddCategoryNodeEventHandler

    Friend Delegate Sub OnAddNodeEventHandler(ByVal n As RiskItem, ByVal ParentKey As String)
    Friend Event OnAddNode As OnAddNodeEventHandler

    Friend Delegate Sub OnAddNodeToSelectedNodeEventHandler(ByVal n As RiskItem)
    Friend Event OnAddNodeToSelectedNode As OnAddNodeToSelectedNodeEventHandler

    Friend Delegate Sub OnAddRootNodeEventHandler()
    Friend Event OnAddRootNode As OnAddRootNodeEventHandler

    Friend Delegate Sub OnClearEventHandler()
    Friend Event OnClear As OnClearEventHandler

    Friend Delegate Sub OnClearListItemsEventHandler()
    Friend Event OnClearListItems As OnClearListItemsEventHandler

    Friend Delegate Sub OnClearNodesEventHandler()
    Friend Event OnClearNodes As OnClearNodesEventHandler

    Friend Delegate Sub OnIsDirtyEventHandler()
    Friend Event OnIsDirty As OnIsDirtyEventHandler

    Friend Delegate Sub OnSetupInitialEventHandler()
    Friend Event OnSetupInitial As OnSetupInitialEventHandler

    Friend Delegate Sub OnSetupLayoutEventHandler()
    Friend Event OnSetupLayout As OnSetupLayoutEventHandler

    Friend Delegate Sub OnScrollIntoViewEventHandler(ByVal key As String)
    Friend Event OnScrollIntoView As OnScrollIntoViewEventHandler

    Friend Delegate Sub OnRemoveEventHandler(ByVal key As String)
    Friend Event OnRemove As OnRemoveEventHandler

    Friend Delegate Sub OnReplaceRootNodeEventHandler(ByVal n As RiskItem)
    Friend Event OnReplaceRootNode As OnReplaceRootNodeEventHandler

    ''' <summary>
    ''' With no subscribers the raise does nothing. Handler exceptions are discarded here, as in the
    ''' other relay methods.
    ''' </summary>
    Friend Sub Remove(ByVal key As String)
        Try
            RaiseEvent OnRemove(key)
        Catch
        End Try
    End Sub

    Private Sub Dirty()
        Try
            RaiseEvent OnIsDirty()
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Process.Start opens the URL with its associated program. Any failure is shown in a message
    ''' box instead of propagating.
    ''' </summary>
    Friend Sub OpenInNewWindow(ByVal URL As String)
        Try
            Process.Start(URL)
        Catch
            MsgBox("Could not open URL ' " & URL & " ", , "  ")
        End Try
    End Sub

    Friend Sub ScrollIntoView(ByVal key As String)
        Try
            RaiseEvent OnScrollIntoView(key)
        Catch
        End Try
    End Sub

    Friend Sub ReplaceRootNodes(ByVal n As RiskItem)
        Try
            RaiseEvent OnReplaceRootNode(n)
        Catch
        End Try
    End Sub

    Friend Sub AddRootNode()
        Try
            RaiseEvent OnAddRootNode()
        Catch
        End Try
    End Sub

    Friend Sub AddNodeToSelectedNode(ByVal n As RiskItem)
        Try
            RaiseEvent OnAddNodeToSelectedNode(n)
        Catch
        End Try
    End Sub

    Friend Sub AddNode(ByVal n As RiskItem, ByVal Parent As RiskItem)

    End Sub

    ''' <summary>
    ''' ParentKey is forwarded unchanged; turning it into a node is up to the OnAddNode handler.
    ''' </summary>
    Friend Sub AddNode(ByVal n As RiskItem, ByVal ParentKey As String)
        Try
            RaiseEvent OnAddNode(n, ParentKey)
        Catch
        End Try

    End Sub

    Friend Sub ClearNodes()
        Try
            RaiseEvent OnClearNodes()
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' The root node is added only after the existing content is cleared and the layout event has
    ''' run.
    ''' </summary>
    Friend Sub StartApplication()
        Clear()
        SetupLayout()
        AddRootNode()
    End Sub

    Friend Sub EndApplication()

    End Sub

    ''' <summary>
    ''' ClearNodes still runs when an OnClear handler throws, because that exception is swallowed
    ''' first.
    ''' </summary>
    Friend Sub Clear()
        Try
            RaiseEvent OnClear()
        Catch

        End Try

        ClearNodes()

    End Sub

    Friend Sub SetupLayout()
        Try
            RaiseEvent OnSetupLayout()
        Catch

        End Try
    End Sub
End Class
