' Stand-in for the FastReport reporting library, which no package registry here serves.
' It keeps only what the program calls: a report loads its template (the pages named in it),
' takes parameter values and the DataSet the form filled, and Prepare lays them out plainly as
' text lines paged to Page1's paper size and margins. The prepared pages are drawn by the
' preview control, printed through PrintDocument and written by the HTML, PDF, XLSX and DOCX
' exports.
Imports System.Drawing
Imports System.Drawing.Printing
Imports System.Windows.Forms

Namespace FastReport

    ''' <summary>A page of the report template. Sizes and margins are in millimetres.</summary>
    Public Class ReportPage
        Public Name As String
        Private _landscape As Boolean

        Public Property PaperWidth As Single = 210
        Public Property PaperHeight As Single = 297
        Public Property LeftMargin As Single = 10
        Public Property RightMargin As Single = 10
        Public Property TopMargin As Single = 10
        Public Property BottomMargin As Single = 10

        ''' <summary>Turning the page swaps its width and height.</summary>
        Public Property Landscape As Boolean
            Get
                Return _landscape
            End Get
            Set(ByVal value As Boolean)
                If value <> _landscape Then
                    Dim w As Single = PaperWidth
                    PaperWidth = PaperHeight
                    PaperHeight = w
                    _landscape = value
                End If
            End Set
        End Property
    End Class

    ''' <summary>How Print sends the report: which printer (the default one when empty), whether
    ''' the print dialog is shown first, and how many copies.</summary>
    Public Class PrintSettings
        Public Property Printer As String = ""
        Public Property ShowDialog As Boolean = True
        Public Property Copies As Integer = 1
    End Class

    Public Class Report
        Inherits System.ComponentModel.Component
        Implements System.ComponentModel.ISupportInitialize

        Private ReadOnly _pages As New List(Of ReportPage)
        Private ReadOnly _parameters As New List(Of KeyValuePair(Of String, Object))
        Private ReadOnly _data As New List(Of System.Data.DataTable)
        Private _preview As FastReport.Preview.PreviewControl
        Private _resource As String

        ''' <summary>The pages Prepare made; Nothing until then.</summary>
        Friend PreparedPages As List(Of FastReport.Preview.PreparedPage)

        Public ReadOnly Property PrintSettings As New PrintSettings
        Public Property FileName As String = ""

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub

        ''' <summary>The template as the designer stores it; setting it loads it.</summary>
        Public Property ReportResourceString As String
            Get
                Return _resource
            End Get
            Set(ByVal value As String)
                LoadFromString(value)
            End Set
        End Property

        ''' <summary>Loads a template: an XML Report element holding ReportPage elements.</summary>
        Public Sub LoadFromString(ByVal s As String)
            Dim doc As New System.Xml.XmlDocument
            doc.LoadXml(s)
            _pages.Clear()
            For Each el As System.Xml.XmlElement In doc.DocumentElement.GetElementsByTagName("ReportPage")
                _pages.Add(New ReportPage With {.Name = el.GetAttribute("Name")})
            Next
            _resource = s
            PreparedPages = Nothing
        End Sub

        Public Function FindObject(ByVal name As String) As Object
            For Each p As ReportPage In _pages
                If p.Name = name Then Return p
            Next
            Return Nothing
        End Function

        ''' <summary>Sets a parameter, replacing a value set before under the same name.</summary>
        Public Sub SetParameterValue(ByVal name As String, ByVal value As Object)
            For i As Integer = 0 To _parameters.Count - 1
                If _parameters(i).Key = name Then
                    _parameters(i) = New KeyValuePair(Of String, Object)(name, value)
                    Return
                End If
            Next
            _parameters.Add(New KeyValuePair(Of String, Object)(name, value))
        End Sub

        ''' <summary>Registers every table of the DataSet; a table replaces one registered before
        ''' under the same name.</summary>
        Public Sub RegisterData(ByVal data As System.Data.DataSet)
            For Each t As System.Data.DataTable In data.Tables
                _data.RemoveAll(Function(d) d.TableName = t.TableName)
                _data.Add(t)
            Next
        End Sub

        ''' <summary>The control ShowPrepared shows the pages in.</summary>
        Public Property Preview As FastReport.Preview.PreviewControl
            Get
                Return _preview
            End Get
            Set(ByVal value As FastReport.Preview.PreviewControl)
                _preview = value
                If value IsNot Nothing Then value.Report = Me
            End Set
        End Property

        ''' <summary>A value as printed: an amount with two decimals, as the program's own read; a
        ''' quantity, a distance, a rate per km and any other value as it is.</summary>
        Private Shared Function ValueText(ByVal name As String, ByVal value As Object) As String
            If TypeOf value Is Decimal AndAlso Not {"ilosc", "ilosc2", "stan", "odleglosc", "stawka"}.Contains(name) Then Return Format(value, "##,##0.00")
            Return Convert.ToString(value)
        End Function

        ''' <summary>Lays out the parameters (name: value) and then each registered table, its
        ''' column names and its rows, in pages of the first template page's size. A table's
        ''' columns are as wide as their content.</summary>
        Public Function Prepare() As Boolean
            Dim page As ReportPage = If(_pages.Count > 0, _pages(0), New ReportPage)
            Dim lines As New List(Of FastReport.Preview.PreparedLine)
            Dim usable As Single = page.PaperWidth - page.LeftMargin - page.RightMargin
            For Each p As KeyValuePair(Of String, Object) In _parameters
                Dim text As String = ValueText(p.Key, p.Value)
                Dim parts() As String = text.Replace(vbCr, "").Split(ChrW(10))
                AddRow(lines, page, False, {p.Key & ": " & String.Join(vbLf & "    ", parts)}, {usable})
            Next
            For Each t As System.Data.DataTable In _data
                AddRow(lines, page, False, {""}, {usable})
                AddRow(lines, page, True, {t.TableName}, {usable})
                Dim names(t.Columns.Count - 1) As String
                For c As Integer = 0 To names.Length - 1
                    names(c) = t.Columns(c).ColumnName
                Next
                Dim rows As New List(Of String()) From {names}
                For Each r As System.Data.DataRow In t.Rows
                    If r.RowState = System.Data.DataRowState.Deleted Then Continue For
                    Dim cells(names.Length - 1) As String
                    For c As Integer = 0 To cells.Length - 1
                        cells(c) = ValueText(names(c), r(c))
                    Next
                    rows.Add(cells)
                Next
                Dim widths(names.Length - 1) As Single
                For c As Integer = 0 To widths.Length - 1
                    Dim column As Integer = c
                    widths(c) = Math.Min(usable, rows.Max(Function(cells) Measure(cells(column), cells Is names)))
                Next
                For Each cells As String() In rows
                    AddRow(lines, page, cells Is names, cells, widths)
                Next
            Next

            Dim perPage As Integer = Math.Max(1, CInt(Math.Floor((page.PaperHeight - page.TopMargin - page.BottomMargin) / FastReport.Preview.PreparedPage.LineHeight)))
            PreparedPages = New List(Of FastReport.Preview.PreparedPage)
            Dim current As FastReport.Preview.PreparedPage = Nothing
            For Each l As FastReport.Preview.PreparedLine In lines
                If current Is Nothing OrElse current.Lines.Count >= perPage Then
                    current = New FastReport.Preview.PreparedPage(page)
                    PreparedPages.Add(current)
                End If
                current.Lines.Add(l)
            Next
            If current Is Nothing Then PreparedPages.Add(New FastReport.Preview.PreparedPage(page))
            Return True
        End Function

        ' Texts are measured in the font Draw prints them in, at ten times its size, where the
        ' screen's rounding of each letter's width doesn't add up.
        Private Shared ReadOnly Measuring As Graphics = Graphics.FromImage(New Bitmap(1, 1))
        Private Shared ReadOnly MeasuringFonts() As Font = {
            New Font("Arial", FastReport.Preview.PreparedPage.FontSize * 10, FontStyle.Regular, GraphicsUnit.Millimeter),
            New Font("Arial", FastReport.Preview.PreparedPage.FontSize * 10, FontStyle.Bold, GraphicsUnit.Millimeter)}

        ''' <summary>A text's width in millimetres: its widest line, and 2 mm to the next
        ''' cell.</summary>
        Private Shared Function Measure(ByVal text As String, ByVal bold As Boolean) As Single
            Return text.Replace(vbCr, "").Split(ChrW(10)).Max(Function(t) Measuring.MeasureString(t, MeasuringFonts(If(bold, 1, 0))).Width) * 2.54F / Measuring.DpiX + 2
        End Function

        ''' <summary>Adds a row's cells as lines, in columns of the given widths from the left
        ''' margin: the columns that don't fit beside the ones before on the page's width go on in
        ''' the next line(s), and each cell's text goes on in the next line(s) at its line breaks and
        ''' where it is wider than its column (at a space where there is one).</summary>
        Private Shared Sub AddRow(ByVal lines As List(Of FastReport.Preview.PreparedLine), ByVal page As ReportPage, ByVal bold As Boolean, ByVal cells() As String, ByVal widths() As Single)
            Dim first As Integer = 0
            While first < cells.Length
                Dim last As Integer = first
                Dim x As Single = widths(first)
                While last + 1 < cells.Length AndAlso x + widths(last + 1) <= page.PaperWidth - page.LeftMargin - page.RightMargin
                    last += 1
                    x += widths(last)
                End While
                Dim edges(last - first + 1) As Single
                Dim texts As New List(Of List(Of String))
                edges(0) = page.LeftMargin
                For c As Integer = first To last
                    edges(c - first + 1) = edges(c - first) + widths(c)
                    Dim parts As New List(Of String)
                    For Each part As String In cells(c).Replace(vbCr, "").Split(ChrW(10))
                        Do
                            Dim n As Integer = part.Length
                            While n > 1 AndAlso Measure(part.Substring(0, n), bold) > widths(c)
                                n -= 1
                            End While
                            If n < part.Length AndAlso part.LastIndexOf(" "c, n) > 0 Then n = part.LastIndexOf(" "c, n)
                            parts.Add(part.Substring(0, n))
                            part = part.Substring(n).TrimStart(" "c)
                        Loop While part <> ""
                    Next
                    texts.Add(parts)
                Next
                For k As Integer = 0 To texts.Max(Function(p) p.Count) - 1
                    Dim line As Integer = k
                    lines.Add(New FastReport.Preview.PreparedLine(bold, edges, texts.Select(Function(p) If(line < p.Count, p(line), "")).ToArray()))
                Next
                first = last + 1
            End While
        End Sub

        ''' <summary>Shows the prepared pages in Preview, or in a window of its own when no
        ''' preview control was set.</summary>
        Public Sub ShowPrepared()
            If PreparedPages Is Nothing Then Prepare()
            If _preview IsNot Nothing Then
                _preview.Report = Me
                Return
            End If
            Using f As New Form
                Dim pc As New FastReport.Preview.PreviewControl With {.Dock = DockStyle.Fill}
                f.Text = FileName
                f.Size = New Size(900, 700)
                f.Controls.Add(pc)
                pc.Report = Me
                f.ShowDialog()
            End Using
        End Sub

        ''' <summary>Prints the prepared pages (preparing them first if needed) with
        ''' PrintSettings.</summary>
        Public Sub Print()
            If PreparedPages Is Nothing Then Prepare()
            Dim pages As List(Of FastReport.Preview.PreparedPage) = PreparedPages
            Dim index As Integer = 0
            Using doc As New PrintDocument
                doc.DocumentName = If(FileName = "", "Report", FileName)
                If PrintSettings.Printer <> "" Then doc.PrinterSettings.PrinterName = PrintSettings.Printer
                doc.PrinterSettings.Copies = CShort(Math.Max(1, PrintSettings.Copies))
                Dim first As FastReport.Preview.PreparedPage = pages(0)
                doc.DefaultPageSettings.Landscape = False
                doc.DefaultPageSettings.PaperSize = New PaperSize("Custom", CInt(first.Width / 0.254), CInt(first.Height / 0.254))
                doc.DefaultPageSettings.Margins = New Margins(0, 0, 0, 0)
                AddHandler doc.PrintPage,
                    Sub(sender As Object, e As PrintPageEventArgs)
                        ' The printer's page unit is a hundredth of an inch on .NET; Mono's printer
                        ' graphics draws and measures in points whatever its PageUnit says.
                        Dim unitsPerMm As Single = If(Type.GetType("Mono.Runtime") Is Nothing, 100.0F, 72.0F) / 25.4F
                        ' Drawn ten times larger at a tenth of the scale, as Prepare measures: at the
                        ' printed size each letter's width is rounded to a whole point, and a long
                        ' value ran into the next cell.
                        Dim stand As Drawing2D.GraphicsState = e.Graphics.Save()
                        e.Graphics.ScaleTransform(0.1F, 0.1F)
                        pages(index).Draw(e.Graphics, 0, 0, unitsPerMm * 10)
                        e.Graphics.Restore(stand)
                        index += 1
                        e.HasMorePages = index < pages.Count
                    End Sub
                AddHandler doc.BeginPrint, Sub(sender As Object, e As PrintEventArgs) index = 0
                If PrintSettings.ShowDialog Then
                    Using dlg As New PrintDialog
                        dlg.Document = doc
                        dlg.UseEXDialog = True
                        If dlg.ShowDialog() <> DialogResult.OK Then Return
                    End Using
                End If
                doc.Print()
            End Using
        End Sub

        ''' <summary>Writes the prepared pages to a file in the exporter's format.</summary>
        Public Sub Export(ByVal export As FastReport.Export.ExportBase, ByVal fileName As String)
            If PreparedPages Is Nothing Then Prepare()
            export.Write(PreparedPages, fileName, Me.FileName)
        End Sub
    End Class
End Namespace

' The program imports FastReport.Data; no type of it is called.
Namespace FastReport.Data
End Namespace

Namespace FastReport.Preview

    ''' <summary>One line of a prepared page: its cells side by side, the left edge of each and at
    ''' the end the right edge of the last in millimetres; a bold line is a title or the column
    ''' names of a table.</summary>
    Public Class PreparedLine
        Public ReadOnly Bold As Boolean
        Public ReadOnly Edges() As Single
        Public ReadOnly Cells() As String
        Public Sub New(ByVal bold As Boolean, ByVal edges() As Single, ByVal ParamArray cells() As String)
            Me.Bold = bold
            Me.Edges = edges
            Me.Cells = cells
        End Sub
    End Class

    ''' <summary>A prepared page: paper size and margins in millimetres and its lines.</summary>
    Public Class PreparedPage
        Public Const LineHeight As Single = 5
        Public Const FontSize As Single = 3 ' millimetres, about 8.5 points
        Public ReadOnly Width, Height, LeftMargin, RightMargin, TopMargin, BottomMargin As Single
        Public ReadOnly Lines As New List(Of PreparedLine)

        Public Sub New(ByVal page As ReportPage)
            Width = page.PaperWidth : Height = page.PaperHeight
            LeftMargin = page.LeftMargin : RightMargin = page.RightMargin
            TopMargin = page.TopMargin : BottomMargin = page.BottomMargin
        End Sub

        ''' <summary>Draws the page's lines with the page's top left corner at (left, top),
        ''' unitsPerMm device units to a millimetre, and the font's size in those units too (Mono's
        ''' printer graphics draws a font sized in points a third larger). Each cell's text fits
        ''' its cell as Prepare laid it out; it is drawn at a point (Mono's printing drops text
        ''' drawn into a clip or a too small rectangle).</summary>
        Public Sub Draw(ByVal g As Graphics, ByVal left As Single, ByVal top As Single, ByVal unitsPerMm As Single)
            Using regular As New Font("Arial", FontSize * unitsPerMm, FontStyle.Regular, GraphicsUnit.World),
                  bold As New Font("Arial", FontSize * unitsPerMm, FontStyle.Bold, GraphicsUnit.World)
                Dim y As Single = TopMargin
                For Each l As PreparedLine In Lines
                    Dim edges() As Single = l.Edges
                    Dim font As Font = If(l.Bold, bold, regular)
                    For c As Integer = 0 To l.Cells.Length - 1
                        Dim text As String = l.Cells(c)
                        If text = "" Then Continue For
                        g.DrawString(text, font, Brushes.Black, left + edges(c) * unitsPerMm, top + y * unitsPerMm)
                    Next
                    y += LineHeight
                Next
            End Using
        End Sub
    End Class

    ''' <summary>Shows the prepared pages of Report one at a time, with paging, zoom and
    ''' printing.</summary>
    Public Class PreviewControl
        Inherits System.Windows.Forms.UserControl

        Private _report As Report
        Private _pageNo As Integer = 1
        Private _zoom As Single = 1
        Private _pageOffset As New Point(10, 10)

        Public Event PageChanged As System.EventHandler

        Public Property ToolbarVisible As Boolean = True
        Public Property StatusbarVisible As Boolean = True
        Public Property UIStyle As FastReport.Utils.UIStyle

        Public Sub New()
            DoubleBuffered = True
            AutoScroll = True
            BackColor = SystemColors.AppWorkspace
        End Sub

        ''' <summary>The report whose prepared pages are shown; setting it goes to page 1.</summary>
        Public Property Report As Report
            Get
                Return _report
            End Get
            Set(ByVal value As Report)
                _report = value
                _pageNo = 1
                UpdateView()
                RaiseEvent PageChanged(Me, EventArgs.Empty)
            End Set
        End Property

        ''' <summary>Where the page's top left corner sits in the control, in pixels.</summary>
        Public Property PageOffset As Point
            Get
                Return _pageOffset
            End Get
            Set(ByVal value As Point)
                _pageOffset = value
                UpdateView()
            End Set
        End Property

        Private ReadOnly Property PageCount As Integer
            Get
                If _report Is Nothing OrElse _report.PreparedPages Is Nothing Then Return 0
                Return _report.PreparedPages.Count
            End Get
        End Property

        ''' <summary>The page shown, from 1; out-of-range numbers are brought into range.</summary>
        Public Property PageNo As Integer
            Get
                Return _pageNo
            End Get
            Set(ByVal value As Integer)
                value = Math.Max(1, Math.Min(value, Math.Max(1, PageCount)))
                If value = _pageNo Then Return
                _pageNo = value
                UpdateView()
                RaiseEvent PageChanged(Me, EventArgs.Empty)
            End Set
        End Property

        Public Sub First()
            PageNo = 1
        End Sub
        Public Sub Prior()
            PageNo = _pageNo - 1
        End Sub
        Public Sub [Next]()
            PageNo = _pageNo + 1
        End Sub
        Public Sub Last()
            PageNo = PageCount
        End Sub

        Public Sub ZoomIn()
            _zoom = Math.Min(_zoom * 1.25F, 8)
            UpdateView()
        End Sub
        Public Sub ZoomOut()
            _zoom = Math.Max(_zoom / 1.25F, 0.1F)
            UpdateView()
        End Sub

        ''' <summary>Prints the report's prepared pages with its PrintSettings.</summary>
        Public Sub Print()
            If PageCount > 0 Then _report.Print()
        End Sub

        ''' <summary>Pixels per millimetre at the current zoom.</summary>
        Private ReadOnly Property PixelsPerMm As Single
            Get
                Return _zoom * 96.0F / 25.4F
            End Get
        End Property

        Private Sub UpdateView()
            If PageCount > 0 Then
                Dim p As PreparedPage = _report.PreparedPages(_pageNo - 1)
                AutoScrollMinSize = New Size(CInt(p.Width * PixelsPerMm) + 2 * _pageOffset.X, CInt(p.Height * PixelsPerMm) + 2 * _pageOffset.Y)
            End If
            Invalidate()
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            If PageCount = 0 Then Return
            Dim p As PreparedPage = _report.PreparedPages(_pageNo - 1)
            Dim g As Graphics = e.Graphics
            Dim page As New RectangleF(AutoScrollPosition.X + _pageOffset.X, AutoScrollPosition.Y + _pageOffset.Y, p.Width * PixelsPerMm, p.Height * PixelsPerMm)
            g.FillRectangle(Brushes.White, page)
            g.DrawRectangle(Pens.Gray, page.X, page.Y, page.Width, page.Height)
            p.Draw(g, page.X, page.Y, PixelsPerMm)
        End Sub
    End Class
End Namespace

Namespace FastReport.Utils
    Public Enum UIStyle
        VisualStudio
        VisualStudio2005
    End Enum
End Namespace

Namespace FastReport.Export
    ''' <summary>Writes prepared pages to a file in one format.</summary>
    Public MustInherit Class ExportBase
        Friend MustOverride Sub Write(ByVal pages As List(Of FastReport.Preview.PreparedPage), ByVal fileName As String, ByVal title As String)
    End Class
End Namespace
