''' <summary>
''' Lists the products a search found, sorted by sortby. Enter, a double-click or OK chooses the
''' current row (its code in ProductCode, result OK); Escape cancels. With config.ShowImages the
''' current row's image is shown beside the list.
''' </summary>
Public Class frmSearchResults

    ''' <summary>
    ''' Must be set before the form loads and must hold a "SearchResults" table with "Product Code"
    ''' and "Image Filename" columns.
    ''' </summary>
    Public ds As DataSet
    ''' <summary>
    ''' A column name. The brackets let names with spaces, such as "Product Code", sort correctly.
    ''' An empty value keeps the table's order.
    ''' </summary>
    Public sortby As String = ""
    Public ProductCode As String = ""
    Private imageForm As frmShowImage

    Private Sub frmSearchResults_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        dgResults.DataSource = New DataView(ds.Tables("SearchResults"), "", IIf(sortby.Length > 0, "[" & sortby & "]", ""), DataViewRowState.CurrentRows)
    End Sub

    Private Sub dgResults_DataBindingComplete(ByVal sender As Object, ByVal e As DataGridViewBindingCompleteEventArgs) Handles dgResults.DataBindingComplete
        ' Hidden from view only: SelectionChanged still reads this column for the image path.
        dgResults.Columns("Image Filename").Visible = False
    End Sub

    ''' <summary>
    ''' Does nothing when no row is current. Setting DialogResult closes the form with OK.
    ''' </summary>
    Private Sub Choose()
        If dgResults.CurrentRow Is Nothing Then Exit Sub
        ProductCode = dgResults.CurrentRow.Cells("Product Code").Value.ToString
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Choose()
    End Sub

    Private Sub dgResults_CellDoubleClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles dgResults.CellDoubleClick
        If e.RowIndex >= 0 Then Choose()
    End Sub

    Private Sub dgResults_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles dgResults.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Marks Enter as handled, then takes the current row.
            e.Handled = True
            Choose()
        End If
    End Sub

    Private Sub dgResults_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgResults.SelectionChanged
        On Error Resume Next
        If Not config.ShowImages Or dgResults.CurrentRow Is Nothing Then Exit Sub
        ' One image window is reused and recreated only once the user has closed it. It is placed
        ' half its width to the right of the list, at mid-height. For example, with Right 800 and
        ' a width of 400, X is 1000.
        If imageForm Is Nothing OrElse imageForm.IsDisposed Then
            imageForm = New frmShowImage
            imageForm.Position = New Point(Me.Right + imageForm.Width \ 2, Me.Top + Me.Height \ 2)
        End If
        imageForm.ProductCode = dgResults.CurrentRow.Cells("Product Code").Value.ToString
        ' The folder and the name are joined directly, so ImageFolder must end with a path
        ' separator.
        imageForm.Filename = config.ImageFolder & dgResults.CurrentRow.Cells("Image Filename").Value.ToString
        If Not imageForm.Visible Then imageForm.Show(Me)
    End Sub

    Private Sub frmSearchResults_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        If imageForm IsNot Nothing Then imageForm.Close()
    End Sub

End Class
