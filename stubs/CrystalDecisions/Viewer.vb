' Stand-in for the report viewer control (namespace CrystalDecisions.Windows.Forms): shows the report
' document set as its ReportSource plainly, as the report's title and then each table it was given with its
' rows and columns; image columns (bytes or images) are shown as images.
Imports System.ComponentModel
Imports System.Data
Imports System.Drawing
Imports System.IO
Imports System.Windows.Forms
Imports CrystalDecisions.CrystalReports.Engine

Namespace Global.CrystalDecisions.Windows.Forms

    Public Class CrystalReportViewer
        Inherits UserControl

        Private Const MAX_IMAGE_ROW_HEIGHT As Integer = 240
        Private m_objReportSource As Object
        Private ReadOnly m_pnlPage As New Panel With {.Dock = DockStyle.Fill, .AutoScroll = True, .BackColor = Color.White}

        Public Sub New()
            Controls.Add(m_pnlPage)
            AddHandler m_pnlPage.Resize, Sub() LayoutPage()
        End Sub

        <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(False)>
        Public Property ReportSource As Object
            Get
                Return m_objReportSource
            End Get
            Set(value As Object)
                m_objReportSource = value
                ShowReport()
            End Set
        End Property

        ''' <summary>The grids shown, one per table of the report, in order.</summary>
        Friend ReadOnly Property TableGrids As IEnumerable(Of DataGridView)
            Get
                Return m_pnlPage.Controls.OfType(Of DataGridView)()
            End Get
        End Property

        Private Sub ShowReport()
            For Each ctl As Control In m_pnlPage.Controls.Cast(Of Control)().ToList()
                ctl.Dispose()
            Next
            m_pnlPage.Controls.Clear()

            ' A ReportSource that is a report file path shows an empty page in this stub, because
            ' only a ReportDocument is shown. Crystal Reports' viewer, by contrast, loads the
            ' report from a path it is given.
            Dim rpt As ReportDocument = TryCast(m_objReportSource, ReportDocument)
            If rpt Is Nothing Then Return
            rpt.EnsureLoaded()

            m_pnlPage.Controls.Add(New Label With {.Text = rpt.Title, .AutoSize = True, .Font = New Font(Font.FontFamily, 14, FontStyle.Bold)})
            For Each dt As DataTable In rpt.Tables
                m_pnlPage.Controls.Add(New Label With {.Text = dt.TableName & " (" & dt.Rows.Count & If(dt.Rows.Count = 1, " row)", " rows)"), .AutoSize = True, .Font = New Font(Font, FontStyle.Bold)})
                m_pnlPage.Controls.Add(CreateGrid(dt))
            Next
            LayoutPage()
        End Sub

        Private Shared Function CreateGrid(dt As DataTable) As DataGridView
            Dim dgv As New DataGridView With {.ReadOnly = True, .AllowUserToAddRows = False, .AllowUserToDeleteRows = False,
                .RowHeadersVisible = False, .BackgroundColor = Color.White, .ScrollBars = ScrollBars.Horizontal,
                .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None, .Name = dt.TableName}

            For Each dc As DataColumn In dt.Columns
                Dim col As DataGridViewColumn
                If dc.DataType Is GetType(Byte()) OrElse GetType(Image).IsAssignableFrom(dc.DataType) Then
                    col = New DataGridViewImageColumn With {.ImageLayout = DataGridViewImageCellLayout.Zoom, .Width = 200}
                    col.DefaultCellStyle.NullValue = Nothing
                Else
                    col = New DataGridViewTextBoxColumn
                End If
                col.Name = dc.ColumnName
                col.HeaderText = dc.ColumnName
                col.SortMode = DataGridViewColumnSortMode.NotSortable
                dgv.Columns.Add(col)
            Next

            For Each dr As DataRow In dt.Rows
                If dr.RowState = DataRowState.Deleted Then Continue For
                Dim intRow As Integer = dgv.Rows.Add()
                Dim row As DataGridViewRow = dgv.Rows(intRow)
                For Each dc As DataColumn In dt.Columns
                    Dim objValue As Object = dr(dc)
                    If TypeOf dgv.Columns(dc.Ordinal) Is DataGridViewImageColumn Then
                        Dim img As Image = ToImage(objValue)
                        row.Cells(dc.Ordinal).Value = img
                        If img IsNot Nothing Then
                            row.Height = Math.Max(row.Height, Math.Min(MAX_IMAGE_ROW_HEIGHT, CInt(img.Height * Math.Min(1.0, 200.0 / img.Width))))
                        End If
                    Else
                        row.Cells(dc.Ordinal).Value = If(objValue Is DBNull.Value, "", Convert.ToString(objValue))
                    End If
                Next
            Next
            ' Each text column is as wide as its header or its widest value (up to 300 pixels).
            For Each col As DataGridViewColumn In dgv.Columns
                If TypeOf col IsNot DataGridViewImageColumn Then
                    Dim intWidth As Integer = TextRenderer.MeasureText(col.HeaderText, dgv.Font).Width
                    For Each row As DataGridViewRow In dgv.Rows
                        intWidth = Math.Max(intWidth, TextRenderer.MeasureText(CStr(row.Cells(col.Index).Value), dgv.Font).Width)
                    Next
                    col.Width = Math.Min(300, intWidth + 12)
                End If
            Next
            Return dgv
        End Function

        Private Shared Function ToImage(objValue As Object) As Image
            If TypeOf objValue Is Image Then Return DirectCast(objValue, Image)
            If TypeOf objValue Is Byte() Then
                Using ms As New MemoryStream(DirectCast(objValue, Byte()))
                    ' The image keeps no hold on the stream: it is copied into a new bitmap.
                    Using img As Image = Image.FromStream(ms)
                        Return New Bitmap(img)
                    End Using
                End Using
            End If
            Return Nothing
        End Function

        Private Sub LayoutPage()
            Dim intTop As Integer = 8 + m_pnlPage.AutoScrollPosition.Y
            Dim intWidth As Integer = Math.Max(100, m_pnlPage.ClientSize.Width - 16)

            For Each ctl As Control In m_pnlPage.Controls
                ctl.Left = 8 + m_pnlPage.AutoScrollPosition.X
                ctl.Top = intTop
                If TypeOf ctl Is DataGridView Then
                    Dim dgv As DataGridView = DirectCast(ctl, DataGridView)
                    dgv.Width = intWidth
                    dgv.Height = dgv.ColumnHeadersHeight + dgv.Rows.Cast(Of DataGridViewRow)().Sum(Function(r) r.Height) + SystemInformation.HorizontalScrollBarHeight + 4
                    intTop += dgv.Height + 16
                Else
                    intTop += ctl.Height + 4
                End If
            Next
        End Sub

    End Class

End Namespace
