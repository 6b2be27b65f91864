' Loads rows of the DeliveryEvent table into a new clsRalbetoDtDeliveryEvent table, a new
' clsRalbetoDsDeliveryEvent dataset, or a dataset the caller supplies, with the same sixteen
' columns in every query. Most loaders run on the caller's connection and transaction, while Fill
' and FillSort open and close their own connection from Connection.RalbetoConnectionString.
' Filters come either from a DeliveryEventID key or from SqlParameter arrays whose names become
' column names in a WHERE clause joined with AND. The Like variants compare string values with
' LIKE instead of =. The Sort variants check the order text against SortListOrBlankPattern before
' OrderByTerm turns it into the ORDER BY tail, and any failure other than a thread abort reaches
' the caller as an ApplicationException wrapping the original error.
Option Strict On
Option Explicit On

Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Collections.Generic
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsRalbetoDbDeliveryEvent
 #Region "Methods"
 #Region "  Public Methods"

 ''' <summary>
 ''' Returns the typed table holding the row whose DeliveryEventID matches, or an empty table when
 ''' no row has that key. The command joins stTransaction, so the read sees changes made earlier in
 ''' that transaction that are not yet committed. stTransaction must belong to scConnection, and it
 ''' may be Nothing only when that connection has no open local transaction.
 ''' </summary>
 Friend Shared Function GetDataTable( _
   ByVal scConnection As SqlConnection, _
   ByVal stTransaction As SqlTransaction, _
   ByVal intDeliveryEventID As Integer) _
 As clsRalbetoDtDeliveryEvent
  ' **
  ' ** Dataset and datatable loaders
  ' **

  Try

   ' define query
   Dim strQuery As String
   ' The key travels as the @DeliveryEventID parameter instead of being spliced into the text, so
   ' the statement text is the same for every key value.
   strQuery = _
    "SELECT [DeliveryEventID], [DeliveryID], [OrderID], [DeliveryAcceptPerson], [DeliveryAcceptSignature], [PaymentType], [PaymentAmount], [DeliveryAcceptTimestamp], [DeliverEmployeeID], [DeliveredCartonCount], [DeliveredHookCount], [HooksUsed], [HooksReturned], [GpsLongitude], [GpsLatitude], [DeviceID] " & _
    "FROM [DeliveryEvent] " & _
    "WHERE [DeliveryEventID] = @DeliveryEventID"

   ' get data
   Using cmdSelect As SqlCommand = New SqlCommand(strQuery, scConnection, stTransaction)
    ' Fifteen seconds, half the SqlCommand default of 30. A query that runs longer raises a
    ' SqlException, which the generic Catch below wraps.
    cmdSelect.CommandTimeout = 15

    ' define parameters
    cmdSelect.Parameters.AddWithValue("@DeliveryEventID", intDeliveryEventID)

    ' execute query
    Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdSelect)
     ' Assigning the function name before Fill makes the new table the return value. If Fill
     ' throws, control leaves through the Catch and no table is returned.
     GetDataTable = New clsRalbetoDtDeliveryEvent()
     ' Result columns are matched to the typed table's columns by name, and the adapter's default
     ' schema action adds any column the table lacks.
     daAdapter.Fill(GetDataTable)
    End Using
   End Using

  Catch e As System.Threading.ThreadAbortException
   ' A bare Throw keeps a thread abort as its own type and stack trace, so the Exception handler
   ' below never wraps it.
   Throw

  Catch e As Exception
   ' The original exception becomes InnerException and its message is appended after the method
   ' prefix. Callers catching ApplicationException can therefore still reach the SqlException or
   ' ArgumentException underneath.
   Throw (New ApplicationException( _
    "clsRalbetoDbDeliveryEvent.GetDataTable: Error retrieving data from table ""DeliveryEvent"": " & e.Message, e))
  End Try

 End Function

 ''' <summary>
 ''' Same single-key read as GetDataTable with an ORDER BY appended. An invalid sort text raises
 ''' ArgumentException inside the Try, so the caller receives it wrapped in an ApplicationException,
 ''' not as an ArgumentException.
 ''' </summary>
 Friend Shared Function GetDataTableSort( _
   ByVal strOrderBy As String, _
   ByVal scConnection As SqlConnection, _
   ByVal stTransaction As SqlTransaction, _
   ByVal intDeliveryEventID As Integer) _
 As clsRalbetoDtDeliveryEvent
  ' **
  ' ** Dataset and datatable loaders
  ' **

  Try

   ' check sort expression
   If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then Throw New ArgumentException("Invalid sort expression: " & strOrderBy)

   ' define query
   Dim strQuery As String
   ' A Nothing strOrderBy skips the pattern check above, because Regex.IsMatch throws on a null
   ' input, and is handed to OrderByTerm as it is. Whatever OrderByTerm returns is concatenated
   ' directly after "ORDER BY ".
   strQuery = _
    "SELECT [DeliveryEventID], [DeliveryID], [OrderID], [DeliveryAcceptPerson], [DeliveryAcceptSignature], [PaymentType], [PaymentAmount], [DeliveryAcceptTimestamp], [DeliverEmployeeID], [DeliveredCartonCount], [DeliveredHookCount], [HooksUsed], [HooksReturned], [GpsLongitude], [GpsLatitude], [DeviceID] " & _
    "FROM [DeliveryEvent] " & _
    "WHERE [DeliveryEventID] = @DeliveryEventID " & _
    "ORDER BY " & OrderByTerm(strOrderBy)

   ' get data
   Using cmdSelect As SqlCommand = New SqlCommand(strQuery, scConnection, stTransaction)
    cmdSelect.CommandTimeout = 15

    ' define parameters
    cmdSelect.Parameters.AddWithValue("@DeliveryEventID", intDeliveryEventID)

    ' execute query
    Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdSelect)
     GetDataTableSort = New clsRalbetoDtDeliveryEvent()
     daAdapter.Fill(GetDataTableSort)
    End Using
   End Using

  Catch e As System.Threading.ThreadAbortException
   Throw

  Catch e As Exception
   Throw (New ApplicationException( _
    "clsRalbetoDbDeliveryEvent.GetDataTable: Error retrieving data from table ""DeliveryEvent"": " & e.Message, e))
  End Try

 End Function

 ''' <summary>
 ''' Reads the whole DeliveryEvent table with no filter into a new typed dataset. The fifteen-second
 ''' timeout covers the entire read, however many rows there are.
 ''' </summary>
 Friend Shared Function GetDataSet( _
   ByVal scConnection As SqlConnection, _
   ByVal stTransaction As SqlTransaction) _
 As clsRalbetoDsDeliveryEvent
  ' **
  ' ** Dataset and datatable loaders
  ' **

  Try

   ' define query
   Dim strQuery As String
   strQuery = _
    "SELECT [DeliveryEventID], [DeliveryID], [OrderID], [DeliveryAcceptPerson], [DeliveryAcceptSignature], [PaymentType], [PaymentAmount], [DeliveryAcceptTimestamp], [DeliverEmployeeID], [DeliveredCartonCount], [DeliveredHookCount], [HooksUsed], [HooksReturned], [GpsLongitude], [GpsLatitude], [DeviceID] " & _
    "FROM [DeliveryEvent]"

   ' get data
   Using cmdSelect As SqlCommand = New SqlCommand(strQuery, scConnection, stTransaction)
    cmdSelect.CommandTimeout = 15

    ' execute query
    Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdSelect)
     GetDataSet = New clsRalbetoDsDeliveryEvent()
     ' The table name argument targets the dataset's DeliveryEvent table. If the typed dataset
     ' defines no table by that name, the adapter creates one; otherwise rows go into the existing
     ' table.
     daAdapter.Fill(GetDataSet, "DeliveryEvent")
    End Using
   End Using

  Catch e As System.Threading.ThreadAbortException
   Throw

  Catch e As Exception
   Throw (New ApplicationException( _
    "clsRalbetoDbDeliveryEvent.GetDataSet: Error retrieving data from table ""DeliveryEvent"": " & e.Message, e))
  End Try

 End Function

 ''' <summary>
 ''' Whole-table read in the order produced by OrderByTerm. The sort check runs before any SQL text
 ''' is built, so a rejected expression never reaches the server.
 ''' </summary>
 Friend Shared Function GetDataSetSort( _
   ByVal strOrderBy As String, _
   ByVal scConnection As SqlConnection, _
   ByVal stTransaction As SqlTransaction) _
 As clsRalbetoDsDeliveryEvent
  ' **
  ' ** Dataset and datatable loaders
  ' **

  Try

   ' check sort expression
   If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then Throw New ArgumentException("Invalid sort expression: " & strOrderBy)

   ' define query
   Dim strQuery As String
   ' With no WHERE clause here, the ORDER BY follows FROM [DeliveryEvent] directly, separated by
   ' the single trailing space.
   strQuery = _
    "SELECT [DeliveryEventID], [DeliveryID], [OrderID], [DeliveryAcceptPerson], [DeliveryAcceptSignature], [PaymentType], [PaymentAmount], [DeliveryAcceptTimestamp], [DeliverEmployeeID], [DeliveredCartonCount], [DeliveredHookCount], [HooksUsed], [HooksReturned], [GpsLongitude], [GpsLatitude], [DeviceID] " & _
    "FROM [DeliveryEvent] " & _
    "ORDER BY " & OrderByTerm(strOrderBy)

   ' get data
   Using cmdSelect As SqlCommand = New SqlCommand(strQuery, scConnection, stTransaction)
    cmdSelect.CommandTimeout = 15

    ' execute query
    Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdSelect)
     GetDataSetSort = New clsRalbetoDsDeliveryEvent()
     daAdapter.Fill(GetDataSetSort, "DeliveryEvent")
    End Using
   End Using

  Catch e As System.Threading.ThreadAbortException
   Throw

  Catch e As Exception
   Throw (New ApplicationException( _
    "clsRalbetoDbDeliveryEvent.GetDataSet: Error retrieving data from table ""DeliveryEvent"": " & e.Message, e))
  End Try

 End Function

 Friend Shared Function GetDataSet( _
   ByVal scConnection As SqlConnection, _
   ByVal stTransaction As SqlTransaction, _
   ByVal ParamArray aspParams() As SqlParameter) _
 As clsRalbetoDsDeliveryEvent
  ' **
  ' ** Dataset and datatable loaders
  ' **

  Try

   ' define query
   Dim strQuery As String
   ' Holds one condition per parameter, in the order the parameters were passed.
   Dim lsWhere As New List(Of String)
   strQuery = _
    "SELECT [DeliveryEventID], [DeliveryID], [OrderID], [DeliveryAcceptPerson], [DeliveryAcceptSignature], [PaymentType], [PaymentAmount], [DeliveryAcceptTimestamp], [DeliverEmployeeID], [DeliveredCartonCount], [DeliveredHookCount], [HooksUsed], [HooksReturned], [GpsLongitude], [GpsLatitude], [DeviceID] " & _
    "FROM [DeliveryEvent]"

   ' run through parameters
   For Each sp As SqlParameter In aspParams
    ' A name without a leading @ stops the load before any SQL runs. The Catch below then wraps
    ' this ApplicationException inside another one.
    If sp.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
    ' Trim strips at signs from both ends, so "@OrderID" yields [OrderID]. The bracketed name must
    ' match a real DeliveryEvent column, or the server reports an invalid column name.
    lsWhere.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
   Next

   ' append where clause
   If lsWhere.Count > 0 Then
    ' Join is the Visual Basic string function, so a single parameter produces no AND.
    strQuery += " WHERE " & Join(lsWhere.ToArray, " AND ")
   End If

   ' get data
   Using cmdSelect As SqlCommand = New SqlCommand(strQuery, scConnection, stTransaction)
    cmdSelect.CommandTimeout = 15

    ' add parameters
    cmdSelect.Parameters.AddRange(aspParams)

    ' execute query
    Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdSelect)
     ' By this point AddRange has attached the caller's own SqlParameter objects to this command.
     ' ADO.NET rejects a parameter that another command's collection already holds, so each call
     ' needs parameter instances not attached elsewhere.
     GetDataSet = New clsRalbetoDsDeliveryEvent()
     daAdapter.Fill(GetDataSet, "DeliveryEvent")
    End Using
   End Using

  Catch e As System.Threading.ThreadAbortException
   Throw

  Catch e As Exception
   Throw (New ApplicationException( _
    "clsRalbetoDbDeliveryEvent.GetDataSet: Error retrieving data from table ""DeliveryEvent"": " & e.Message, e))
  End Try

 End Function

 ''' <summary>
 ''' Filtered read as in the ParamArray GetDataSet, with an ORDER BY added after the WHERE clause.
 ''' strOrderBy comes first because a ParamArray must be the last parameter.
 ''' </summary>
 Friend Shared Function GetDataSetSort( _
   ByVal strOrderBy As String, _
   ByVal scConnection As SqlConnection, _
   ByVal stTransaction As SqlTransaction, _
   ByVal ParamArray aspParams() As SqlParameter) _
 As clsRalbetoDsDeliveryEvent
  ' **
  ' ** Dataset and datatable loaders
  ' **

  Try

   ' check sort expression
   If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then Throw New ArgumentException("Invalid sort expression: " & strOrderBy)

   ' define query
   Dim strQuery As String
   Dim lsWhere As New List(Of String)
   strQuery = _
    "SELECT [DeliveryEventID], [DeliveryID], [OrderID], [DeliveryAcceptPerson], [DeliveryAcceptSignature], [PaymentType], [PaymentAmount], [DeliveryAcceptTimestamp], [DeliverEmployeeID], [DeliveredCartonCount], [DeliveredHookCount], [HooksUsed], [HooksReturned], [GpsLongitude], [GpsLatitude], [DeviceID] " & _
    "FROM [DeliveryEvent]"

   ' run through parameters
   For Each sp As SqlParameter In aspParams
    If sp.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
    lsWhere.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
   Next

   ' append where clause
   If lsWhere.Count > 0 Then
    ' ORDER BY has to follow WHERE, which is why it is appended only after the conditions are
    ' joined.
    strQuery += " WHERE " & Join(lsWhere.ToArray, " AND ")
   End If

   ' append order by
   strQuery += " ORDER BY " & OrderByTerm(strOrderBy)

   ' get data
   Using cmdSelect As SqlCommand = New SqlCommand(strQuery, scConnection, stTransaction)
    cmdSelect.CommandTimeout = 15

    ' add parameters
    cmdSelect.Parameters.AddRange(aspParams)

    ' execute query
    Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdSelect)
     GetDataSetSort = New clsRalbetoDsDeliveryEvent()
     daAdapter.Fill(GetDataSetSort, "DeliveryEvent")
    End Using
   End Using

  Catch e As System.Threading.ThreadAbortException
   Throw

  Catch e As Exception
   Throw (New ApplicationException( _
    "clsRalbetoDbDeliveryEvent.GetDataSet: Error retrieving data from table ""DeliveryEvent"": " & e.Message, e))
  End Try

 End Function

 ''' <summary>
 ''' Filter read in which string-valued parameters are matched with LIKE and all others with =, so
 ''' wildcards inside a string value widen the match.
 ''' </summary>
 Friend Shared Function GetDataSetLike( _
   ByVal scConnection As SqlConnection, _
   ByVal stTransaction As SqlTransaction, _
   ByVal ParamArray aspParams() As SqlParameter) _
 As clsRalbetoDsDeliveryEvent
  ' **
  ' ** Dataset and datatable loaders
  ' **

  Try

   ' define query
   Dim strQuery As String
   Dim lsWhere As New List(Of String)
   strQuery = _
    "SELECT [DeliveryEventID], [DeliveryID], [OrderID], [DeliveryAcceptPerson], [DeliveryAcceptSignature], [PaymentType], [PaymentAmount], [DeliveryAcceptTimestamp], [DeliverEmployeeID], [DeliveredCartonCount], [DeliveredHookCount], [HooksUsed], [HooksReturned], [GpsLongitude], [GpsLatitude], [DeviceID] " & _
    "FROM [DeliveryEvent]"

   ' run through parameters
   For Each sp As SqlParameter In aspParams
    If sp.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
    ' The test uses the runtime type of Value, so Nothing and DBNull.Value are not String and fall
    ' to the = branch. Under the default ANSI_NULLS setting, "= NULL" matches no row.
    If TypeOf sp.Value Is String Then
     ' For example, @DeliveryAcceptPerson with Value "Sm%" gives "[DeliveryAcceptPerson] LIKE
     ' @DeliveryAcceptPerson", which matches every value starting with Sm. A value without %, _ or
     ' [ behaves like an equality test.
     lsWhere.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & sp.ParameterName)
    Else
     ' Numbers, dates and other non-string values keep plain equality. Only Value is inspected
     ' here, not the parameter's declared SqlDbType.
     lsWhere.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
    End If
   Next

   ' append where clause
   If lsWhere.Count > 0 Then
    strQuery += " WHERE " & Join(lsWhere.ToArray, " AND ")
   End If

   ' get data
   Using cmdSelect As SqlCommand = New SqlCommand(strQuery, scConnection, stTransaction)
    cmdSelect.CommandTimeout = 15

    ' add parameters
    cmdSelect.Parameters.AddRange(aspParams)

    ' execute query
    Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdSelect)
     GetDataSetLike = New clsRalbetoDsDeliveryEvent()
     daAdapter.Fill(GetDataSetLike, "DeliveryEvent")
    End Using
   End Using

  Catch e As System.Threading.ThreadAbortException
   Throw

  Catch e As Exception
   Throw (New ApplicationException( _
    "clsRalbetoDbDeliveryEvent.GetDataSet: Error retrieving data from table ""DeliveryEvent"": " & e.Message, e))
  End Try

 End Function

 ''' <summary>
 ''' Combines the LIKE filter with an ORDER BY. The sort check runs first, so a bad expression fails
 ''' before any parameter is examined.
 ''' </summary>
 Friend Shared Function GetDataSetLikeSort( _
   ByVal strOrderBy As String, _
   ByVal scConnection As SqlConnection, _
   ByVal stTransaction As SqlTransaction, _
   ByVal ParamArray aspParams() As SqlParameter) _
 As clsRalbetoDsDeliveryEvent
  ' **
  ' ** Dataset and datatable loaders
  ' **

  Try

   ' check sort expression
   If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then Throw New ArgumentException("Invalid sort expression: " & strOrderBy)

   ' define query
   Dim strQuery As String
   Dim lsWhere As New List(Of String)
   strQuery = _
    "SELECT [DeliveryEventID], [DeliveryID], [OrderID], [DeliveryAcceptPerson], [DeliveryAcceptSignature], [PaymentType], [PaymentAmount], [DeliveryAcceptTimestamp], [DeliverEmployeeID], [DeliveredCartonCount], [DeliveredHookCount], [HooksUsed], [HooksReturned], [GpsLongitude], [GpsLatitude], [DeviceID] " & _
    "FROM [DeliveryEvent]"

   ' run through parameters
   For Each sp As SqlParameter In aspParams
    If sp.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
    ' Same per-value choice as GetDataSetLike: String values get LIKE, and everything else gets =.
    If TypeOf sp.Value Is String Then
     lsWhere.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & sp.ParameterName)
    Else
     lsWhere.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
    End If
   Next

   ' append where clause
   If lsWhere.Count > 0 Then
    strQuery += " WHERE " & Join(lsWhere.ToArray, " AND ")
   End If

   ' append order by
   strQuery += " ORDER BY " & OrderByTerm(strOrderBy)

   ' get data
   Using cmdSelect As SqlCommand = New SqlCommand(strQuery, scConnection, stTransaction)
    cmdSelect.CommandTimeout = 15

    ' add parameters
    cmdSelect.Parameters.AddRange(aspParams)

    ' execute query
    Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdSelect)
     GetDataSetLikeSort = New clsRalbetoDsDeliveryEvent()
     daAdapter.Fill(GetDataSetLikeSort, "DeliveryEvent")
    End Using
   End Using

  Catch e As System.Threading.ThreadAbortException
   Throw

  Catch e As Exception
   Throw (New ApplicationException( _
    "clsRalbetoDbDeliveryEvent.GetDataSet: Error retrieving data from table ""DeliveryEvent"": " & e.Message, e))
  End Try

 End Function

 ''' <summary>
 ''' Single-key read as in GetDataTable, but the row lands in the DeliveryEvent table of a new typed
 ''' dataset, for callers that work with datasets.
 ''' </summary>
 Friend Shared Function GetDataSet( _
   ByVal scConnection As SqlConnection, _
   ByVal stTransaction As SqlTransaction, _
   ByVal intDeliveryEventID As Integer) _
 As clsRalbetoDsDeliveryEvent
  ' **
  ' ** Dataset and datatable loaders
  ' **

  Try

   ' define query
   Dim strQuery As String
   strQuery = _
    "SELECT [DeliveryEventID], [DeliveryID], [OrderID], [DeliveryAcceptPerson], [DeliveryAcceptSignature], [PaymentType], [PaymentAmount], [DeliveryAcceptTimestamp], [DeliverEmployeeID], [DeliveredCartonCount], [DeliveredHookCount], [HooksUsed], [HooksReturned], [GpsLongitude], [GpsLatitude], [DeviceID] " & _
    "FROM [DeliveryEvent] " & _
    "WHERE [DeliveryEventID] = @DeliveryEventID"

   ' get data
   Using cmdSelect As SqlCommand = New SqlCommand(strQuery, scConnection, stTransaction)
    cmdSelect.CommandTimeout = 15

    ' define parameters
    cmdSelect.Parameters.AddWithValue("@DeliveryEventID", intDeliveryEventID)

    ' execute query
    Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdSelect)
     GetDataSet = New clsRalbetoDsDeliveryEvent()
     daAdapter.Fill(GetDataSet, "DeliveryEvent")
    End Using
   End Using

  Catch e As System.Threading.ThreadAbortException
   Throw

  Catch e As Exception
   Throw (New ApplicationException( _
    "clsRalbetoDbDeliveryEvent.GetDataSet: Error retrieving data from table ""DeliveryEvent"": " & e.Message, e))
  End Try

 End Function

 ''' <summary>
 ''' Runs the same statement as the single-key GetDataSet. An unknown key gives an empty
 ''' DeliveryEvent table, and no exception signals the missing record.
 ''' </summary>
 Friend Shared Function GetRecord( _
   ByVal scConnection As SqlConnection, _
   ByVal stTransaction As SqlTransaction, _
   ByVal intDeliveryEventID As Integer) _
 As clsRalbetoDsDeliveryEvent
  ' **
  ' ** Record get
  ' **

  Try

   ' define query
   Dim strQuery As String
   strQuery = _
    "SELECT [DeliveryEventID], [DeliveryID], [OrderID], [DeliveryAcceptPerson], [DeliveryAcceptSignature], [PaymentType], [PaymentAmount], [DeliveryAcceptTimestamp], [DeliverEmployeeID], [DeliveredCartonCount], [DeliveredHookCount], [HooksUsed], [HooksReturned], [GpsLongitude], [GpsLatitude], [DeviceID] " & _
    "FROM [DeliveryEvent] " & _
    "WHERE [DeliveryEventID] = @DeliveryEventID"

   ' get data
   Using cmdSelect As SqlCommand = New SqlCommand(strQuery, scConnection, stTransaction)
    cmdSelect.CommandTimeout = 15

    ' define parameters
    cmdSelect.Parameters.AddWithValue("@DeliveryEventID", intDeliveryEventID)

    ' execute query
    Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdSelect)
     ' Callers look for the record in the table named DeliveryEvent, the name passed to Fill here.
     GetRecord = New clsRalbetoDsDeliveryEvent()
     daAdapter.Fill(GetRecord, "DeliveryEvent")
    End Using
   End Using

  Catch e As System.Threading.ThreadAbortException
   Throw

  Catch e As Exception
   Throw (New ApplicationException( _
    "clsRalbetoDbDeliveryEvent.GetRecord: Error retrieving data from table ""DeliveryEvent"": " & e.Message, e))
  End Try

 End Function

 ''' <summary>
 ''' Conditions are built exactly as in the ParamArray GetDataSet, and every matching row is
 ''' returned. A filter on a non-unique column such as OrderID can therefore yield several rows.
 ''' </summary>
 Friend Shared Function GetRecord( _
   ByVal scConnection As SqlConnection, _
   ByVal stTransaction As SqlTransaction, _
   ByVal ParamArray aspParams() As SqlParameter) _
 As clsRalbetoDsDeliveryEvent
  ' **
  ' ** Record get using field(s) as criterium
  ' **

  Try

   ' define query
   Dim strQuery As String
   Dim lsWhere As New List(Of String)
   strQuery = _
    "SELECT [DeliveryEventID], [DeliveryID], [OrderID], [DeliveryAcceptPerson], [DeliveryAcceptSignature], [PaymentType], [PaymentAmount], [DeliveryAcceptTimestamp], [DeliverEmployeeID], [DeliveredCartonCount], [DeliveredHookCount], [HooksUsed], [HooksReturned], [GpsLongitude], [GpsLatitude], [DeviceID] " & _
    "FROM [DeliveryEvent]"

   ' run through parameters
   For Each sp As SqlParameter In aspParams
    If sp.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
    ' With the single parameter @DeviceID the clause is " WHERE [DeviceID] = @DeviceID". With no
    ' parameters, every row comes back.
    lsWhere.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
   Next

   ' append where clause
   If lsWhere.Count > 0 Then
    strQuery += " WHERE " & Join(lsWhere.ToArray, " AND ")
   End If

   ' get data
   Using cmdSelect As SqlCommand = New SqlCommand(strQuery, scConnection, stTransaction)
    cmdSelect.CommandTimeout = 15

    ' add parameters
    cmdSelect.Parameters.AddRange(aspParams)

    ' execute query
    Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdSelect)
     GetRecord = New clsRalbetoDsDeliveryEvent()
     daAdapter.Fill(GetRecord, "DeliveryEvent")
    End Using
   End Using

  Catch e As System.Threading.ThreadAbortException
   Throw

  Catch e As Exception
   Throw (New ApplicationException( _
    "clsRalbetoDbDeliveryEvent.GetRecord: Error retrieving data from table ""DeliveryEvent"": " & e.Message, e))
  End Try

 End Function

 ''' <summary>
 ''' GetRecord with the LIKE rule of GetDataSetLike applied per parameter value.
 ''' </summary>
 Friend Shared Function GetRecordLike( _
   ByVal scConnection As SqlConnection, _
   ByVal stTransaction As SqlTransaction, _
   ByVal ParamArray aspParams() As SqlParameter) _
 As clsRalbetoDsDeliveryEvent
  ' **
  ' ** Record get using field(s) as criterium
  ' **

  Try

   ' define query
   Dim strQuery As String
   Dim lsWhere As New List(Of String)
   strQuery = _
    "SELECT [DeliveryEventID], [DeliveryID], [OrderID], [DeliveryAcceptPerson], [DeliveryAcceptSignature], [PaymentType], [PaymentAmount], [DeliveryAcceptTimestamp], [DeliverEmployeeID], [DeliveredCartonCount], [DeliveredHookCount], [HooksUsed], [HooksReturned], [GpsLongitude], [GpsLatitude], [DeviceID] " & _
    "FROM [DeliveryEvent]"

   ' run through parameters
   For Each sp As SqlParameter In aspParams
    If sp.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
    ' For example, "@PaymentType" with Value "C%" and "@DeliverEmployeeID" with Value 7 yield
    ' "[PaymentType] LIKE @PaymentType AND [DeliverEmployeeID] = @DeliverEmployeeID".
    If TypeOf sp.Value Is String Then
     lsWhere.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & sp.ParameterName)
    Else
     lsWhere.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
    End If
   Next

   ' append where clause
   If lsWhere.Count > 0 Then
    strQuery += " WHERE " & Join(lsWhere.ToArray, " AND ")
   End If

   ' get data
   Using cmdSelect As SqlCommand = New SqlCommand(strQuery, scConnection, stTransaction)
    cmdSelect.CommandTimeout = 15

    ' add parameters
    cmdSelect.Parameters.AddRange(aspParams)

    ' execute query
    Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdSelect)
     GetRecordLike = New clsRalbetoDsDeliveryEvent()
     daAdapter.Fill(GetRecordLike, "DeliveryEvent")
    End Using
   End Using

  Catch e As System.Threading.ThreadAbortException
   Throw

  Catch e As Exception
   Throw (New ApplicationException( _
    "clsRalbetoDbDeliveryEvent.GetRecord: Error retrieving data from table ""DeliveryEvent"": " & e.Message, e))
  End Try

 End Function

 ''' <summary>
 ''' Opens its own connection from Connection.RalbetoConnectionString, so this load never runs inside a
 ''' caller's transaction. The caller keeps ownership of the dataset.
 ''' </summary>
 Friend Shared Sub Fill( _
   ByVal dsDataSet As DataSet)
  ' **
  ' ** Dataset and datatable loaders
  ' **

  Try

   ' define query
   Dim strQuery As String
   ' No filter: every row of the table is added to the caller's dataset.
   strQuery = _
    "SELECT [DeliveryEventID], [DeliveryID], [OrderID], [DeliveryAcceptPerson], [DeliveryAcceptSignature], [PaymentType], [PaymentAmount], [DeliveryAcceptTimestamp], [DeliverEmployeeID], [DeliveredCartonCount], [DeliveredHookCount], [HooksUsed], [HooksReturned], [GpsLongitude], [GpsLatitude], [DeviceID] " & _
    "FROM [DeliveryEvent]"

   ' open connection to database
   Using cnDatabase As SqlConnection = New SqlConnection(Connection.RalbetoConnectionString)
    ' The new connection must be opened explicitly. The Using block closes it even when Fill
    ' throws, so the explicit Close further down runs only on success.
    cnDatabase.Open()

    ' get data
    Using cmdSelect As SqlCommand = New SqlCommand(strQuery, cnDatabase)
     cmdSelect.CommandTimeout = 15

     ' execute query
     Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdSelect)
      ' Rows are added to dsDataSet's DeliveryEvent table, which the adapter creates if it is
      ' missing. Rows already there stay, so a second call appends the table again, unless that
      ' table has a primary key, in which case rows with matching keys are refreshed in place.
      daAdapter.Fill(dsDataSet, "DeliveryEvent")
     End Using
    End Using

    ' close connection
    cnDatabase.Close()
   End Using

  Catch e As System.Threading.ThreadAbortException
   Throw

  Catch e As Exception
   Throw (New ApplicationException( _
    "clsRalbetoDbDeliveryEvent.Fill: Error retrieving data from table ""DeliveryEvent"": " & e.Message, e))
  End Try

 End Sub

 ''' <summary>
 ''' Same as Fill with an ordering. Here strOrderBy is the second argument, unlike the transaction
 ''' loaders, where it comes first.
 ''' </summary>
 Friend Shared Sub FillSort( _
   ByVal dsDataSet As DataSet, _
   ByVal strOrderBy As String)
  ' **
  ' ** Dataset and datatable loaders
  ' **

  Try

   ' check sort expression
   If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then Throw New ArgumentException("Invalid sort expression: " & strOrderBy)

   ' define query
   Dim strQuery As String
   ' The sort check above runs before the connection is opened, so a rejected expression costs no
   ' database round trip.
   strQuery = _
    "SELECT [DeliveryEventID], [DeliveryID], [OrderID], [DeliveryAcceptPerson], [DeliveryAcceptSignature], [PaymentType], [PaymentAmount], [DeliveryAcceptTimestamp], [DeliverEmployeeID], [DeliveredCartonCount], [DeliveredHookCount], [HooksUsed], [HooksReturned], [GpsLongitude], [GpsLatitude], [DeviceID] " & _
    "FROM [DeliveryEvent] " & _
    "ORDER BY " & OrderByTerm(strOrderBy)

   ' open connection to database
   Using cnDatabase As SqlConnection = New SqlConnection(Connection.RalbetoConnectionString)
    cnDatabase.Open()

    ' get data
    Using cmdSelect As SqlCommand = New SqlCommand(strQuery, cnDatabase)
     cmdSelect.CommandTimeout = 15

     ' execute query
     Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdSelect)
      ' The adapter adds rows in the order the server returns them. A caller walking Rows
      ' therefore sees them sorted only if the table was empty beforehand.
      daAdapter.Fill(dsDataSet, "DeliveryEvent")
     End Using
    End Using

    ' close connection
    cnDatabase.Close()
   End Using

  Catch e As System.Threading.ThreadAbortException
   Throw

  Catch e As Exception
   Throw (New ApplicationException( _
    "clsRalbetoDbDeliveryEvent.Fill: Error retrieving data from table ""DeliveryEvent"": " & e.Message, e))
  End Try

 End Sub

 #End Region
 #End Region

End Class
