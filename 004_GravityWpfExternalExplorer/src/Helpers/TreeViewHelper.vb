Imports System.Windows
Imports System.Windows.Controls

Namespace Helpers
    Module TreeViewHelper
        ''' <summary>
        ''' Developper tous les elements d'un treeview en tournant de recursif
        ''' </summary>
        ''' <param name="sTreeView"></param>
        ''' <remarks></remarks>
        Public Sub ExpandAll(ByVal sTreeView As TreeView)
            For Each item As Object In sTreeView.Items
                Dim treeItem As Object = sTreeView.ItemContainerGenerator.ContainerFromItem(item)
                If TypeOf treeItem Is TreeViewItem Then
                    ' ExpandSubtree opens this item and all its descendants, so only top-level
                    ' containers need visiting.
                    DirectCast(treeItem, TreeViewItem).ExpandSubtree()
                End If
            Next
        End Sub

        ''' <summary>
        ''' Replier tous les elements d'un treeview 
        ''' </summary>
        ''' <param name="sTreeView"></param>
        ''' <remarks></remarks>
        Public Sub CollapseAll(ByVal sTreeView As TreeView)
            For Each item As Object In sTreeView.Items
                Dim treeItem As Object = sTreeView.ItemContainerGenerator.ContainerFromItem(item)
                If TypeOf treeItem Is TreeViewItem Then
                    ' Only top-level items are closed; nested items keep their IsExpanded state
                    ' and show again when their parent is reopened.
                    DirectCast(treeItem, TreeViewItem).IsExpanded = False
                End If
            Next
        End Sub

        ''' <summary>
        ''' Replier tous les elements Item d'un TreeViewItem
        ''' </summary>
        ''' <param name="sTreeViewItem"></param>
        Public Sub CollapseAll(ByVal sTreeViewItem As TreeViewItem)
            For Each item As Object In sTreeViewItem.Items
                Dim treeItem As Object = sTreeViewItem.ItemContainerGenerator.ContainerFromItem(item)
                If TypeOf treeItem Is TreeViewItem Then
                    ' Only direct children of this item are closed, not deeper levels.
                    DirectCast(treeItem, TreeViewItem).IsExpanded = False
                End If
            Next
        End Sub
    End Module
End Namespace
