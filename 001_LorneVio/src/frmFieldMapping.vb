' Lets the user map source columns (lvsrc) onto destination fields (lvdest) by dragging. A mapped
' destination row holds the source name as its second subitem. src_columns and dest_columns fill
' the two lists, and FieldMap reads the result back. OK checks the mapping before closing with OK,
' Back returns Retry and Cancel returns Cancel. Dragging a mapped destination row back onto lvsrc
' unmaps it and returns the source name to the source list.
Option Explicit On

Public Class frmFieldMapping

    Public ReadOnly Property FieldMap() As String()
        Get
            ' Builds one "dest|src" string per destination row, in list order, growing the array
            ' by one slot each pass; an unmapped row such as "Name*" yields "Name*|", a mapped one
            ' "Name*|FULLNAME".
            Dim fMap As String() = New String() {}
            For Each i As ListViewItem In lvdest.Items
                ReDim Preserve fMap(fMap.Length)
                fMap(fMap.Length - 1) = i.Text & "|"
                If i.SubItems.Count > 1 Then
                    fMap(fMap.Length - 1) &= i.SubItems(1).Text
                End If
            Next
            Return fMap
        End Get

    End Property

    Private l_src_columns As String() = New String() {}
    Public Property src_columns() As String()
        Get
            Return l_src_columns
        End Get
        Set(ByVal Value As String())
            'obvious that we have opened a file read into this form
            l_src_columns = Value
            ' The source list is rebuilt from scratch, so any mapping made earlier is lost when
            ' this is set again.
            With lvsrc
                .Items.Clear()
                For Each s As String In Value
                    .Items.Add(s.ToString)
                Next
            End With
        End Set

    End Property

    Private l_dest_columns As String() = New String() {}
    Public Property dest_columns() As String()
        Get
            Return l_dest_columns
        End Get
        Set(ByVal Value As String())
            'destination database fields which are optional
            '=================
            l_dest_columns = Value
            With lvdest
                .Items.Clear()
                For Each s As String In Value
                    ' Only the text before the first "|" is shown in lvdest; anything after it
                    ' stays only in l_dest_columns.
                    Dim sp As String() = s.Split(CChar("|"))
                    If sp.Length > 0 Then
                        .Items.Add(sp(0).ToString)
                    End If
                Next
            End With
        End Set

    End Property

    Private Sub btnBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBack.Click
        On Error Resume Next
        Me.DialogResult = DialogResult.Retry
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        On Error Resume Next
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        On Error Resume Next
        'firstly check whether all MANDATORY field are mapped to src columns
        Dim cnt As Integer = 0
        For Each i As ListViewItem In lvdest.Items
            ' A "*" anywhere in a destination name marks it as mandatory, and a mandatory row
            ' without a second subitem blocks OK.
            If InStr(i.Text, "*") > 0 Then
                If i.SubItems.Count < 2 Then
                    MsgBox(i.Text & " is a mandatory field which has no source field assigned to it!", MsgBoxStyle.Exclamation, "Source field mapping error")
                    Exit Sub
                End If
                ' cnt counts mapped rows, so OK succeeds only if at least one field is mapped and
                ' every mandatory one is.
                cnt += 1
            Else
                If i.SubItems.Count > 1 Then
                    cnt += 1
                End If
            End If
        Next
        If cnt = 0 Then
            MsgBox("No source fields have been assigned to any database fields!", MsgBoxStyle.Exclamation, "Source field mapping error")
            Exit Sub
        End If
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub lvsrc_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lvsrc.DragDrop
        Dim item_to_move As ListViewItem = CType(e.Data.GetData("System.Windows.Forms.ListViewItem"), ListViewItem)
        ' Drops that start and end in the same list are ignored; sender here is lvsrc.
        If item_to_move.ListView.Name = sender.name Then Exit Sub

        Dim txt As String = ""
        ' The dragged destination row loses its mapping and the source name goes back into lvsrc;
        ' lvdest_ItemDrag only starts drags from mapped rows.
        If item_to_move.SubItems.Count > 1 Then
            txt = item_to_move.SubItems(1).Text
            item_to_move.SubItems.RemoveAt(1)
        End If

        sender.items.add(txt)


    End Sub

    Private Sub lvsrc_ItemDrag(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemDragEventArgs) Handles lvsrc.ItemDrag
        Dim draggedItem As ListViewItem = CType(sender.selecteditems(0), ListViewItem)
        sender.DoDragDrop(New DataObject("System.Windows.Forms.ListViewItem", draggedItem), DragDropEffects.Move)
    End Sub

    Private Sub lvdest_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lvdest.DragDrop
        Dim item_to_move As ListViewItem = CType(e.Data.GetData("System.Windows.Forms.ListViewItem"), ListViewItem)
        If item_to_move.ListView.Name = sender.name Then Exit Sub

        ' Drop coordinates arrive in screen space and must be converted before hit-testing rows.
        Dim targetPoint As Point = lvdest.PointToClient(New Point(e.X, e.Y))
        Dim targeted_item As ListViewItem = lvdest.GetItemAt(targetPoint.X, targetPoint.Y)

        ' Dropping onto empty space in lvdest does nothing.
        If Not targeted_item Is Nothing Then
            Dim targeted_item_index As Integer = targeted_item.Index
            Dim txt As String = ""
            ' If the target row was already mapped, its old source name is removed here and put
            ' back into lvsrc below, so a drop swaps mappings rather than losing a column.
            If targeted_item.SubItems.Count > 1 Then
                txt = targeted_item.SubItems(1).Text
                targeted_item.SubItems.RemoveAt(1)
            End If
            sender.items(targeted_item_index).subitems.add(item_to_move.Text)
            Me.lvsrc.Items.Remove(item_to_move)
            If txt.Length > 0 Then Me.lvsrc.Items.Add(txt)

        End If
    End Sub

    Private Sub ListView_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lvsrc.DragEnter, lvdest.DragEnter
        If e.Data.GetDataPresent("System.Windows.Forms.ListViewItem") Then
            e.Effect = DragDropEffects.Move
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub

    Private Sub lvdest_ItemDrag(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemDragEventArgs) Handles lvdest.ItemDrag

        Dim draggedItem As ListViewItem = CType(sender.selecteditems(0), ListViewItem)
        ' Unmapped destination rows cannot be dragged, which guarantees lvsrc_DragDrop always
        ' finds a subitem to return.
        If draggedItem.SubItems.Count < 2 Then Exit Sub
        sender.DoDragDrop(New DataObject("System.Windows.Forms.ListViewItem", draggedItem), DragDropEffects.Move)

    End Sub
End Class
