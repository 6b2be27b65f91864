' Provides data access for the PosPriceBreak table: a typed DataTable of price-break rows, SQL
' SELECT and DELETE helpers, in-memory lookups over an already-filled table, and builders for
' named SqlParameters. The Param and LikeParam functions produce parameters named '@' plus a
' column name. FillLikeSort, the parameter-array Delete overloads and both Lookup functions strip
' that '@' to get the column they filter on, so a parameter name must match a column. Fill and
' FillLikeSort load rows into a DataSet table named PosPriceBreak, and the Lookup functions then
' search such a table in memory without another round trip. Delete overloads either open their own
' connection from Connection.PcsConnectionString or run on a caller's connection and optional
' transaction, which the caller must keep open. Fill, FillLikeSort, every Delete and both Lookup
' functions wrap failures other than ThreadAbortException in an ApplicationException naming the
' table, with the original as InnerException.
Option Strict On
Option Explicit On

Imports System.Data.SqlClient
Imports PlantControlSystemManager.modGlobals

Partial Friend NotInheritable Class clsDbPosPriceBreak

  Partial Friend Class clsDtPosPriceBreak
    Inherits TypedTableBase(Of clsDrPosPriceBreak)

    ''' <summary>
    ''' Hold the DataColumn objects that the twelve Column properties below hand out, one for each
    ''' column in the SELECT list of Fill.
    ''' </summary>
    Private m_dcPriceBreakID, _
            m_dcName, _
            m_dcCategoryID, _
            m_dcTypeID, _
            m_dcLocationID, _
            m_dcGrade, _
            m_dcPackage, _
            m_dcShelfSize, _
            m_dcStartDate, _
            m_dcEndDate, _
            m_dcAvailableDays, _
            m_dcActive _
    As DataColumn


    ' Column: [PriceBreakID]
    Public ReadOnly Property PriceBreakIDColumn() As DataColumn
      Get
        ' Each Column property returns its stored field directly, so a caller gets Nothing for any
        ' field that has not been assigned.
        Return m_dcPriceBreakID
      End Get
    End Property

    ' Column: [Name]
    Public ReadOnly Property NameColumn() As DataColumn
      Get
        Return m_dcName
      End Get
    End Property

    ' Column: [CategoryID]
    Public ReadOnly Property CategoryIDColumn() As DataColumn
      Get
        Return m_dcCategoryID
      End Get
    End Property

    ' Column: [TypeID]
    Public ReadOnly Property TypeIDColumn() As DataColumn
      Get
        Return m_dcTypeID
      End Get
    End Property

    ' Column: [LocationID]
    Public ReadOnly Property LocationIDColumn() As DataColumn
      Get
        Return m_dcLocationID
      End Get
    End Property

    ' Column: [Grade]
    Public ReadOnly Property GradeColumn() As DataColumn
      Get
        Return m_dcGrade
      End Get
    End Property

    ' Column: [Package]
    Public ReadOnly Property PackageColumn() As DataColumn
      Get
        Return m_dcPackage
      End Get
    End Property

    ' Column: [ShelfSize]
    Public ReadOnly Property ShelfSizeColumn() As DataColumn
      Get
        Return m_dcShelfSize
      End Get
    End Property

    ' Column: [StartDate]
    Public ReadOnly Property StartDateColumn() As DataColumn
      Get
        Return m_dcStartDate
      End Get
    End Property

    ' Column: [EndDate]
    Public ReadOnly Property EndDateColumn() As DataColumn
      Get
        Return m_dcEndDate
      End Get
    End Property

    ' Column: [AvailableDays]
    Public ReadOnly Property AvailableDaysColumn() As DataColumn
      Get
        Return m_dcAvailableDays
      End Get
    End Property

    ' Column: [Active]
    Public ReadOnly Property ActiveColumn() As DataColumn
      Get
        Return m_dcActive
      End Get
    End Property

    Public Event PosPriceBreakRowChanging As PosPriceBreakRowChangeEventHandler

    Public Event PosPriceBreakRowChanged As PosPriceBreakRowChangeEventHandler

    Public Event PosPriceBreakRowDeleting As PosPriceBreakRowChangeEventHandler

    Public Event PosPriceBreakRowDeleted As PosPriceBreakRowChangeEventHandler

    ''' <summary>
    ''' Builds a fresh table named PosPriceBreak, the same name Fill and FillLikeSort pass to
    ''' SqlDataAdapter.Fill, so a data set holding this table receives their rows in it.
    ''' </summary>
    Public Sub New()
      MyBase.New()

      TableName = "PosPriceBreak"

      ' InitClass runs between BeginInit and EndInit, so initialisation of the table completes
      ' only after InitClass returns.
      BeginInit()
      InitClass()
      EndInit()
    End Sub

    ''' <summary>
    ''' Copies a table's name and settings but builds no rows or columns here; table must belong to
    ''' a DataSet, because each comparison reads table.DataSet, which is Nothing for a standalone
    ''' table and raises NullReferenceException.
    ''' </summary>
    Friend Sub New(ByVal table As DataTable)
      MyBase.New()

      TableName = table.TableName

      ' CaseSensitive, Locale and Namespace are copied only where the source overrides its
      ' DataSet's value; otherwise this table keeps its own defaults.
      If table.CaseSensitive <> table.DataSet.CaseSensitive Then
        CaseSensitive = table.CaseSensitive
      End If

      ' Locales are compared by their names via ToString, so two distinct CultureInfo objects with
      ' the same name count as equal and nothing is copied.
      If table.Locale.ToString <> table.DataSet.Locale.ToString Then
        Locale = table.Locale
      End If

      If table.Namespace <> table.DataSet.Namespace Then
        Me.Namespace = table.Namespace
      End If

      Prefix = table.Prefix

      MinimumCapacity = table.MinimumCapacity

    End Sub

    ''' <summary>
    ''' Serialization constructor: the base rebuilds the table from info first, and InitVars runs
    ''' only after that, against the restored table.
    ''' </summary>
    Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, _
              ByVal context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)

      InitVars()
    End Sub

    ''' <summary>
    ''' Same as Rows.Count, so deleted rows that have not yet been accepted still count, since they
    ''' remain in Rows.
    ''' </summary>
    Public ReadOnly Property Count() As Integer
      Get
        Return Rows.Count
      End Get
    End Property

    ''' <summary>
    ''' Indexes Rows by position; an index outside 0 to Count - 1 raises from Rows, and DirectCast
    ''' fails if the row at that slot is not a clsDrPosPriceBreak.
    ''' </summary>
    Public Default ReadOnly Property Item(ByVal index As Integer) As clsDrPosPriceBreak
      Get
        Return DirectCast(Rows(index), clsDrPosPriceBreak)
      End Get
    End Property

  End Class

  Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, _
                            ByVal strOrderBy As String, _
                            ByVal scConnection As System.Data.SqlClient.SqlConnection, _
                            ByVal stTransaction As System.Data.SqlClient.SqlTransaction, _
                            ByVal ParamArray aspParams() As SqlParameter)
    Try
      Dim strSql As String
      Dim spParam As SqlParameter

      Dim astrFilters As New List(Of String)

      ' Build an SQL SELECT statement
      strSql = "SELECT [PriceBreakID], [Name], [CategoryID], [TypeID], [LocationID], [Grade], [Package], [ShelfSize], [StartDate], [EndDate], [AvailableDays], [Active] FROM [PosPriceBreak]"

      ' Add filters for each parameter
      For Each spParam In aspParams
        ' The column name is read from the parameter name, so a missing '@' would break both the
        ' bracketed column and the placeholder; the check fails before any SQL is sent.
        If Not spParam.ParameterName.StartsWith("@") Then
          ' This should never happen, but if it does, it'll save us
          ' a lot of debugging time in the future
          Throw New ApplicationException( _
            "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        ' A DBNull or Nothing value is not a String, so it takes the equality branch, and [Col] =
        ' NULL matches no rows under default ANSI_NULLS settings.
        If TypeOf spParam.Value Is String Then
          ' If match is like string match
          astrFilters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
        Else
          ' If match is equality match
          astrFilters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
        End If
      Next

      ' Add the WHERE clause if there are filters
      If astrFilters.Count > 0 Then
        ' Joining with " AND " means every filter must hold; these parameters cannot express OR.
        strSql &= " WHERE " & Join(astrFilters.ToArray, " AND ")
      End If

      ' The ORDER BY clause is always appended, so OrderByTerm must yield a non-empty term or the
      ' statement ends in a bare ORDER BY.
      strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

      ' Set up DB objects
      Using cmdCommand As New SqlCommand(strSql, scConnection, stTransaction)
        ' Set up the DB command
        cmdCommand.CommandTimeout = 30
        ' AddRange attaches the caller's SqlParameter objects themselves, and a SqlParameter can
        ' belong to only one collection, so pass newly built parameters on each call rather than
        ' reusing ones already given to a command.
        cmdCommand.Parameters.AddRange(aspParams)

        ' SqlDataAdapter.Fill opens a closed connection and closes it again, but with a
        ' transaction the connection must already be open; rows go into the data set's
        ' PosPriceBreak table, which Fill creates if absent.
        Using daAdapter As New SqlDataAdapter(cmdCommand)
          ' Fill the data set
          daAdapter.Fill(dsDataSet, "PosPriceBreak")
        End Using
      End Using
    Catch ex As System.Threading.ThreadAbortException
      ' ThreadAbortException is rethrown unchanged rather than wrapped like other failures.
      Throw
    Catch ex As Exception
      ' Other failures, including the '@' check above, are wrapped with the table name and keep
      ' the original as InnerException.
      Throw New ApplicationException( _
          "clsDbPosPriceBreak.Fill: Error retrieving data from table ""PosPriceBreak"": " _
              & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Loads the single row whose PriceBreakID equals guidPriceBreakID into the data set's
  ''' PosPriceBreak table; no match adds no rows and raises no error.
  ''' </summary>
  Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
                            ByVal scConnection As System.Data.SqlClient.SqlConnection, _
                            ByVal stTransaction As System.Data.SqlClient.SqlTransaction, _
                            ByVal guidPriceBreakID As System.Guid)
    Try
      Dim strSql As String

      ' Build an SQL SELECT statement
      strSql = "SELECT " _
             & "[PriceBreakID], " _
             & "[Name], " _
             & "[CategoryID], " _
             & "[TypeID], " _
             & "[LocationID], " _
             & "[Grade], " _
             & "[Package], " _
             & "[ShelfSize], " _
             & "[StartDate], " _
             & "[EndDate], " _
             & "[AvailableDays], " _
             & "[Active] " _
    & "FROM " _
      & "[PosPriceBreak] " _
    & "WHERE " _
      & "[PriceBreakID] = @PriceBreakID"

      ' Set up DB objects
      Using cmdCommand As New SqlCommand(strSql, scConnection, stTransaction)
        ' Set up the DB command
        cmdCommand.CommandTimeout = 30
        ' AddWithValue infers UniqueIdentifier from the Guid, the same type ParamPriceBreakID sets
        ' explicitly.
        cmdCommand.Parameters.AddWithValue("@PriceBreakID", guidPriceBreakID)

        Using daAdapter As New SqlDataAdapter(cmdCommand)
          ' Fill the data set
          daAdapter.Fill(dsDataSet, "PosPriceBreak")
        End Using
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException( _
          "clsDbPosPriceBreak.Fill: Error retrieving data from table ""PosPriceBreak"": " _
              & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Deletes by key on a connection it opens and closes itself, outside any caller transaction; a
  ''' key with no row deletes nothing and is not reported, since the ExecuteNonQuery count is
  ''' ignored.
  ''' </summary>
  Friend Shared Sub Delete(ByVal guidPriceBreakID As System.Guid)
    Try
      Dim strSql As String

      ' Build an SQL DELETE statement, for security reasons, only allow the deletion of one record at a time
      strSql = "DELETE FROM " _
             & "[PosPriceBreak] " _
           & "WHERE " _
             & "[PriceBreakID] = @PriceBreakID"

      ' Set up DB objects
      Using cnConnection As New SqlConnection(Connection.PcsConnectionString)
        Call cnConnection.Open()
        Using cmdCommand As New SqlCommand(strSql, cnConnection)
          ' Set up the DB command
          cmdCommand.CommandTimeout = 30
          cmdCommand.Parameters.AddWithValue("@PriceBreakID", guidPriceBreakID)

          ' Execute command
          cmdCommand.ExecuteNonQuery()
        End Using
        Call cnConnection.Close()
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException( _
          "clsDbPosPriceBreak.Delete: Error deleting data from table ""PosPriceBreak"": " _
              & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Deletes with equality tests only, on its own connection. Unlike FillLikeSort, a string value
  ''' is compared with =, so a LikeParam value such as "%x%" matches only text that literally equals
  ''' it. With no parameters no WHERE clause is added and the statement deletes every row of
  ''' PosPriceBreak.
  ''' </summary>
  Friend Shared Sub Delete(ByVal ParamArray aspParams() As SqlParameter)
    Try
      Dim strSql As String
      Dim spParam As SqlParameter

      Dim astrFilters As New List(Of String)

      ' Build an SQL DELETE statement
      strSql = "DELETE FROM [PosPriceBreak]"

      ' Set up DB objects
      Using cnConnection As New SqlConnection(Connection.PcsConnectionString)
        ' The connection is opened before the '@' checks run; if one throws, the Using block still
        ' closes it.
        Call cnConnection.Open()

        ' Add filters for each parameter
        For Each spParam In aspParams

          If Not spParam.ParameterName.StartsWith("@") Then
            ' This should never happen, but if it does, it'll save us
            ' a lot of debugging time in the future
            Throw New ApplicationException( _
              "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
          End If
          ' Trim removes '@' from both ends of the name, e.g. "@Grade" gives "[Grade] = @Grade".
          astrFilters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
        Next

        ' Add the WHERE clause if there are filters
        If astrFilters.Count > 0 Then
          strSql &= " WHERE " & Join(astrFilters.ToArray, " AND ")
        End If

        Using cmdCommand As New SqlCommand(strSql, cnConnection)
          ' Set up the DB command
          cmdCommand.CommandTimeout = 30
          cmdCommand.Parameters.AddRange(aspParams)
          ' Execute command
          cmdCommand.ExecuteNonQuery()
        End Using
        Call cnConnection.Close()
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException( _
          "clsDbPosPriceBreak.Delete: Error deleting data from table ""PosPriceBreak"": " _
              & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Deletes by key on the caller's connection, which must already be open and is left open. This
  ''' overload sets no transaction on the command, so ExecuteNonQuery fails if that connection has a
  ''' pending local transaction; use the transaction overload then.
  ''' </summary>
  Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal guidPriceBreakID As System.Guid)
    Try
      Dim strSql As String

      ' Build an SQL DELETE statement
      strSql = "DELETE FROM " _
             & "[PosPriceBreak] " _
           & "WHERE " _
             & "[PriceBreakID] = @PriceBreakID"

      ' Set up DB objects
      Using cmdCommand As New SqlCommand(strSql, scConnection)
        ' Set up the DB command
        cmdCommand.CommandTimeout = 30
        cmdCommand.Parameters.AddWithValue("@PriceBreakID", guidPriceBreakID)

        ' Execute command
        cmdCommand.ExecuteNonQuery()
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException( _
          "clsDbPosPriceBreak.Delete: Error deleting data from table ""PosPriceBreak"": " _
              & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Parameter-array delete on the caller's open connection without a transaction; filters are the
  ''' same equality-only terms as the self-connecting overload, and no parameters means every row is
  ''' deleted.
  ''' </summary>
  Friend Shared Sub Delete(ByVal scConnection As SqlConnection, _
                                  ByVal ParamArray aspParams() As SqlParameter)
    Try
      Dim strSql As String
      Dim spParam As SqlParameter

      Dim astrFilters As New List(Of String)

      ' Build an SQL DELETE statement
      strSql = "DELETE FROM [PosPriceBreak]"

      ' Add filters for each parameter
      For Each spParam In aspParams

        If Not spParam.ParameterName.StartsWith("@") Then
          ' This should never happen, but if it does, it'll save us
          ' a lot of debugging time in the future
          Throw New ApplicationException( _
            "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        astrFilters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
      Next

      ' Add the WHERE clause if there are filters
      If astrFilters.Count > 0 Then
        strSql &= " WHERE " & Join(astrFilters.ToArray, " AND ")
      End If

      ' Set up DB objects
      Using cmdCommand As New SqlCommand(strSql, scConnection)
        ' Set up the DB command
        cmdCommand.CommandTimeout = 30
        cmdCommand.Parameters.AddRange(aspParams)
        ' Execute command
        cmdCommand.ExecuteNonQuery()
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException( _
          "clsDbPosPriceBreak.Delete: Error deleting data from table ""PosPriceBreak"": " _
              & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Deletes by key inside the caller's transaction, so the removal commits or rolls back with the
  ''' rest of it; stTransaction must belong to scConnection and still be active.
  ''' </summary>
  Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal guidPriceBreakID As System.Guid)
    Try
      Dim strSql As String

      ' Build an SQL DELETE statement
      strSql = "DELETE FROM " _
             & "[PosPriceBreak] " _
           & "WHERE " _
             & "[PriceBreakID] = @PriceBreakID"

      ' Set up DB objects
      Using cmdCommand As New SqlCommand(strSql, scConnection, stTransaction)
        ' Set up the DB command
        cmdCommand.CommandTimeout = 30
        cmdCommand.Parameters.AddWithValue("@PriceBreakID", guidPriceBreakID)

        ' Execute command
        cmdCommand.ExecuteNonQuery()
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException( _
          "clsDbPosPriceBreak.Delete: Error deleting data from table ""PosPriceBreak"": " _
              & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Transaction-bound parameter-array delete; all filters are built before the command exists, so
  ''' a bad name throws before anything runs inside the transaction, leaving commit or rollback to
  ''' the caller.
  ''' </summary>
  Friend Shared Sub Delete(ByVal scConnection As SqlConnection, _
                                  ByVal stTransaction As SqlTransaction, _
                                  ByVal ParamArray aspParams() As SqlParameter)
    Try
      Dim strSql As String
      Dim spParam As SqlParameter

      Dim astrFilters As New List(Of String)

      ' Build an SQL DELETE statement
      strSql = "DELETE FROM [PosPriceBreak]"

      ' Add filters for each parameter
      For Each spParam In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          ' This should never happen, but if it does, it'll save us
          ' a lot of debugging time in the future
          Throw New ApplicationException( _
            "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        astrFilters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
      Next

      ' Add the WHERE clause if there are filters
      If astrFilters.Count > 0 Then
        strSql &= " WHERE " & Join(astrFilters.ToArray, " AND ")
      End If

      ' Set up DB objects
      Using cmdCommand As New SqlCommand(strSql, scConnection, stTransaction)
        ' Set up the DB command
        cmdCommand.CommandTimeout = 30
        cmdCommand.Parameters.AddRange(aspParams)
        ' Execute command
        cmdCommand.ExecuteNonQuery()
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException( _
          "clsDbPosPriceBreak.Delete: Error deleting data from table ""PosPriceBreak"": " _
              & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Searches an already-filled table in memory with DataTable.Select instead of SQL, turning each
  ''' parameter into a filter-expression term and returning the first match, or Nothing when none
  ''' match. Only name and value are read, so the same Param helpers used for SQL can be passed.
  ''' With no parameters the filter is empty, Select returns every row, and the table's first row
  ''' comes back.
  ''' </summary>
  Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsDtPosPriceBreak, ByVal ParamArray aspParams() As SqlParameter) As clsDrPosPriceBreak
    Dim astrFilters As New List(Of String)

    Try
      Dim spParam As SqlParameter
      Dim adrRows() As clsDrPosPriceBreak

      ' Add filters for each parameter
      For Each spParam In aspParams

        If Not spParam.ParameterName.StartsWith("@") Then
          ' This should never happen, but if it does, it'll save us
          ' a lot of debugging time in the future
          Throw New ApplicationException( _
            "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If

        ' Strings, Booleans and dates are tested before the general numeric test so each gets its
        ' own literal form; a string is quoted with embedded quotes doubled, e.g. it's becomes
        ' Name = 'it''s'.
        If TypeOf spParam.Value Is String Then
          astrFilters.Add(spParam.ParameterName.Substring(1) & " = '" & CStr(spParam.Value).Replace("'", "''") & "'")
        ElseIf TypeOf spParam.Value Is Boolean Then
          ' CStr of a Boolean gives True or False, which the filter syntax reads as Boolean
          ' literals, e.g. ParamActive(True) yields Active = True.
          astrFilters.Add(spParam.ParameterName.Substring(1) & " = " & CStr(CBool(spParam.Value)))
        ElseIf TypeOf spParam.Value Is Date Then
          ' The invariant culture puts the month first with a 24-hour time inside #...#,
          ' which is the date literal a DataTable filter reads, whatever the user's culture.
          astrFilters.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))
        ElseIf IsNumeric(spParam.Value) Then
          ' The invariant number format keeps '.' as the decimal separator whatever the thread
          ' culture, e.g. 2.5 is written as 2.5, never 2,5.
          astrFilters.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
        ElseIf TypeOf spParam.Value Is Guid Then
          ' Guid.ToString gives the hyphenated 32-digit form, written into the filter as a quoted
          ' literal.
          astrFilters.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString & "'")
        Else
          ' Anything else throws, including the DBNull.Value the nullable Param helpers store for
          ' Nothing; a parameter whose Value is Nothing fails on GetType instead, and both are
          ' wrapped by the Catch below.
          Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType.ToString & "' on field [" & spParam.ParameterName.Substring(1) & "]")
        End If
      Next

      ' The DirectCast to a typed row array succeeds only if the array Select returns is of that
      ' row type; when several rows match, only the first is used.
      adrRows = DirectCast(dtTable.Select(String.Join(" AND ", astrFilters.ToArray)), clsDrPosPriceBreak())

      If adrRows Is Nothing OrElse adrRows.Length = 0 Then
        Return Nothing
      Else
        Return adrRows(0)
      End If
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException( _
          "clsDbPosPriceBreak.LookupDataRowFromTable: Error filtering data in table ""PosPriceBreak"": " _
              & ex.Message, ex)
    End Try
  End Function

  ''' <summary>
  ''' Uses the same filter building as LookupDataRowFromTable, but copies every match into a new
  ''' clsDtPosPriceBreak with ImportRow, which keeps values and row state. The result is a separate
  ''' table, so edits to it do not reach dtTable, and no matches give an empty table rather than
  ''' Nothing.
  ''' </summary>
  Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsDtPosPriceBreak, ByVal ParamArray aspParams() As SqlParameter) As clsDtPosPriceBreak
    Dim astrFilters As New List(Of String)
    Dim spParam As SqlParameter

    Try
      Dim adr As clsDrPosPriceBreak() = Nothing
      Dim dr As clsDrPosPriceBreak
      Dim dt As New clsDtPosPriceBreak

      ' Add filters for each parameter
      For Each spParam In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          ' This should never happen, but if it does, it'll save us
          ' a lot of debugging time in the future
          Throw New ApplicationException( _
            "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If

        If TypeOf spParam.Value Is String Then
          astrFilters.Add(spParam.ParameterName.Substring(1) & " = '" & CStr(spParam.Value).Replace("'", "''") & "'")
        ElseIf TypeOf spParam.Value Is Boolean Then
          astrFilters.Add(spParam.ParameterName.Substring(1) & " = " & CStr(CBool(spParam.Value)))
        ElseIf TypeOf spParam.Value Is Date Then
          ' The seven fraction digits carry the full tick count, so a date matches only when it is
          ' equal to the tick.
          astrFilters.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))
        ElseIf IsNumeric(spParam.Value) Then
          astrFilters.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
        ElseIf TypeOf spParam.Value Is Guid Then
          astrFilters.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString & "'")
        Else
          Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType.ToString & "' on field [" & spParam.ParameterName.Substring(1) & "]")
        End If
      Next

      adr = DirectCast(dtTable.Select(String.Join(" AND ", astrFilters.ToArray)), clsDrPosPriceBreak())
      If Not adr Is Nothing Then
        For Each dr In adr
          ' Each match is copied, not moved; dtTable keeps all of its rows.
          dt.ImportRow(dr)
        Next
      End If
      Return dt
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException( _
          "clsDbPosPriceBreak.LookupDataTableFromTable: Error filtering data in table ""PosPriceBreak"": " _
              & ex.Message, ex)
    End Try
  End Function

  ''' <summary>
  ''' Each Param helper names its parameter '@' plus the column name, which the filter builders
  ''' above strip to find the column, so renaming one breaks every filter built from it.
  ''' </summary>
  Friend Shared Function ParamPriceBreakID(ByVal guidPriceBreakID As System.Guid) As SqlParameter
    Return New SqlParameter With {.ParameterName = "@PriceBreakID", _
          .SqlDbType = SqlDbType.UniqueIdentifier, _
          .Value = guidPriceBreakID}
  End Function

  Friend Shared Function ParamName(ByVal strName As String) As SqlParameter
    Return New SqlParameter With {.ParameterName = "@Name", _
          .SqlDbType = SqlDbType.NVarChar, _
          .Value = strName}
  End Function

  ''' <summary>
  ''' Wraps the escaped text in '%' so FillLikeSort matches it anywhere in Name; the parameter-array
  ''' Delete overloads and both Lookup functions compare with =, where these percent signs are
  ''' literal characters.
  ''' </summary>
  Friend Shared Function LikeParamName(ByVal strName As String) As SqlParameter
    Return New SqlParameter With {.ParameterName = "@Name", _
          .SqlDbType = SqlDbType.NVarChar, _
          .Value = "%" & EscapeLikeWildcards(strName) & "%"}
  End Function

  ''' <summary>
  ''' Nothing becomes DBNull.Value: an SQL filter then compares with NULL, and the Lookup functions
  ''' reject it with their data type error.
  ''' </summary>
  Friend Shared Function ParamCategoryID(ByVal intCategoryID As System.Nullable(Of Integer)) As SqlParameter
    Dim pm As New SqlParameter
    pm.ParameterName = "@CategoryID"
    pm.SqlDbType = SqlDbType.Int
    If intCategoryID Is Nothing Then
      pm.Value = DBNull.Value
    Else
      pm.Value = intCategoryID
    End If
    Return pm
  End Function

  Friend Shared Function ParamTypeID(ByVal intTypeID As System.Nullable(Of Integer)) As SqlParameter
    Dim pm As New SqlParameter
    pm.ParameterName = "@TypeID"
    pm.SqlDbType = SqlDbType.Int
    If intTypeID Is Nothing Then
      pm.Value = DBNull.Value
    Else
      pm.Value = intTypeID
    End If
    Return pm
  End Function

  Friend Shared Function ParamLocationID(ByVal intLocationID As System.Nullable(Of Integer)) As SqlParameter
    Dim pm As New SqlParameter
    pm.ParameterName = "@LocationID"
    pm.SqlDbType = SqlDbType.Int
    If intLocationID Is Nothing Then
      pm.Value = DBNull.Value
    Else
      pm.Value = intLocationID
    End If
    Return pm
  End Function

  ''' <summary>
  ''' Nothing becomes DBNull.Value like the nullable Integer helpers, while an empty string is
  ''' passed on unchanged.
  ''' </summary>
  Friend Shared Function ParamGrade(ByVal strGrade As String) As SqlParameter
    Dim pm As New SqlParameter
    pm.ParameterName = "@Grade"
    pm.SqlDbType = SqlDbType.VarChar
    If strGrade Is Nothing Then
      pm.Value = DBNull.Value
    Else
      pm.Value = strGrade
    End If
    Return pm
  End Function

  Friend Shared Function LikeParamGrade(ByVal strGrade As String) As SqlParameter
    Return New SqlParameter With {.ParameterName = "@Grade", _
          .SqlDbType = SqlDbType.VarChar, _
          .Value = "%" & EscapeLikeWildcards(strGrade) & "%"}
  End Function

  Friend Shared Function ParamPackage(ByVal strPackage As String) As SqlParameter
    Dim pm As New SqlParameter
    pm.ParameterName = "@Package"
    pm.SqlDbType = SqlDbType.VarChar
    If strPackage Is Nothing Then
      pm.Value = DBNull.Value
    Else
      pm.Value = strPackage
    End If
    Return pm
  End Function

  Friend Shared Function LikeParamPackage(ByVal strPackage As String) As SqlParameter
    Return New SqlParameter With {.ParameterName = "@Package", _
          .SqlDbType = SqlDbType.VarChar, _
          .Value = "%" & EscapeLikeWildcards(strPackage) & "%"}
  End Function

  Friend Shared Function ParamShelfSize(ByVal intShelfSize As System.Nullable(Of Integer)) As SqlParameter
    Dim pm As New SqlParameter
    pm.ParameterName = "@ShelfSize"
    pm.SqlDbType = SqlDbType.Int
    If intShelfSize Is Nothing Then
      pm.Value = DBNull.Value
    Else
      pm.Value = intShelfSize
    End If
    Return pm
  End Function

  ''' <summary>
  ''' Typed as DateTime, so the value is sent as that SQL type; a Nothing date becomes DBNull.Value.
  ''' </summary>
  Friend Shared Function ParamStartDate(ByVal dtStartDate As System.Nullable(Of Date)) As SqlParameter
    Dim pm As New SqlParameter
    pm.ParameterName = "@StartDate"
    pm.SqlDbType = SqlDbType.DateTime
    If dtStartDate Is Nothing Then
      pm.Value = DBNull.Value
    Else
      pm.Value = dtStartDate
    End If
    Return pm
  End Function

  Friend Shared Function ParamEndDate(ByVal dtEndDate As System.Nullable(Of Date)) As SqlParameter
    Dim pm As New SqlParameter
    pm.ParameterName = "@EndDate"
    pm.SqlDbType = SqlDbType.DateTime
    If dtEndDate Is Nothing Then
      pm.Value = DBNull.Value
    Else
      pm.Value = dtEndDate
    End If
    Return pm
  End Function

  ''' <summary>
  ''' The value is taken as given, without the Nothing-to-DBNull step the Grade and Package helpers
  ''' use.
  ''' </summary>
  Friend Shared Function ParamAvailableDays(ByVal strAvailableDays As String) As SqlParameter
    Return New SqlParameter With {.ParameterName = "@AvailableDays", _
          .SqlDbType = SqlDbType.VarChar, _
          .Value = strAvailableDays}
  End Function

  Friend Shared Function LikeParamAvailableDays(ByVal strAvailableDays As String) As SqlParameter
    Return New SqlParameter With {.ParameterName = "@AvailableDays", _
          .SqlDbType = SqlDbType.VarChar, _
          .Value = "%" & EscapeLikeWildcards(strAvailableDays) & "%"}
  End Function

  ''' <summary>
  ''' Boolean maps to Bit; in the Lookup functions it becomes Active = True or Active = False.
  ''' </summary>
  Friend Shared Function ParamActive(ByVal blnActive As Boolean) As SqlParameter
    Return New SqlParameter With {.ParameterName = "@Active", _
          .SqlDbType = SqlDbType.Bit, _
          .Value = blnActive}
  End Function

End Class
