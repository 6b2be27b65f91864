Option Strict On
Option Explicit On

Imports System.Data.SqlClient
Imports System.Threading
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbTransactionState

  ' **********************************************************************************************
  '   GetDataSet:               Returns a DataSet object from the database based on all Parameters
  '
  '   Parameters:               scConnection      Open SqlConnection object (Required)
  '                             stTransaction     SqlTransaction object (Can be Nothing)
  '                             aspParams         Optional array of SqlParameter objects used to filter the result
  '
  '   Returns:                  clsDsTransactionState        New clsDsTransactionState DataSet object
  '
  '   Notes:                    The returned DataSet will contain a DataTable named "TransactionState". Returns all records for the
  '                             table if no parameters are passed to the function
  ' **********************************************************************************************
  Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
                                        ByVal ParamArray aspParams() As SqlParameter) As clsDsTransactionState

    Try

      Dim astrParameters As New Generic.List(Of String)     ' List of Parameters used to generate the WHERE statement
      Dim strSql As String                                  ' SQL statement used to fill the DataSet
      Dim spParam As SqlParameter                           ' Each SqlParameter in aspParams

      ' Start to build the SQL statement
      strSql = "SELECT [fldTransactionStateID], [fldTransactionStateDescription], [fldTransactionStateActive] FROM [TransactionState]"

      ' Add any query parameters to the WHERE statement
      For Each spParam In aspParams
        ' Names are checked before any SQL runs, and one bad name aborts the whole call. The catch
        ' below wraps this exception in another ApplicationException. A Nothing element in
        ' aspParams fails at this line with a NullReferenceException, which is wrapped the same
        ' way.
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        Else
          ' The column name is taken from the parameter name: all leading and trailing '@'
          ' characters are trimmed and the rest is put in brackets. So
          ' "@fldTransactionStateActive" becomes "[fldTransactionStateActive] =
          ' @fldTransactionStateActive". A parameter name must therefore be a TransactionState
          ' column name with an '@' in front, or the server reports an invalid column.
          astrParameters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
        End If
      Next spParam
      ' When the ParamArray is empty, no WHERE clause is added and every row of the table is
      ' returned.
      If astrParameters.Count > 0 Then
        ' The conditions are joined with AND, so each extra parameter narrows the result. For
        ' example, two parameters give "WHERE [fldA] = @fldA AND [fldB] = @fldB". These methods
        ' cannot express OR.
        strSql &= " WHERE " & Join(astrParameters.ToArray, " AND ")
      End If

      ' stTransaction ties the command to the caller's transaction and must belong to
      ' scConnection. If scConnection has a pending local transaction, it must be passed here or
      ' SqlClient refuses to run the command. Nothing is allowed when no transaction is open. The
      ' caller keeps ownership of the connection. If it is closed, the adapter's Fill opens it for
      ' the call and closes it again.
      Using cmdToExecute As New SqlCommand(strSql, scConnection, stTransaction)

        ' The timeout is in seconds. After 30 seconds the query is abandoned with a SqlException,
        ' which the catch below wraps like any other error.
        cmdToExecute.CommandTimeout = 30

        ' Attatch the paramaters for the SQL statement
        cmdToExecute.Parameters.AddRange(aspParams)

        ' AddRange has attached the caller's SqlParameter objects to this command's collection. A
        ' SqlParameter can belong to only one collection, and disposing the command does not
        ' detach it. Passing the same objects to a later call therefore throws, so build new
        ' parameters for each call.
        Using daTemp As New SqlDataAdapter(cmdToExecute)

          ' Each call builds a new typed DataSet, and Fill loads the rows into its
          ' "TransactionState" table. If Fill throws, the catch rethrows, so a partly filled
          ' DataSet never reaches the caller.
          GetDataSet = New clsDsTransactionState
          daTemp.Fill(GetDataSet, "TransactionState")

        End Using

      End Using

    Catch odEx As ThreadAbortException

      ' ThreadAbortException is caught first and rethrown with a plain Throw. This keeps its type
      ' and stack trace, so it is not turned into the ApplicationException below.
      Throw

    Catch ex As Exception

      ' Every other failure becomes an ApplicationException, including a bad parameter name, a
      ' rejected sort string and SQL errors. The message starts with a method prefix, and
      ' InnerException holds the original exception.
      Throw New ApplicationException("clsDbTransactionState.GetDataSet: Error retrieving data from table ""TransactionState"": " & ex.Message, ex)

    End Try

  End Function

  ' **********************************************************************************************
  '   GetDataSetSort:           Returns a DataSet object from the database based on all Parameters
  '                             and sorted output
  '
  '   Parameters:               strOrderBy        Comma delimited string for sorting
  '                             scConnection      Open SqlConnection object (Required)
  '                             stTransaction     SqlTransaction object (Can be Nothing)
  '                             aspParams         Optional array of SqlParameter objects used to filter the result
  '
  '   Returns:                  clsDsTransactionState        New clsDsTransactionState DataSet object
  '
  '   Notes:                    The returned DataSet will contain a DataTable named "TransactionState". Returns all records for the
  '                             table if no parameters are passed to the function
  ' **********************************************************************************************
  Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
                                        ByVal ParamArray aspParams() As SqlParameter) As clsDsTransactionState

    Try

      Dim astrParameters As New Generic.List(Of String)     ' List of Parameters used to generate the WHERE statement
      Dim strSql As String                                  ' SQL statement used to fill the DataSet
      Dim spParam As SqlParameter                           ' Each SqlParameter in aspParams

      ' Start to build the SQL statement
      strSql = "SELECT [fldTransactionStateID], [fldTransactionStateDescription], [fldTransactionStateActive] FROM [TransactionState]"

      ' Add any query parameters to the WHERE statement
      For Each spParam In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        Else
          astrParameters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
        End If
      Next spParam
      ' The filter rules match GetDataSet. The ORDER BY appended next always follows the WHERE
      ' clause, so strOrderBy must be non-empty and must pass CheckTransactionStateOrderBy.
      If astrParameters.Count > 0 Then
        strSql &= " WHERE " & Join(astrParameters.ToArray, " AND ")
      End If

      ' Add the optional ORDER BY sort
      strSql &= " ORDER BY " & CheckTransactionStateOrderBy(strOrderBy)

      Using cmdToExecute As New SqlCommand(strSql, scConnection, stTransaction)

        cmdToExecute.CommandTimeout = 30

        ' Attatch the paramaters for the SQL statement
        cmdToExecute.Parameters.AddRange(aspParams)

        Using daTemp As New SqlDataAdapter(cmdToExecute)

          GetDataSetSort = New clsDsTransactionState
          daTemp.Fill(GetDataSetSort, "TransactionState")

        End Using

      End Using

    Catch odEx As ThreadAbortException

      Throw

    Catch ex As Exception

      Throw New ApplicationException("clsDbTransactionState.GetDataSet: Error retrieving data from table ""TransactionState"": " & ex.Message, ex)

    End Try

  End Function

  ' **********************************************************************************************
  '   GetDataSetLike:           Returns a DataSet object from the database based on all Parameters
  '                             using LIKE semantics for string comparisons
  '
  '   Parameters:               scConnection      Open SqlConnection object (Required)
  '                             stTransaction     SqlTransaction object (Can be Nothing)
  '                             aspParams         Optional array of SqlParameter objects used to filter the result
  '
  '   Returns:                  clsDsTransactionState        New clsDsTransactionState DataSet object
  '
  '   Notes:                    The returned DataSet will contain a DataTable named "TransactionState". Returns all records for the
  '                             table if no parameters are passed to the function
  '                             String comparisons in the WHERE statement will be performed with LIKE semantics
  ' **********************************************************************************************
  Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
                                        ByVal ParamArray aspParams() As SqlParameter) As clsDsTransactionState

    Try

      Dim astrParameters As New Generic.List(Of String)     ' List of Parameters used to generate the WHERE statement
      Dim strSql As String                                  ' SQL statement used to fill the DataSet
      Dim spParam As SqlParameter                           ' Each SqlParameter in aspParams

      ' Start to build the SQL statement
      strSql = "SELECT [fldTransactionStateID], [fldTransactionStateDescription], [fldTransactionStateActive] FROM [TransactionState]"

      ' Add any query parameters to the WHERE statement
      For Each spParam In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        Else
          ' The choice between LIKE and "=" depends only on the run-time type of Value; the
          ' parameter's SqlDbType plays no part. DBNull, Nothing and every non-String value use
          ' "=". The caller supplies any % or _ wildcards, so "Run%" matches descriptions starting
          ' with "Run". Without wildcards LIKE behaves like an exact match, but a literal % or _
          ' in the value still acts as a wildcard.
          If TypeOf spParam.Value Is String Then
            astrParameters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
          Else
            astrParameters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
          End If
        End If
      Next spParam
      If astrParameters.Count > 0 Then
        strSql &= " WHERE " & Join(astrParameters.ToArray, " AND ")
      End If

      Using cmdToExecute As New SqlCommand(strSql, scConnection, stTransaction)

        cmdToExecute.CommandTimeout = 30

        ' Attatch the paramaters for the SQL statement
        cmdToExecute.Parameters.AddRange(aspParams)

        Using daTemp As New SqlDataAdapter(cmdToExecute)

          GetDataSetLike = New clsDsTransactionState
          daTemp.Fill(GetDataSetLike, "TransactionState")

        End Using

      End Using

    Catch odEx As ThreadAbortException

      Throw

    Catch ex As Exception

      Throw New ApplicationException("clsDbTransactionState.GetDataSet: Error retrieving data from table ""TransactionState"": " & ex.Message, ex)

    End Try

  End Function

  ' **********************************************************************************************
  '   GetDataSetLikeSort:       Returns a DataSet object from the database based on all Parameters
  '                             using LIKE semantics for string comparisons and sorted output
  '
  '   Parameters:               strOrderBy        Comma delimited string for sorting
  '                             scConnection      Open SqlConnection object (Required)
  '                             stTransaction     SqlTransaction object (Can be Nothing)
  '                             aspParams         Optional array of SqlParameter objects used to filter the result
  '
  '   Returns:                  clsDsTransactionState        New clsDsTransactionState DataSet object
  '
  '   Notes:                    The returned DataSet will contain a DataTable named "TransactionState". Returns all records for the
  '                             table if no parameters are passed to the function
  '                             String comparisons in the WHERE statement will be performed with LIKE semantics
  ' **********************************************************************************************
  Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
                                        ByVal ParamArray aspParams() As SqlParameter) As clsDsTransactionState

    Try

      Dim astrParameters As New Generic.List(Of String)     ' List of Parameters used to generate the WHERE statement
      Dim strSql As String                                  ' SQL statement used to fill the DataSet
      Dim spParam As SqlParameter                           ' Each SqlParameter in aspParams

      ' Start to build the SQL statement
      strSql = "SELECT [fldTransactionStateID], [fldTransactionStateDescription], [fldTransactionStateActive] FROM [TransactionState]"

      ' Add any query parameters to the WHERE statement
      For Each spParam In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        Else
          ' The operator rule matches GetDataSetLike: LIKE for String values, "=" for anything
          ' else. The sort string is checked after the WHERE clause is built.
          If TypeOf spParam.Value Is String Then
            astrParameters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
          Else
            astrParameters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
          End If
        End If
      Next spParam
      If astrParameters.Count > 0 Then
        strSql &= " WHERE " & Join(astrParameters.ToArray, " AND ")
      End If

      ' Add the optional ORDER BY sort
      strSql &= " ORDER BY " & CheckTransactionStateOrderBy(strOrderBy)

      Using cmdToExecute As New SqlCommand(strSql, scConnection, stTransaction)

        cmdToExecute.CommandTimeout = 30

        ' Attatch the paramaters for the SQL statement
        cmdToExecute.Parameters.AddRange(aspParams)

        Using daTemp As New SqlDataAdapter(cmdToExecute)

          GetDataSetLikeSort = New clsDsTransactionState
          daTemp.Fill(GetDataSetLikeSort, "TransactionState")

        End Using

      End Using

    Catch odEx As ThreadAbortException

      Throw

    Catch ex As Exception

      Throw New ApplicationException("clsDbTransactionState.GetDataSet: Error retrieving data from table ""TransactionState"": " & ex.Message, ex)

    End Try

  End Function

  ' **********************************************************************************************
  '   GetDataSet:                 Returns a DataSet containing a single record from the database
  '                               based on the primary key values
  '
  '   Parameters:                 scConnection              Open SqlConnection object (Required)
  '                               stTransaction             SqlTransaction object (Can be Nothing)
  '                               lngfldTransactionStateID      As Long
  '
  '   Returns:                    clsDsTransactionState              New clsDsTransactionState DataSet object
  '
  '   Notes:                      The returned DataSet will contain a DataTable named "TransactionState"
  ' **********************************************************************************************
  Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
                            ByVal lngfldTransactionStateID As Long) As clsDsTransactionState

    Try

      ' Only the ID is filtered on. An ID with no row gives an empty result rather than an error
      ' or Nothing.
      Dim strSql As String = "SELECT [fldTransactionStateID], [fldTransactionStateDescription], [fldTransactionStateActive] FROM [TransactionState] WHERE [fldTransactionStateID] = @fldTransactionStateID"

      Using cmdToExecute As New SqlCommand(strSql, scConnection, stTransaction)

        cmdToExecute.CommandTimeout = 30

        ' Because the value is a Long, AddWithValue infers SqlDbType.BigInt for the parameter.
        cmdToExecute.Parameters.AddWithValue("@fldTransactionStateID", lngfldTransactionStateID)

        Using daTemp As New SqlDataAdapter(cmdToExecute)

          GetDataSet = New clsDsTransactionState
          daTemp.Fill(GetDataSet, "TransactionState")

        End Using

      End Using

    Catch odEx As ThreadAbortException

      Throw

    Catch ex As Exception

      Throw New ApplicationException("clsDbTransactionState.GetDataSet: Error retrieving data from table ""TransactionState"": " & ex.Message, ex)

    End Try

  End Function

  ' **********************************************************************************************
  '   GetRecord:              Returns a DataSet containing a single record from the database
  '                           based on the primary key values
  '
  '   Parameters:             scConnection              An Open SqlConnection object (Required)
  '                           stTransaction             SqlTransaction object (Can be Nothing)
  '                           lngfldTransactionStateID      As Long
  '
  '   Returns:                clsDsTransactionState              New clsDsTransactionState DataSet object
  '
  '   Notes:                  The returned DataSet will contain a DataTable named "TransactionState"
  ' **********************************************************************************************
  Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
                            ByVal lngfldTransactionStateID As Long) As clsDsTransactionState

    Try

      ' This runs the same statement and parameter as the ID overload of GetDataSet, so both
      ' return the same rows.
      Dim strSql As String = "SELECT [fldTransactionStateID], [fldTransactionStateDescription], [fldTransactionStateActive] FROM [TransactionState] WHERE [fldTransactionStateID] = @fldTransactionStateID"

      Using cmdToExecute As New SqlCommand(strSql, scConnection, stTransaction)

        cmdToExecute.CommandTimeout = 30

        cmdToExecute.Parameters.AddWithValue("@fldTransactionStateID", lngfldTransactionStateID)

        Using datTemp As New SqlDataAdapter(cmdToExecute)

          GetRecord = New clsDsTransactionState
          datTemp.Fill(GetRecord, "TransactionState")

        End Using

      End Using

    Catch odEx As ThreadAbortException

      Throw

    Catch ex As Exception

      Throw New ApplicationException("clsDbTransactionState.GetRecord: Error retrieving data from table ""TransactionState"": " & ex.Message, ex)

    End Try

  End Function

  ' **********************************************************************************************
  '   GetRecord:              Returns a DataSet containing a single record from the database
  '
  '   Parameters:             scConnection      Open SqlConnection object (Required)
  '                           stTransaction     SqlTransaction object (Can be Nothing)
  '                           aspParams         Optional array of SqlParameter objects used to filter the result
  '
  '   Returns:                clsDsTransactionState        New clsDsTransactionState DataSet object
  '
  '   Notes:                    The returned DataSet will contain a DataTable named "TransactionState". Returns all records for the
  '                             table if no parameters are passed to the function
  ' **********************************************************************************************
  Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
                                        ByVal ParamArray aspParams() As SqlParameter) As clsDsTransactionState

    Try

      Dim astrParameters As New Generic.List(Of String)     ' List of Parameters used to generate the WHERE statement
      Dim strSql As String                                  ' SQL statement used to fill the DataSet
      Dim spParam As SqlParameter                           ' Each SqlParameter in aspParams

      ' Start to build the SQL statement
      strSql = "SELECT [fldTransactionStateID], [fldTransactionStateDescription], [fldTransactionStateActive] FROM [TransactionState]"

      ' Add any query parameters to the WHERE statement
      For Each spParam In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        Else
          astrParameters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
        End If
      Next spParam
      ' Every row matching all the parameters is returned, and nothing here limits the result to
      ' one row. With no parameters the whole table comes back.
      If astrParameters.Count > 0 Then
        strSql &= " WHERE " & Join(astrParameters.ToArray, " AND ")
      End If

      Using cmdToExecute As New SqlCommand(strSql, scConnection, stTransaction)

        cmdToExecute.CommandTimeout = 30

        ' Attatch the paramaters for the SQL statement
        cmdToExecute.Parameters.AddRange(aspParams)

        Using daTemp As New SqlDataAdapter(cmdToExecute)

          GetRecord = New clsDsTransactionState
          daTemp.Fill(GetRecord, "TransactionState")

        End Using

      End Using

    Catch odEx As ThreadAbortException

      Throw

    Catch ex As Exception

      Throw New ApplicationException("clsDbTransactionState.GetRecord: Error retrieving data from table ""TransactionState"": " & ex.Message, ex)

    End Try

  End Function

  ' **********************************************************************************************
  '   GetRecordLike:          Returns a DataSet containing a single record from the database
  '                           using LIKE semantics for string comparisons
  '
  '   Parameters:             scConnection      Open SqlConnection object (Required)
  '                           stTransaction     SqlTransaction object (Can be Nothing)
  '                           aspParams         Optional array of SqlParameter objects used to filter the result
  '
  '   Returns:                clsDsTransactionState        New clsDsTransactionState DataSet object
  '
  '   Notes:                  The returned DataSet will contain a DataTable named "TransactionState". Returns all records for the
  '                           table if no parameters are passed to the function
  '                           String comparisons in the WHERE statement will be performed with LIKE semantics
  ' **********************************************************************************************
  Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
                                              ByVal ParamArray aspParams() As SqlParameter) As clsDsTransactionState
    Try

      Dim astrParameters As New Generic.List(Of String)     ' List of Parameters used to generate the WHERE statement
      Dim strSql As String                                  ' SQL statement used to fill the DataSet
      Dim spParam As SqlParameter                           ' Each SqlParameter in aspParams

      ' Start to build the SQL statement
      strSql = "SELECT [fldTransactionStateID], [fldTransactionStateDescription], [fldTransactionStateActive] FROM [TransactionState]"

      ' Add any query parameters to the WHERE statement
      For Each spParam In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        Else
          ' String values use LIKE and all others use "=". Any number of rows can match.
          If TypeOf spParam.Value Is String Then
            astrParameters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
          Else
            astrParameters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
          End If
        End If
      Next spParam
      If astrParameters.Count > 0 Then
        strSql &= " WHERE " & Join(astrParameters.ToArray, " AND ")
      End If

      Using cmdToExecute As New SqlCommand(strSql, scConnection, stTransaction)

        cmdToExecute.CommandTimeout = 30

        ' Attatch the paramaters for the SQL statement
        cmdToExecute.Parameters.AddRange(aspParams)

        Using daTemp As New SqlDataAdapter(cmdToExecute)

          GetRecordLike = New clsDsTransactionState
          daTemp.Fill(GetRecordLike, "TransactionState")

        End Using

      End Using

    Catch odEx As ThreadAbortException

      Throw

    Catch ex As Exception

      Throw New ApplicationException("clsDbTransactionState.GetRecord: Error retrieving data from table ""TransactionState"": " & ex.Message, ex)

    End Try

  End Function

  ' **********************************************************************************************
  '   Fill:                       Fills an existing DataSet object with all records of the table
  '
  '   Parameters:                 dsDataSet                 A DataSet object
  '
  '   Returns:                    Nothing
  '
  '   Notes:                      The supplied DataSet will contain a DataTable named "TransactionState"
  ' **********************************************************************************************
  Friend Shared Sub Fill(ByVal dsDataSet As DataSet)

    Try

      Dim strSql As String = "SELECT [fldTransactionStateID], [fldTransactionStateDescription], [fldTransactionStateActive] FROM [TransactionState]"

      ' This method opens its own connection from modGlobals.Connection.PcsConnectionString. It
      ' therefore runs outside any transaction the caller holds and cannot join one. The Using
      ' block disposes the connection even when Fill throws.
      Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)

        scConnection.Open()

        Using cmdTemp As New SqlCommand(strSql, scConnection)

          cmdTemp.CommandTimeout = 30

          Using datTemp As New SqlDataAdapter(cmdTemp)

            ' Rows go into the DataSet's existing "TransactionState" table, or into a new table of
            ' that name. Nothing is cleared first. If that table has no primary key, repeated
            ' calls add duplicate rows; with a primary key, rows with a matching key are updated
            ' in place.
            datTemp.Fill(dsDataSet, "TransactionState")

          End Using

        End Using

        scConnection.Close()

      End Using

    Catch odEx As ThreadAbortException

      Throw

    Catch ex As Exception

      Throw New ApplicationException("clsDbTransactionState.Fill: Error retrieving data from table ""TransactionState"": " & ex.Message, ex)

    End Try

  End Sub

  ' **********************************************************************************************
  '   FillSort:               Fills an existing DataSet with all records and sorted output
  '
  '   Parameters:               dsDataSet         An existing DataSet object
  '                             strOrderBy        Comma delimited string for sorting
  '
  '   Returns:                  Nothing
  '
  '   Notes:                    The supplied DataSet will contain a DataTable named "TransactionState"
  ' **********************************************************************************************
  Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String)

    Dim strSql As String                                  ' SQL statement used to fill the DataSet

    Try
      ' The sort string is validated before the connection opens, so an empty or invalid string
      ' fails without touching the database. Nothing leaves the rows unsorted.
      strSql = "SELECT [fldTransactionStateID], [fldTransactionStateDescription], [fldTransactionStateActive] FROM [TransactionState] ORDER BY " & CheckTransactionStateOrderBy(strOrderBy)

      Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)

        scConnection.Open()

        Using cmdTemp As New SqlCommand(strSql, scConnection)

          cmdTemp.CommandTimeout = 30

          Using datTemp As New SqlDataAdapter(cmdTemp)

            datTemp.Fill(dsDataSet, "TransactionState")

          End Using

        End Using

        scConnection.Close()

      End Using

    Catch odEx As ThreadAbortException

      Throw

    Catch ex As Exception

      Throw New ApplicationException("clsDbTransactionState.Fill: Error retrieving data from table ""TransactionState"": " & ex.Message, ex)

    End Try

  End Sub

  ' **********************************************************************************************
  '   Fill:                       Fills an existing DataSet object with an array of Parameters
  '
  '   Parameters:                 dsDataSet         An existing DataSet object
  '                               aspParams         Optional array of SqlParameter objects used to filter the result
  '
  '   Returns:                    Nothing
  '
  '   Notes:                      The supplied DataSet will contain a DataTable named "TransactionState"
  ' **********************************************************************************************
  Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)

    Dim astrParameters As New Generic.List(Of String)       ' List of Parameters used to generate the WHERE statement
    Dim strSql As String                                    ' SQL statement used to fill the DataSet
    Dim spParam As SqlParameter                             ' Each SqlParameter in aspParams

    Try

      ' Start to build the SQL statement
      strSql = "SELECT [fldTransactionStateID], [fldTransactionStateDescription], [fldTransactionStateActive] FROM [TransactionState]"

      ' Add any query parameters to the WHERE statement
      For Each spParam In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        Else
          astrParameters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
        End If
      Next spParam
      If astrParameters.Count > 0 Then
        strSql &= " WHERE " & Join(astrParameters.ToArray, " AND ")
      End If

      ' The WHERE rules match GetDataSet, but the command runs on its own connection with no
      ' transaction. Rows are added to the caller's table as in Fill.
      Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)

        scConnection.Open()

        Using cmdTemp As New SqlCommand(strSql, scConnection)

          cmdTemp.CommandTimeout = 30

          ' Attatch the paramaters for the SQL statement
          cmdTemp.Parameters.AddRange(aspParams)

          ' The one-collection rule applies here too: the same SqlParameter objects cannot be
          ' passed to a second call.
          Using datTemp As New SqlDataAdapter(cmdTemp)

            datTemp.Fill(dsDataSet, "TransactionState")

          End Using

        End Using

        scConnection.Close()

      End Using

    Catch odEx As ThreadAbortException

      Throw

    Catch ex As Exception

      Throw New ApplicationException("clsDbTransactionState.Fill: Error retrieving data from table ""TransactionState"": " & ex.Message, ex)

    End Try

  End Sub

  ' **********************************************************************************************
  '   FillSort:               Fills an existing DataSet with an array of Parameters and sorted output
  '
  '   Parameters:               dsDataSet         An existing DataSet object
  '                             strOrderBy        Comma delimited string for sorting
  '                             aspParams         Optional array of SqlParameter objects used to filter the result
  '
  '   Returns:                  Nothing
  '
  '   Notes:                    The supplied DataSet will contain a DataTable named "TransactionState"
  ' **********************************************************************************************
  Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)

    Dim astrParameters As New Generic.List(Of String)       ' List of Parameters used to generate the WHERE statement
    Dim strSql As String                                    ' SQL statement used to fill the DataSet
    Dim spParam As SqlParameter                             ' Each SqlParameter in aspParams

    Try

      ' Start to build the SQL statement
      strSql = "SELECT [fldTransactionStateID], [fldTransactionStateDescription], [fldTransactionStateActive] FROM [TransactionState]"

      ' Add any query parameters to the WHERE statement
      For Each spParam In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        Else
          astrParameters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
        End If
      Next spParam
      If astrParameters.Count > 0 Then
        strSql &= " WHERE " & Join(astrParameters.ToArray, " AND ")
      End If

      ' Add the optional ORDER BY sort
      strSql &= " ORDER BY " & CheckTransactionStateOrderBy(strOrderBy)

      ' The sort string is appended after the WHERE clause and checked before the connection
      ' opens. Rows are added to the caller's table without clearing it.
      Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)

        scConnection.Open()

        Using cmdTemp As New SqlCommand(strSql, scConnection)

          cmdTemp.CommandTimeout = 30

          ' Attatch the paramaters for the SQL statement
          cmdTemp.Parameters.AddRange(aspParams)

          Using datTemp As New SqlDataAdapter(cmdTemp)

            datTemp.Fill(dsDataSet, "TransactionState")

          End Using

        End Using

        scConnection.Close()

      End Using

    Catch odEx As ThreadAbortException

      Throw

    Catch ex As Exception

      Throw New ApplicationException("clsDbTransactionState.Fill: Error retrieving data from table ""TransactionState"": " & ex.Message, ex)

    End Try

  End Sub

  ' **********************************************************************************************
  '   FillLike:               Fills an existing DataSet with an array of Parameters
  '                           using LIKE semantics for string comparisons
  '
  '   Parameters:               dsDataSet         An existing DataSet object
  '                             aspParams         Optional array of SqlParameter objects used to filter the result
  '
  '   Returns:                  Nothing
  '
  '   Notes:                    The supplied DataSet will contain a DataTable named "TransactionState". Returns all records for the
  '                             table if no parameters are passed to the function
  '                             String comparisons in the WHERE statement will be performed with LIKE semantics
  ' **********************************************************************************************
  Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)

    Dim astrParameters As New Generic.List(Of String)       ' List of Parameters used to generate the WHERE statement
    Dim strSql As String                                    ' SQL statement used to fill the DataSet
    Dim spParam As SqlParameter                             ' Each SqlParameter in aspParams

    Try

      ' Start to build the SQL statement
      strSql = "SELECT [fldTransactionStateID], [fldTransactionStateDescription], [fldTransactionStateActive] FROM [TransactionState]"

      ' Add any query parameters to the WHERE statement
      For Each spParam In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        Else
          ' String values use LIKE and all others use "=". The results are added to the caller's
          ' existing table, not a new one.
          If TypeOf spParam.Value Is String Then
            astrParameters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
          Else
            astrParameters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
          End If
        End If
      Next spParam
      If astrParameters.Count > 0 Then
        strSql &= " WHERE " & Join(astrParameters.ToArray, " AND ")
      End If

      Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)

        scConnection.Open()

        Using cmdTemp As New SqlCommand(strSql, scConnection)

          cmdTemp.CommandTimeout = 30

          ' Attatch the paramaters for the SQL statement
          cmdTemp.Parameters.AddRange(aspParams)

          Using datTemp As New SqlDataAdapter(cmdTemp)

            datTemp.Fill(dsDataSet, "TransactionState")

          End Using

        End Using

        scConnection.Close()

      End Using

    Catch odEx As ThreadAbortException

      Throw

    Catch ex As Exception

      Throw New ApplicationException("clsDbTransactionState.Fill: Error retrieving data from table ""TransactionState"": " & ex.Message, ex)

    End Try

  End Sub

  ' **********************************************************************************************
  '   FillLikeSort:           Fills an existing DataSet with an array of Parameters and sorted output
  '                           using LIKE semantics for string comparisons
  '
  '   Parameters:             dsDataSet             An existing DataSet object
  '                           strOrderBy            Comma delimited string for sorting
  '                           aspParams             Optional array of SqlParameter objects used to filter the result
  '
  '   Returns:                  Nothing
  '
  '   Notes:                    The supplied DataSet will contain a DataTable named "TransactionState". Returns all records for the
  '                             table if no parameters are passed to the function
  '                             String comparisons in the WHERE statement will be performed with LIKE semantics
  ' **********************************************************************************************
  Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)

    Dim astrParameters As New Generic.List(Of String)       ' List of Parameters used to generate the WHERE statement
    Dim strSql As String                                    ' SQL statement used to fill the DataSet
    Dim spParam As SqlParameter                             ' Each SqlParameter in aspParams

    Try

      ' Start to build the SQL statement
      strSql = "SELECT [fldTransactionStateID], [fldTransactionStateDescription], [fldTransactionStateActive] FROM [TransactionState]"

      ' Add any query parameters to the WHERE statement
      For Each spParam In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        Else
          ' LIKE is used for String values, then the validated sort string is appended. Each call
          ' opens its own connection.
          If TypeOf spParam.Value Is String Then
            astrParameters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
          Else
            astrParameters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
          End If
        End If
      Next spParam
      If astrParameters.Count > 0 Then
        strSql &= " WHERE " & Join(astrParameters.ToArray, " AND ")
      End If

      ' Add the optional ORDER BY sort
      strSql &= " ORDER BY " & CheckTransactionStateOrderBy(strOrderBy)

      Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)

        scConnection.Open()

        Using cmdTemp As New SqlCommand(strSql, scConnection)

          cmdTemp.CommandTimeout = 30

          ' Attatch the paramaters for the SQL statement
          cmdTemp.Parameters.AddRange(aspParams)

          Using datTemp As New SqlDataAdapter(cmdTemp)

            datTemp.Fill(dsDataSet, "TransactionState")

          End Using

        End Using

        scConnection.Close()

      End Using

    Catch odEx As ThreadAbortException

      Throw

    Catch ex As Exception

      Throw New ApplicationException("clsDbTransactionState.Fill: Error retrieving data from table ""TransactionState"": " & ex.Message, ex)

    End Try

  End Sub

  ' **********************************************************************************************
  '   Fill:                       Fills an existing DataSet object with a single record
  '                               based on the record's primary key
  '
  '   Parameters:                 dsDataSet                 An existing DataSet object
  '                               lngfldTransactionStateID      As Long
  '
  '   Returns:                    Nothing
  '
  '   Notes:                      The supplied DataSet will contain a DataTable named "TransactionState"
  '                               This function is created to be called from the Record Object, however
  '                               this function can be called directly.
  ' **********************************************************************************************
  Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal lngfldTransactionStateID As Long)

    Dim strSql As String                                  ' SQL statement used to fill the DataSet

    Try
      ' This looks up the ID on a new connection outside any caller transaction. When no row
      ' matches, nothing is added and no error is raised.
      strSql = "SELECT [fldTransactionStateID], [fldTransactionStateDescription], [fldTransactionStateActive] FROM [TransactionState] WHERE [fldTransactionStateID] = @fldTransactionStateID"

      Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)

        scConnection.Open()

        Using cmdTemp As New SqlCommand(strSql, scConnection)

          cmdTemp.CommandTimeout = 30

          cmdTemp.Parameters.AddWithValue("@fldTransactionStateID", lngfldTransactionStateID)

          Using datTemp As New SqlDataAdapter(cmdTemp)

            datTemp.Fill(dsDataSet, "TransactionState")

          End Using

        End Using

        scConnection.Close()

      End Using

    Catch odEx As ThreadAbortException

      Throw

    Catch ex As Exception

      Throw New ApplicationException("clsDbTransactionState.Fill: Error retrieving data from table ""TransactionState"": " & ex.Message, ex)

    End Try

  End Sub

  ' **********************************************************************************************
  '   FillSort:               Fills an existing DataSet object with a single record
  '                           based on the record's primary key
  '
  '   Parameters:               dsDataSet                 An existing DataSet object
  '                             strOrderBy                Comma delimited string for sorting
  '                             lngfldTransactionStateID      As Long
  '
  '   Returns:                  Nothing
  '
  '   Notes:                    The supplied DataSet will contain a DataTable named "TransactionState"
  '                             This function is created to be called from the Record Object, however
  '                             this function can be called directly.
  ' **********************************************************************************************
  Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal lngfldTransactionStateID As Long)

    Dim strSql As String                                  ' SQL statement used to fill the DataSet

    Try
      ' Only rows with this ID are selected, so the sort only decides the order among rows that
      ' share it. strOrderBy is still validated and must be non-empty.
      strSql = "SELECT [fldTransactionStateID], [fldTransactionStateDescription], [fldTransactionStateActive] FROM [TransactionState] WHERE [fldTransactionStateID] = @fldTransactionStateID ORDER BY " & CheckTransactionStateOrderBy(strOrderBy)

      Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)

        scConnection.Open()

        Using cmdTemp As New SqlCommand(strSql, scConnection)

          cmdTemp.CommandTimeout = 30

          cmdTemp.Parameters.AddWithValue("@fldTransactionStateID", lngfldTransactionStateID)

          Using datTemp As New SqlDataAdapter(cmdTemp)

            datTemp.Fill(dsDataSet, "TransactionState")

          End Using

        End Using

        scConnection.Close()

      End Using

    Catch odEx As ThreadAbortException

      Throw

    Catch ex As Exception

      Throw New ApplicationException("clsDbTransactionState.Fill: Error retrieving data from table ""TransactionState"": " & ex.Message, ex)

    End Try

  End Sub

  ' **********************************************************************************************
  '   CheckTransactionStateOrderBy:  Makes sure a sort string holds only column names with an
  '                                  optional ASC or DESC, separated by commas
  '
  '   Parameters:                    strOrderBy        Comma delimited string for sorting
  '
  '   Returns:                       The unchanged sort string, or (SELECT NULL) for Nothing
  ' **********************************************************************************************
  Private Shared Function CheckTransactionStateOrderBy(ByVal strOrderBy As String) As String

    ' Nothing is not checked and leaves the rows unsorted. An empty string fails the pattern
    ' below instead.
    If strOrderBy Is Nothing Then
      Return "(SELECT NULL)"
    End If

    ' The string is returned as given, not rebuilt from the parts, so it goes into the SQL
    ' verbatim. This pattern check is the only thing that limits what can follow ORDER BY.
    For Each strPart As String In strOrderBy.Split(","c)
      ' Each comma-separated part must be a single column name, optionally followed by ASC or DESC
      ' in any case, with surrounding whitespace allowed. A bare name may hold only letters,
      ' digits and underscores. A bracketed name may also hold spaces, but not ']' or other
      ' punctuation. "fldTransactionStateDescription desc, [fldTransactionStateID]" passes.
      ' "LEN(fldTransactionStateDescription)" fails, and so does "fldTransactionStateID," because
      ' the empty part after the comma matches nothing. Names are not checked against the table,
      ' so an unknown column passes here and is rejected by the server.
      If Not Regex.IsMatch(strPart, "^\s*(\[[A-Za-z0-9_ ]+\]|[A-Za-z0-9_]+)(\s+(ASC|DESC))?\s*$", RegexOptions.IgnoreCase) Then
        ' The message quotes the whole sort string, not just the failing part. Callers catch this
        ' inside their own Try and wrap it again with their method prefix.
        Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
      End If
    Next

    Return strOrderBy

  End Function

End Class
