Imports System.Globalization
Imports System.IO
Imports System.Xml.Linq

''' <summary>
''' Shows the label report the label designer just wrote (C:\automation_code\labels.rdlc): the
''' rows of the report's data, the "labels" table (LabelField1..15), laid out as the report says,
''' labels of the List's size side by side in Body/Columns columns, each with its text boxes at
''' their places.
''' </summary>
Public Class frmReportViewer

    Public Const REPORT_FILE As String = "C:\automation_code\labels.rdlc"
    ''' <summary>
    ''' Converts report inches to bitmap pixels, so a 2.5 in label is 240 px wide.
    ''' </summary>
    Private Const DPI As Single = 96

    ''' <summary>
    ''' Holds one text box: the data column it shows and its place and size in inches, measured from
    ''' the label's top-left corner.
    ''' </summary>
    Private Class ReportBox
        Public Field As String
        Public Bounds As RectangleF
    End Class

    Private Sub frmReportViewer_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            If Not File.Exists(REPORT_FILE) Then
                lblStatus.Text = REPORT_FILE & " does not exist."
                Exit Sub
            End If
            Dim doc As XDocument = XDocument.Load(REPORT_FILE)
            Dim ns As XNamespace = doc.Root.Name.Namespace
            ' A missing or non-numeric Columns value gives 0 from Val, and Math.Max raises it to
            ' 1.
            Dim nColumns As Integer = Math.Max(1, CInt(Val(If(doc.Root.Element(ns + "Body")?.Element(ns + "Columns")?.Value, "1"))))
            Dim xList As XElement = doc.Descendants(ns + "List").FirstOrDefault
            If xList Is Nothing Then
                lblStatus.Text = "The report has no label list."
                Exit Sub
            End If
            Dim szLabel As New SizeF(Inches(xList.Element(ns + "Width")), Inches(xList.Element(ns + "Height")))
            Dim colBoxes As New List(Of ReportBox)
            For Each xBox As XElement In xList.Descendants(ns + "Textbox")
                Dim sValue As String = If(xBox.Element(ns + "Value")?.Value, "")
                ' "=Fields!LabelField3.Value" becomes "LabelField3". Any other expression stays as
                ' written and prints empty unless it names a column.
                colBoxes.Add(New ReportBox With {.Field = sValue.Replace("=Fields!", "").Replace(".Value", ""),
                    .Bounds = New RectangleF(Inches(xBox.Element(ns + "Left")), Inches(xBox.Element(ns + "Top")), Inches(xBox.Element(ns + "Width")), Inches(xBox.Element(ns + "Height")))})
            Next

            Dim dt As DataTable = Data.ds.Tables("labels")
            ' Without a labels table there are no rows, so only the blank bitmap is shown.
            Dim rows As DataRow() = If(dt Is Nothing, New DataRow() {}, dt.Select())
            ' Rows of labels are rounded up, so 7 labels 3 across need 3 rows. The minimum of 1
            ' keeps an empty report one label high.
            Dim nRows As Integer = Math.Max(1, CInt(Math.Ceiling(rows.Length / nColumns)))
            ' The extra pixel keeps each label's right and bottom border lines inside the bitmap.
            Dim bmp As New Bitmap(CInt(nColumns * szLabel.Width * DPI) + 1, CInt(nRows * szLabel.Height * DPI) + 1)
            Using g As Graphics = Graphics.FromImage(bmp), fnt As New Font("Arial", 8)
                g.Clear(Color.White)
                For i As Integer = 0 To rows.Length - 1
                    ' Labels fill row by row: with 3 columns, label 4 sits in column 1 of row 1.
                    Dim x As Single = (i Mod nColumns) * szLabel.Width * DPI, y As Single = (i \ nColumns) * szLabel.Height * DPI
                    g.DrawRectangle(Pens.Gray, x, y, szLabel.Width * DPI, szLabel.Height * DPI)
                    For Each b As ReportBox In colBoxes
                        ' Boxes bound to a field the table lacks draw nothing rather than
                        ' throwing.
                        Dim sText As String = If(dt.Columns.Contains(b.Field), rows(i)(b.Field).ToString, "")
                        g.DrawString(sText, fnt, Brushes.Black, New RectangleF(x + b.Bounds.X * DPI, y + b.Bounds.Y * DPI, b.Bounds.Width * DPI, b.Bounds.Height * DPI))
                    Next
                Next
            End Using
            picReport.Image = bmp
            picReport.Size = bmp.Size
            lblStatus.Text = rows.Length & " label(s), " & nColumns & " across, " & szLabel.Width & " x " & szLabel.Height & " in."
        Catch ex As Exception
            ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString, System.Reflection.MethodInfo.GetCurrentMethod.Name, "", "")
        End Try
    End Sub

    ''' <summary>A length such as "1.25in" in inches (0 when missing).</summary>
    Private Shared Function Inches(ByVal x As XElement) As Single
        Dim d As Double
        ' Only the "in" suffix is stripped, so a length in any other unit fails to parse and
        ' counts as 0.
        If x Is Nothing OrElse Not Double.TryParse(x.Value.Replace("in", "").Trim, NumberStyles.Float, CultureInfo.CurrentCulture, d) Then Return 0
        Return CSng(d)
    End Function

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

End Class
