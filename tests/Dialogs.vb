''' <summary>
''' Answers the program's dialogs while a test runs: each form of a registered type, when it
''' shows, gets its handler (which clicks through it as a user would), and every message box is
''' recorded and answered with Answer. A WinForms timer does this inside the modal loops.
''' </summary>
Public Class Dialogs
    Implements IDisposable

    Public Answer As DialogResult = DialogResult.Yes
    Public ReadOnly Messages As New List(Of String)
    Private ReadOnly handlers As New Dictionary(Of Type, Action(Of Form))
    Private ReadOnly handled As New HashSet(Of Form)
    Private ReadOnly seen As New HashSet(Of Form)
    Private WithEvents timer As New Timer With {.Interval = 50, .Enabled = True}

    Public Sub [On](Of T As Form)(ByVal handler As Action(Of T))
        [On](GetType(T), Sub(f) handler(CType(f, T)))
    End Sub

    ' For a dialog whose form class is the framework's own (a FolderBrowserDialog's form).
    Public Sub [On](ByVal type As Type, ByVal handler As Action(Of Form))
        handlers(type) = handler
    End Sub

    Private Sub timer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles timer.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray
            If Not f.Visible OrElse handled.Contains(f) Then Continue For
            ' A form is answered on the tick after it is first seen, once it has finished loading.
            If seen.Add(f) Then Continue For
            If f.GetType.Name = "MessageBoxForm" Then
                handled.Add(f)
                Messages.Add(CStr(f.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f)))
                f.DialogResult = Answer
            ElseIf handlers.ContainsKey(f.GetType) Then
                handled.Add(f)
                handlers(f.GetType)(f)
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        timer.Dispose()
    End Sub

End Class

''' <summary>
''' The settings read as at start, and a fresh SQL CE database (the stand-in's SQLite file) made
''' by DBStuff and set as the active one.
''' </summary>
Public Module TestDb

    Public Function Fresh() As String
        Dim file As String = IO.Path.Combine(IO.Path.GetTempPath(), "lv" & Guid.NewGuid.ToString("N") & ".sdf")
        CloseDB()
        ReadINIfile()
        config.ServerType = ServerTypes.SQLCE
        config.SQLCE_DBPath = file
        Using d As New Dialogs
            Assert.True(CreateDB_SQLCE(file))
            Assert.Empty(d.Messages)
        End Using
        Return file
    End Function

    Public Function Scalar(ByVal sql As String) As Object
        OpenDB()
        Return New Data.SqlServerCe.SqlCeCommand(sql, cn_SQLCE).ExecuteScalar()
    End Function

    Public Sub AddProduct(ByVal code As String, ByVal quantity As Integer)
        Assert.True(CreateNewProduct(New ProductStructure With {.ProductCode = code, .Description = "Item " & code, .Quantity = quantity.ToString, .ImageFilename = ""}))
    End Sub

End Module
