Imports System.Data.SqlClient
Imports System.Text
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid

''' <summary>
''' Lists the price break rules. The rows have the shape frmPosAddEditPriceBreak.FillDataRow
''' writes (ID, and Days as text such as "S--W--S"), so a rule added or edited there is shown by
''' filling its row.
''' </summary>
Public Class frmPosPriceBreak

    ''' <summary>
    ''' Built by hand instead of bound to the query result, so Days can hold letters while
    ''' AvailableDays holds digits. It keeps the same columns that the dialog's FillDataRow writes.
    ''' </summary>
    Private m_dtData As DataTable
    ''' <summary>
    ''' The three lookups are reloaded by each PopulateGrid and attached to their columns in
    ''' InitializeLayout.
    ''' </summary>
    Private m_vlCategory As ValueList
    Private m_vlType As ValueList
    Private m_vlLocation As ValueList

#Region " Events "

    Private Sub frmPosPriceBreak_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        PopulateGrid()

    End Sub

    Private Sub frmPosPriceBreak_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' Read the layout into the settings object
        Settings.PosPriceBreakColumns.ReadOrder(ugData)

        ' Save the settings before leaving
        Settings.SaveSettings()

    End Sub

    Private Sub ugData_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ugData.InitializeLayout

        ' Setup boolean handling
        Dim vlOptions As New ValueList()
        ' Each Boolean column, such as Active, shows Yes or No, and DBNull shows as "(null)"
        ' instead of an empty cell.
        vlOptions.ValueListItems.Add(True, "Yes")
        vlOptions.ValueListItems.Add(False, "No")
        vlOptions.ValueListItems.Add(DBNull.Value, "(null)")
        ' The table has no relations, so band 0 holds every column.
        For Each column As UltraGridColumn In e.Layout.Bands(0).Columns
            If column.DataType Is GetType(Boolean) Then
                column.ValueList = vlOptions
            End If
        Next

        ' Shows the names in place of the IDs; an ID missing from its list shows as the number.
        e.Layout.Bands(0).Columns("CategoryID").ValueList = m_vlCategory
        e.Layout.Bands(0).Columns("TypeID").ValueList = m_vlType
        e.Layout.Bands(0).Columns("LocationID").ValueList = m_vlLocation

        ' Runs after the value lists are attached, so the saved order covers the columns as shown.
        Settings.PosPriceBreakColumns.ApplyOrder(ugData)

    End Sub

    Private Sub utmManager_ToolClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles utmManager.ToolClick

        Select Case e.Tool.Key

            Case "Add Price Break"
                AddPriceBreak()

            Case "Edit Price Break"
                EditPriceBreak()

            Case "Refresh"
                PopulateGrid()

        End Select

    End Sub

#End Region

#Region " Methods "

    Private Sub PopulateGrid()

        ' One connection serves all three lookups and is closed before the grid is rebuilt.
        Using dbConnection As New SqlConnection(Connection.PcsConnectionString)
            dbConnection.Open()
            ' LoadValueList reads by position, so each query lists the ID first and the
            ' description second.
            m_vlCategory = LoadValueList(dbConnection, "SELECT [fldProductCategoryID], [fldProductCategoryDescription] FROM [ProductCategory]")
            m_vlType = LoadValueList(dbConnection, "SELECT [fldProductTypeID], [fldProductTypeDescription] FROM [ProductType]")
            m_vlLocation = LoadValueList(dbConnection, "SELECT [fldProductLocationID], [fldProductLocationDescription] FROM [ProductLocation]")
            dbConnection.Close()
        End Using

        m_dtData = New DataTable("Report")
        m_dtData.Columns.Add("ID", GetType(Guid))
        m_dtData.Columns.Add("Name", GetType(String))
        m_dtData.Columns.Add("CategoryID", GetType(Integer))
        m_dtData.Columns.Add("TypeID", GetType(Integer))
        m_dtData.Columns.Add("LocationID", GetType(Integer))
        m_dtData.Columns.Add("Grade", GetType(String))
        m_dtData.Columns.Add("Package", GetType(String))
        m_dtData.Columns.Add("ShelfSize", GetType(Integer))
        m_dtData.Columns.Add("StartDate", GetType(Date))
        m_dtData.Columns.Add("EndDate", GetType(Date))
        m_dtData.Columns.Add("Days", GetType(String))
        m_dtData.Columns.Add("Active", GetType(Boolean))

        ' Rows come sorted by name, and each one is copied into the display table.
        For Each drPriceBreak As DataRow In clsDbPosPriceBreak.GetDataTableSort("Name ASC").Rows
            Dim drRow As DataRow = m_dtData.NewRow()
            ' PriceBreakID is shown as ID, the name that EditPriceBreak and the dialog use.
            drRow("ID") = drPriceBreak("PriceBreakID")
            ' These columns have the same names in both tables and are copied as they are, DBNull
            ' included.
            For Each strColumn As String In New String() {"Name", "CategoryID", "TypeID", "LocationID", "Grade", "Package", "ShelfSize", "StartDate", "EndDate", "Active"}
                drRow(strColumn) = drPriceBreak(strColumn)
            Next
            ' A null AvailableDays fails TryCast and becomes "", which shows as "-------".
            drRow("Days") = GetDaysText(If(TryCast(drPriceBreak("AvailableDays"), String), ""))
            m_dtData.Rows.Add(drRow)
        Next
        ' Marks the loaded rows Unchanged, so only rows the dialog adds or fills show as Added or
        ' Modified.
        m_dtData.AcceptChanges()

        ' Binding raises InitializeLayout, which attaches the value lists loaded above. The lists
        ' must be loaded before this line.
        ugData.SetDataBinding(m_dtData, Nothing, True)

    End Sub

    Private Sub AddPriceBreak()

        Using dialog As New frmPosAddEditPriceBreak
            If dialog.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                ' A row is added only when the dialog returns OK; Cancel leaves the table as it
                ' was.
                Dim drRow As DataRow = m_dtData.NewRow()
                dialog.FillDataRow(drRow)
                m_dtData.Rows.Add(drRow)
            End If
        End Using

    End Sub

    Private Sub EditPriceBreak()

        ' With no active row there is nothing to edit, so nothing happens.
        If ugData.ActiveRow Is Nothing Then Exit Sub

        Dim drRow As DataRow = CType(ugData.ActiveRow.ListObject, DataRowView).Row

        Using dialog As New frmPosAddEditPriceBreak
            ' The dialog gets the rule's ID so it can load that rule; on OK, FillDataRow
            ' overwrites this row in place.
            dialog.PriceBreakID = CType(drRow("ID"), Guid)
            If dialog.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                dialog.FillDataRow(drRow)
            End If
        End Using

    End Sub

    ''' <summary>
    ''' AvailableDays holds digits 1 (Sunday) to 7 (Saturday); the list shows one letter a day from
    ''' Sunday with "-" for a day left out, as the dialog does: "147" gives "S--W--S".
    ''' </summary>
    Friend Shared Function GetDaysText(ByVal strDays As String) As String
        ' Example with "147": day 1 is present and gives S, days 2 and 3 give -, day 4 gives W,
        ' days 5 and 6 give -, day 7 gives S, so the result is "S--W--S". Digit order and repeats
        ' make no difference, and other characters are ignored.
        Dim sbDays As New StringBuilder
        Dim strLetters As String = "SMTWTFS"
        For intDay As Integer = 1 To 7
            ' Each day is tested with Contains, so "741" and "1471" give the same text as "147".
            sbDays.Append(If(strDays.Contains(CStr(intDay)), strLetters(intDay - 1), "-"c))
        Next
        Return sbDays.ToString
    End Function

    ''' <summary>The IDs are int columns, keyed here as Integer as the rows hold them.</summary>
    Private Shared Function LoadValueList(ByVal dbConnection As SqlConnection, ByVal strSQL As String) As ValueList
        Dim vlList As New ValueList
        Using dbCommand As New SqlCommand(strSQL, dbConnection)
            Using drReader As SqlDataReader = dbCommand.ExecuteReader()
                Do While drReader.Read()
                    ' The ID is stored as Integer to match the grid's int columns; CStr throws if
                    ' a description is null.
                    vlList.ValueListItems.Add(CInt(drReader(0)), CStr(drReader(1)))
                Loop
            End Using
        End Using
        Return vlList
    End Function

#End Region

End Class
