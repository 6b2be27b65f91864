' Keeps an ordered list of column settings (key, width, visibility) for the first band of an
' Infragistics UltraGrid, copies it onto a grid and back, and stores it as XML. ReadOrder rebuilds
' the list from the grid, sorted by visible position. ApplyOrder writes the list back onto the
' grid in list order. Both skip columns excluded from the column chooser. The m_blnApplying flag
' makes any ReadOrder call made while ApplyOrder runs leave the list untouched. WriteXml emits one
' column element per entry, which ReadXml reads back.
Imports System.Xml.Serialization
<Serializable()> Public Class clsGridDisplaySettings : Implements IXmlSerializable

    Private m_lstColumns As New List(Of Column)
    Private m_blnApplying As Boolean = False

    Public Structure Column
        Public Key As String
        Public Width As Integer
        Public Visible As Boolean

        Public Sub New(ByVal strKey As String, ByVal intWidth As Integer, ByVal blnVisible As Boolean)
            Key = strKey
            Width = intWidth
            Visible = blnVisible
        End Sub

    End Structure

    Public Sub New()

    End Sub

    Public Sub New(ByVal acColumns() As Column)

        For Each trColumn In acColumns
            m_lstColumns.Add(trColumn)
        Next

    End Sub

    ''' <summary>
    ''' Each key becomes a visible column 80 wide, kept in array order.
    ''' </summary>
    Public Sub New(ByVal astrVisibleColumns() As String)

        For intIndex As Integer = 0 To astrVisibleColumns.Length - 1
            Dim trColumn As New Column
            trColumn.Key = astrVisibleColumns(intIndex)
            trColumn.Width = 80
            trColumn.Visible = True
            m_lstColumns.Add(trColumn)
        Next

    End Sub

    Public Sub ApplyOrder(ByVal ugGrid As Infragistics.Win.UltraWinGrid.UltraGrid)

        m_blnApplying = True
        Dim i As Integer

        ' A key the grid lacks makes the lookup fail, and the empty Catch skips it without using a
        ' position. For example, a list A, X, B where X is missing puts A at 0 and B at 1.
        For Each trColumn In m_lstColumns
            Try
                Dim ugeColumn As Infragistics.Win.UltraWinGrid.UltraGridColumn = ugGrid.DisplayLayout.Bands(0).Columns(trColumn.Key)
                If Not ugeColumn.ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.[True] Then
                    ugeColumn.Width = trColumn.Width
                    ugeColumn.Hidden = Not trColumn.Visible
                    ugeColumn.Header.SetVisiblePosition(i, False)
                    i += 1
                End If
            Catch

            End Try
        Next

        m_blnApplying = False

    End Sub

    Public Sub ReadOrder(ByVal ugGrid As Infragistics.Win.UltraWinGrid.UltraGrid)

        If Not m_blnApplying Then

            ' The list is replaced, not merged, so the grid's current state wins.
            m_lstColumns.Clear()

            For Each ugeColumn In (From item As Infragistics.Win.UltraWinGrid.UltraGridColumn In ugGrid.DisplayLayout.Bands(0).Columns.Cast(Of Object)() _
                                   Select item _
                                   Where Not item.ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.[True] _
                                   Order By item.Header.VisiblePosition)
                m_lstColumns.Add(New Column(ugeColumn.Key, ugeColumn.Width, Not ugeColumn.Hidden))
            Next

        End If

    End Sub

    Public Function GetSchema() As System.Xml.Schema.XmlSchema Implements IXmlSerializable.GetSchema
        Return Nothing
    End Function

    ''' <summary>
    ''' Entries are appended to whatever the list already holds. Integer.Parse throws if width or
    ''' visible is not numeric.
    ''' </summary>
    Public Sub ReadXml(ByVal reader As System.Xml.XmlReader) Implements IXmlSerializable.ReadXml

        ' A self-closing element carries no columns, so it is consumed and the list is left
        ' unchanged.
        If reader.IsEmptyElement Then
            reader.Read()
            Exit Sub
        End If

        reader.Read()

        Do Until reader.NodeType = Xml.XmlNodeType.EndElement

            reader.MoveToAttribute("key")
            Dim strKey As String = reader.Value

            reader.MoveToAttribute("width")
            Dim intWidth As Integer = Integer.Parse(reader.Value)

            reader.MoveToAttribute("visible")
            ' Only "1" counts as visible, matching what WriteXml emits.
            Dim blnVisible As Boolean = (Integer.Parse(reader.Value) = 1)

            reader.Read()
            m_lstColumns.Add(New Column(strKey, intWidth, blnVisible))
        Loop

        reader.ReadEndElement()

    End Sub

    Public Sub WriteXml(ByVal writer As System.Xml.XmlWriter) Implements IXmlSerializable.WriteXml

        For Each trColumn In m_lstColumns
            writer.WriteStartElement("column")
            writer.WriteAttributeString("key", trColumn.Key)
            writer.WriteAttributeString("width", trColumn.Width)
            writer.WriteAttributeString("visible", IIf(trColumn.Visible, "1", "0"))
            writer.WriteEndElement()
        Next

    End Sub

End Class
