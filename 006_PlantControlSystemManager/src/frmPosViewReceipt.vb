' Shows a sale receipt built by filling a receipt template from an XML document, and lets the user
' print it or save that XML to a file. The caller must assign ReceiptObject and ReceiptDocument
' before the form loads. Load then sets template options and stores the processed lines in
' rpReceipt. Printing reuses those lines: each page draws the whole receipt shifted up by a
' running offset and clipped to the margin area, so consecutive pages show consecutive slices.
Imports System.Xml

''' <summary>
''' Viewer object for sale receipts.
''' </summary>
Public Class frmPosViewReceipt
    Private m_rtReceipt As clsRecieptTemplate
    Private m_xdReceipt As XmlDocument
    Private WithEvents m_pdDocument As New Printing.PrintDocument
    Private m_sngVerticalOffset As Single

    ''' <summary>
    ''' Callback subroutine to render the receipt.
    ''' </summary>
    Private Sub frmPosViewReceipt_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' These four settings are applied at load time, after the caller assigned the template, so
        ' they replace whatever the caller set for them.
        m_rtReceipt.ReceiptWidthChars = 43
        m_rtReceipt.OperatorCode = g_objCurrentUser.OperatorCode
        m_rtReceipt.OperatorName = g_objCurrentUser.OperatorName
        m_rtReceipt.WeightDecimalPlaces = 3 ' 3dp for bowsers
        rpReceipt.ReceiptLines = m_rtReceipt.ProcessTemplate(m_xdReceipt, True)
        rpReceipt.DisplayReceipt()
    End Sub

#Region "Property Accessors"
    Public Property ReceiptObject() As clsRecieptTemplate
        Get
            Return m_rtReceipt

        End Get
        Set(ByVal value As clsRecieptTemplate)
            m_rtReceipt = value

        End Set
    End Property
    Public Property ReceiptDocument() As System.Xml.XmlDocument
        Get
            Return m_xdReceipt

        End Get
        Set(ByVal value As System.Xml.XmlDocument)
            m_xdReceipt = value

        End Set
    End Property
#End Region

    ''' <summary>
    ''' Callback subroutine to print the receipt.
    ''' </summary>
    Private Sub butPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butPrint.Click
        Using dlgPrint As New PrintDialog
            ' Putting the origin at the margins makes the clip rectangle at (0,0) in PrintPage
            ' line up with the printable area.
            m_pdDocument.OriginAtMargins = True
            dlgPrint.Document = m_pdDocument
            If dlgPrint.ShowDialog = Windows.Forms.DialogResult.OK Then
                ' Resets the offset for each print job. Without this, a second print would begin
                ' past the receipt's end and produce one empty page.
                m_sngVerticalOffset = 0F
                m_pdDocument.Print()
            End If
        End Using
    End Sub

    Private Sub butExport_Click(ByVal sender As Object, ByVal e As EventArgs) Handles butExport.Click
        Using dlgSaveFile As New SaveFileDialog
            With dlgSaveFile
                .Title = "Export XML"
                .Filter = "XML Documents|*.xml|All Files (*.*)|*.*"
                .FilterIndex = 0
                .DefaultExt = ".xml"
            End With
            If dlgSaveFile.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                ' Saves the source XML, not the rendered receipt text.
                m_xdReceipt.Save(dlgSaveFile.FileName)
                MsgBox("Export receipt XML successful.", MsgBoxStyle.Information, "Export XML")
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Callback subroutine to perform rendering of receipt in print job.
    ''' </summary>
    Private Sub m_pdDocument_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles m_pdDocument.PrintPage
        Dim sngRecHeight As Single = rpReceipt.GetReceiptHeight(e.Graphics, rpReceipt.ReceiptLines)

        e.Graphics.Clip = New Region(New RectangleF(0, 0, e.MarginBounds.Width, e.MarginBounds.Height))

        rpReceipt.RenderToGraphics(e.Graphics, New PointF(0.0F, -m_sngVerticalOffset), rpReceipt.ReceiptLines, rpReceipt.DisplayWidth)

        ' For example, with a receipt height of 1500 and a margin height of 1000, page one draws 0
        ' to 1000 and the offset becomes 1000, so more pages follow. Page two draws 1000 to 1500
        ' and the offset becomes 2000, so printing stops after two pages.
        m_sngVerticalOffset += e.MarginBounds.Height

        If m_sngVerticalOffset >= sngRecHeight Then
            e.HasMorePages = False
        Else
            e.HasMorePages = True
        End If

    End Sub

End Class
