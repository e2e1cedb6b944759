' Stand-in for the Crystal Reports runtime and viewer (a report renderer, not rebuilt): the members
' LorneVio's frmReports and frmCrystal use. A report holds its tables, its text objects and the
' fields it prints; the viewer shows the text objects above a read-only grid of the bound rows
' that pass the record and viewer selection formulas ({Table.Column} compared with a number).
Imports System.Text.RegularExpressions
Imports CrystalDecisions.CrystalReports

Namespace CrystalDecisions.CrystalReports.Engine

    Public Class ReportObject
        Public Property Name As String
    End Class

    Public Class TextObject
        Inherits ReportObject
        Public Property Text As String = ""
    End Class

    Public Class ReportObjects
        Inherits ObjectModel.KeyedCollection(Of String, ReportObject)
        Protected Overrides Function GetKeyForItem(ByVal item As ReportObject) As String
            Return item.Name
        End Function
    End Class

    Public Class ReportDefinition
        Public ReadOnly Property ReportObjects As New ReportObjects
    End Class

    Public Class Table
        Public Property Name As String
        Public Property Data As DataTable

        ' A DataSet gives its table of this name (or its first); a DataTable is taken as it is.
        Public Sub SetDataSource(ByVal source As Object)
            If TypeOf source Is DataSet Then
                Dim ds As DataSet = CType(source, DataSet)
                Data = If(ds.Tables.Contains(Name), ds.Tables(Name), ds.Tables(0))
            Else
                Data = CType(source, DataTable)
            End If
        End Sub
    End Class

    Public Class Tables
        Inherits ObjectModel.KeyedCollection(Of String, Table)
        Protected Overrides Function GetKeyForItem(ByVal item As Table) As String
            Return item.Name
        End Function
    End Class

    Public Class Database
        Public ReadOnly Property Tables As New Tables
    End Class

    ''' <summary>
    ''' A report design: its table, its text objects and the fields it prints, in order.
    ''' </summary>
    Public Class ReportClass
        Public ReadOnly Property Database As New Database
        Public ReadOnly Property ReportDefinition As New ReportDefinition
        Public ReadOnly Property Fields As New List(Of String)
        Public Property RecordSelectionFormula As String = ""

        Protected Sub New(ByVal table As String, ByVal textObjects As String(), ByVal fields As String())
            Database.Tables.Add(New Table With {.Name = table})
            For Each t As String In textObjects
                ReportDefinition.ReportObjects.Add(New TextObject With {.Name = t})
            Next
            Me.Fields.AddRange(fields)
        End Sub

        ''' <summary>
        ''' True when the row passes the formula, a {Table.Column} compared with a number; a null
        ''' field passes no comparison.
        ''' </summary>
        Public Shared Function Passes(ByVal row As DataRow, ByVal formula As String) As Boolean
            If String.IsNullOrEmpty(formula) Then Return True
            ' Only a single {Table.Column} compared with a number is understood here; any other
            ' formula, such as one joined with AND or comparing text, throws. Crystal Reports
            ' evaluates its full formula language.
            Dim m As Match = Regex.Match(formula.Trim, "^\{\w+\.(\w+)\}\s*(<>|>=|<=|=|>|<)\s*(-?[\d.]+)$")
            If Not m.Success Then Throw New ArgumentException("Unsupported selection formula: " & formula)
            If IsDBNull(row(m.Groups(1).Value)) Then Return False
            Dim c As Integer = CDec(row(m.Groups(1).Value)).CompareTo(CDec(Val(m.Groups(3).Value)))
            Select Case m.Groups(2).Value
                Case "<>" : Return c <> 0
                Case "=" : Return c = 0
                Case ">" : Return c > 0
                Case "<" : Return c < 0
                Case ">=" : Return c >= 0
                Case Else : Return c <= 0
            End Select
        End Function
    End Class

End Namespace

Namespace CrystalDecisions.Shared

    Public Enum ViewerZoom
        PageWidth = 1
        WholePage = 2
    End Enum

End Namespace

Namespace CrystalDecisions.Windows.Forms

    Public Class ZoomEventArgs
        Inherits EventArgs
        Public Property NewZoomFactor As Integer
    End Class

    Public Delegate Sub ZoomEventHandler(ByVal source As Object, ByVal e As ZoomEventArgs)

    Public Class CrystalReportViewer
        Inherits UserControl

        Private ReadOnly header As New FlowLayoutPanel With {.Dock = DockStyle.Top, .AutoSize = True, .FlowDirection = FlowDirection.TopDown, .Padding = New Padding(8)}
        Private ReadOnly grid As New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False, .AllowUserToDeleteRows = False, .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells}
        Private m_ReportSource As Object
        Private m_SelectionFormula As String = ""

        Public Event ViewZoom As ZoomEventHandler

        ''' <summary>
        ''' These only hold their values: this viewer has no toolbar or group tree to show or hide,
        ''' unlike Crystal's viewer.
        ''' </summary>
        Public Property ShowRefreshButton As Boolean
        Public Property ShowCloseButton As Boolean
        Public Property ShowGroupTreeButton As Boolean
        Public Property EnableDrillDown As Boolean
        Public Property DisplayGroupTree As Boolean
        Public Property ActiveViewIndex As Integer
        Public Property ViewTimeSelectionFormula As String = ""

        Public Sub New()
            Controls.Add(grid)
            Controls.Add(header)
        End Sub

        Public Property ReportSource As Object
            Get
                Return m_ReportSource
            End Get
            Set(ByVal value As Object)
                m_ReportSource = value
                ShowReport()
            End Set
        End Property

        Public Property SelectionFormula As String
            Get
                Return m_SelectionFormula
            End Get
            Set(ByVal value As String)
                m_SelectionFormula = value
                ShowReport()
            End Set
        End Property

        ''' <summary>
        ''' Only raises ViewZoom; the grid is not scaled, whereas Crystal's viewer changes its zoom.
        ''' </summary>
        Public Sub Zoom(ByVal zoomFactor As Integer)
            RaiseEvent ViewZoom(Me, New ZoomEventArgs With {.NewZoomFactor = zoomFactor})
        End Sub

        ' The text objects, then the report's fields of every row that passes both formulas.
        Private Sub ShowReport()
            Dim report As Engine.ReportClass = TryCast(m_ReportSource, Engine.ReportClass)
            header.Controls.Clear()
            grid.DataSource = Nothing
            If report Is Nothing Then Exit Sub
            For Each o As Engine.TextObject In report.ReportDefinition.ReportObjects.OfType(Of Engine.TextObject)()
                header.Controls.Add(New Label With {.Name = o.Name, .Text = o.Text, .AutoSize = True,
                    .Font = If(o.Name = "txtTitle", New Font(Font.FontFamily, 14, FontStyle.Bold), Font)})
            Next
            Dim source As DataTable = report.Database.Tables(0).Data
            If source Is Nothing Then Exit Sub
            Dim shown As New DataTable(source.TableName)
            For Each f As String In report.Fields
                If source.Columns.Contains(f) Then shown.Columns.Add(f, source.Columns(f).DataType)
            Next
            For Each r As DataRow In source.Rows
                If Engine.ReportClass.Passes(r, report.RecordSelectionFormula) AndAlso Engine.ReportClass.Passes(r, m_SelectionFormula) Then
                    shown.Rows.Add(shown.Columns.Cast(Of DataColumn).Select(Function(c) r(c.ColumnName)).ToArray)
                End If
            Next
            grid.DataSource = shown
        End Sub

    End Class

End Namespace
