' Reads rows of the SystemIssues table through a connection and transaction supplied by the
' caller, and returns them as a clsDtSystemIssues table or a clsDsSystemIssues set. Every method
' selects the same eight columns. Variants then filter by one ID, by equality on caller
' parameters, or by LIKE for string-valued parameters. The sorted variants pass their ORDER BY
' text through CheckSystemIssuesOrderBy before it is appended to the SQL. Each method fills the
' result through a SqlDataAdapter. ThreadAbortException passes through unchanged, and any other
' failure, including a rejected parameter name or sort order, is rethrown as an
' ApplicationException that keeps the original as its inner exception.
Option Strict On
Option Explicit On
Partial Friend NotInheritable Class clsDbSystemIssues

#Region " Methods "
#Region " Get Data "
#Region " GetDataTable Methods "

  ''' <summary>
  ''' Returns the matching rows as a typed DataTable. Each parameter becomes one predicate, and the
  ''' column name is taken from the parameter name without its '@'. String values are compared with
  ''' LIKE and all other values with =, and the predicates are combined with AND. Passing no
  ''' parameters returns every row of the table.
  ''' </summary>
  Friend Shared Function GetDataTableLike( _
             ByVal scConnection As SqlClient.SqlConnection, _
             ByVal stTransaction As SqlClient.SqlTransaction, _
             ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtSystemIssues
    Try
      Dim strSQL As String
      Dim spParam As SqlClient.SqlParameter

      ' Holds one predicate text per parameter, in parameter order. They are joined with " AND "
      ' below, so every condition must hold for a row to be returned.
      Dim arlsWhereClauses As New List(Of String)

      ' The column list matches the one used by every other method here, so each typed table or
      ' set receives the same eight columns in the same order.
      strSQL = "SELECT [fldSystemIssuesID], [fldSystemIssuesDate], [fldSystemIssuesRaisedBy], " & _
               "[fldSystemIssuesDescription], [fldSystemIssuesStateID], [fldSystemIssuesComments], [fldSystemIssuesPriority], [fldSystemIssuesCompleteDate] " & _
               "FROM [SystemIssues]"

      For Each spParam In aspParams
        ' This check runs before any SQL is sent to the server. The ApplicationException it raises
        ' is caught by the general handler below and wrapped again.
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        ' Only the predicate operator depends on the value; the caller supplies any wildcards. For
        ' example, "@fldSystemIssuesDescription" with value "%pump%" yields
        ' "[fldSystemIssuesDescription] LIKE @fldSystemIssuesDescription". Trim strips '@' from
        ' both ends of the name to form the bracketed column.
        If TypeOf (spParam.Value) Is String Then
          arlsWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & spParam.ParameterName)
        Else
          ' Any value that is not a String, including Nothing and DBNull, takes the equality
          ' branch. For example, "@fldSystemIssuesStateID" = 3 yields "[fldSystemIssuesStateID] =
          ' @fldSystemIssuesStateID". The text after '@' must name a real column, or the server
          ' rejects the query when Fill runs.
          arlsWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
        End If
      Next spParam
      ' With an empty parameter array no WHERE clause is added, so the SELECT returns the whole
      ' table.
      If arlsWhereClauses.Count > 0 Then
        strSQL &= " WHERE " & Join(arlsWhereClauses.ToArray, " AND ")
      End If

      ' The command is bound to stTransaction. ADO.NET requires this when the connection has a
      ' pending transaction, and it lets these reads see uncommitted changes made earlier in that
      ' same transaction.
      Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
        scmCommand.CommandTimeout = 30
        ' AddRange adds the caller's own SqlParameter objects, and ADO.NET allows a parameter in
        ' only one collection at a time. A caller reusing these objects for another command should
        ' pass new instances, or the second call fails and the failure is wrapped below.
        scmCommand.Parameters.AddRange(aspParams)
        Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
          ' The function's return variable is assigned before Fill. If Fill throws, control leaves
          ' through the Catch, so no partly filled table is returned. If no row matches, Fill
          ' leaves the table empty.
          GetDataTableLike = New clsDtSystemIssues
          sdaAdapter.Fill(GetDataTableLike)
        End Using
      End Using
    Catch exThreadAbort As System.Threading.ThreadAbortException
      ' This rethrows as-is so that a thread abort is not disguised as a data error by the
      ' wrapping handler below.
      Throw
    Catch ex As Exception
      ' Every other failure is wrapped with the table name and the original message, and the
      ' exception is kept as InnerException for diagnosis.
      Throw New ApplicationException("clsDbSystemIssues.GetDataTable: Error retrieving data from table ""SystemIssues"": " & ex.Message, ex)
    End Try
  End Function

  ''' <summary>
  ''' Builds the same filter as GetDataTableLike, LIKE for strings and = for everything else, and
  ''' then appends an ORDER BY taken from strOrderBy.
  ''' </summary>
  Friend Shared Function GetDataTableLikeSort( _
              ByVal strOrderBy As String, _
              ByVal scConnection As SqlClient.SqlConnection, _
              ByVal stTransaction As SqlClient.SqlTransaction, _
              ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtSystemIssues
    Try
      Dim strSQL As String
      Dim spParam As SqlClient.SqlParameter

      Dim arlsWhereClauses As New List(Of String)

      strSQL = "SELECT [fldSystemIssuesID], [fldSystemIssuesDate], [fldSystemIssuesRaisedBy], " & _
               "[fldSystemIssuesDescription], [fldSystemIssuesStateID], [fldSystemIssuesComments], [fldSystemIssuesPriority], [fldSystemIssuesCompleteDate] " & _
               "FROM [SystemIssues]"

      For Each spParam In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        If TypeOf (spParam.Value) Is String Then
          arlsWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & spParam.ParameterName)
        Else
          arlsWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
        End If
      Next spParam
      If arlsWhereClauses.Count > 0 Then
        strSQL &= " WHERE " & Join(arlsWhereClauses.ToArray, " AND ")
      End If

      ' ORDER BY must follow the WHERE clause, so it is appended last. strOrderBy is validated
      ' first. An empty, Nothing or malformed value throws here, inside the Try, and the caller
      ' receives that exception wrapped by the handler below.
      strSQL &= " ORDER BY " & CheckSystemIssuesOrderBy(strOrderBy)

      Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
        scmCommand.CommandTimeout = 30
        scmCommand.Parameters.AddRange(aspParams)
        Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
          GetDataTableLikeSort = New clsDtSystemIssues
          sdaAdapter.Fill(GetDataTableLikeSort)
        End Using
      End Using
    Catch exThreadAbort As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbSystemIssues.GetDataTable: Error retrieving data from table ""SystemIssues"": " & ex.Message, ex)
    End Try
  End Function

  ''' <summary>
  ''' Returns the rows whose fldSystemIssuesID equals the given ID as a typed DataTable. If no row
  ''' has that ID, the table is empty rather than Nothing.
  ''' </summary>
  Friend Shared Function GetDataTable( _
              ByVal scConnection As SqlClient.SqlConnection, _
              ByVal stTransaction As SqlClient.SqlTransaction, _
              ByVal lngfldSystemIssuesID As Long) As clsDtSystemIssues
    Try
      Dim strSQL As String

      strSQL = "SELECT [fldSystemIssuesID], [fldSystemIssuesDate], [fldSystemIssuesRaisedBy], " & _
               "[fldSystemIssuesDescription], [fldSystemIssuesStateID], [fldSystemIssuesComments], [fldSystemIssuesPriority], [fldSystemIssuesCompleteDate] " & _
               "FROM [SystemIssues] " & _
               "WHERE [fldSystemIssuesID] = @fldSystemIssuesID"
      Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
        scmCommand.CommandTimeout = 30
        ' AddWithValue infers the SQL type from the Long argument, so the ID is sent as bigint.
        scmCommand.Parameters.AddWithValue("@fldSystemIssuesID", lngfldSystemIssuesID)
        Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
          GetDataTable = New clsDtSystemIssues
          sdaAdapter.Fill(GetDataTable)
        End Using
      End Using
    Catch exThreadAbort As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbSystemIssues.GetDataTable: Error retrieving data from table ""SystemIssues"": " & ex.Message, ex)
    End Try
  End Function

  ''' <summary>
  ''' Works like GetDataTable by ID, with the validated sort text appended. strOrderBy must still be
  ''' valid even though the ID filter usually leaves few rows.
  ''' </summary>
  Friend Shared Function GetDataTableSort( _
              ByVal strOrderBy As String, _
              ByVal scConnection As SqlClient.SqlConnection, _
              ByVal stTransaction As SqlClient.SqlTransaction, _
              ByVal lngfldSystemIssuesID As Long) As clsDtSystemIssues
    Try
      Dim strSQL As String

      ' CheckSystemIssuesOrderBy runs while this literal is being built, so an invalid sort order
      ' throws before the command is created.
      strSQL = "SELECT [fldSystemIssuesID], [fldSystemIssuesDate], [fldSystemIssuesRaisedBy], " & _
               "[fldSystemIssuesDescription], [fldSystemIssuesStateID], [fldSystemIssuesComments], [fldSystemIssuesPriority], [fldSystemIssuesCompleteDate] " & _
               "FROM [SystemIssues] " & _
               "WHERE [fldSystemIssuesID] = @fldSystemIssuesID ORDER BY " & CheckSystemIssuesOrderBy(strOrderBy)
      Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
        scmCommand.CommandTimeout = 30
        scmCommand.Parameters.AddWithValue("@fldSystemIssuesID", lngfldSystemIssuesID)
        Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
          GetDataTableSort = New clsDtSystemIssues
          sdaAdapter.Fill(GetDataTableSort)
        End Using
      End Using
    Catch exThreadAbort As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbSystemIssues.GetDataTable: Error retrieving data from table ""SystemIssues"": " & ex.Message, ex)
    End Try
  End Function


#End Region

#Region " GetDataSet Methods "

  ''' <summary>
  ''' Loads every row of SystemIssues, without any filter or ordering, into a new typed DataSet.
  ''' </summary>
  Friend Shared Function GetDataSet( _
              ByVal scConnection As SqlClient.SqlConnection, _
              ByVal stTransaction As SqlClient.SqlTransaction) As clsDsSystemIssues
    Try
      Dim strSQL As String

      strSQL = "SELECT [fldSystemIssuesID], [fldSystemIssuesDate], [fldSystemIssuesRaisedBy], " & _
               "[fldSystemIssuesDescription], [fldSystemIssuesStateID], [fldSystemIssuesComments], [fldSystemIssuesPriority], [fldSystemIssuesCompleteDate] " & _
               "FROM [SystemIssues]"
      Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
        scmCommand.CommandTimeout = 30
        Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
          GetDataSet = New clsDsSystemIssues
          ' Fill with a table name loads the rows into the DataTable of that name inside the
          ' DataSet. Fill creates that table if the set has none by that name.
          sdaAdapter.Fill(GetDataSet, "SystemIssues")
        End Using
      End Using
    Catch exThreadAbort As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbSystemIssues.GetDataSet: Error retrieving data from table ""SystemIssues"": " & ex.Message, ex)
    End Try
  End Function

  ''' <summary>
  ''' Loads all rows into the typed DataSet in the order given by the validated strOrderBy text.
  ''' </summary>
  Friend Shared Function GetDataSetSort( _
              ByVal strOrderBy As String, _
              ByVal scConnection As SqlClient.SqlConnection, _
              ByVal stTransaction As SqlClient.SqlTransaction) As clsDsSystemIssues
    Try
      Dim strSQL As String

      strSQL = "SELECT [fldSystemIssuesID], [fldSystemIssuesDate], [fldSystemIssuesRaisedBy], " & _
               "[fldSystemIssuesDescription], [fldSystemIssuesStateID], [fldSystemIssuesComments], [fldSystemIssuesPriority], [fldSystemIssuesCompleteDate] " & _
               "FROM [SystemIssues] " & _
               "ORDER BY " & CheckSystemIssuesOrderBy(strOrderBy)
      Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
        scmCommand.CommandTimeout = 30
        Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
          GetDataSetSort = New clsDsSystemIssues
          sdaAdapter.Fill(GetDataSetSort, "SystemIssues")
        End Using
      End Using
    Catch exThreadAbort As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbSystemIssues.GetDataSet: Error retrieving data from table ""SystemIssues"": " & ex.Message, ex)
    End Try
  End Function

  ''' <summary>
  ''' Unlike the Like variants, this overload compares every parameter with =, string values
  ''' included. A string such as "%pump%" is therefore matched literally.
  ''' </summary>
  Friend Shared Function GetDataSet( _
            ByVal scConnection As SqlClient.SqlConnection, _
            ByVal stTransaction As SqlClient.SqlTransaction, _
            ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsSystemIssues
    Try
      Dim strSQL As String
      Dim spParam As SqlClient.SqlParameter
      Dim arlsWhereClauses As New List(Of String)

      strSQL = "SELECT [fldSystemIssuesID], [fldSystemIssuesDate], " & _
                "[fldSystemIssuesRaisedBy], [fldSystemIssuesDescription], [fldSystemIssuesStateID], [fldSystemIssuesComments], " & _
                "[fldSystemIssuesPriority], [fldSystemIssuesCompleteDate] " & _
                "FROM [SystemIssues]"

      For Each spParam In aspParams
        ' A name without a leading '@' stops the query here, and the exception is wrapped by the
        ' general handler.
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        ' Each predicate always uses =, whatever the value's type. The bracketed column is the
        ' parameter name with its '@' removed.
        arlsWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
      Next spParam
      ' An empty parameter array gives the whole table, as in the other filtered overloads.
      If arlsWhereClauses.Count > 0 Then
        strSQL &= " WHERE " & Join(arlsWhereClauses.ToArray, " AND ")
      End If

      Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
        scmCommand.CommandTimeout = 30
        ' The caller's parameter objects are attached directly, so the same one-collection-only
        ' rule applies as in GetDataTableLike.
        scmCommand.Parameters.AddRange(aspParams)
        Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
          GetDataSet = New clsDsSystemIssues
          sdaAdapter.Fill(GetDataSet, "SystemIssues")
        End Using
      End Using
    Catch exThreadAbort As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbSystemIssues.GetDataSet: Error retrieving data from table ""SystemIssues"": " & ex.Message, ex)
    End Try
  End Function
  ''' <summary>
  ''' Applies the same equality-only filter as the GetDataSet overload with parameters, then sorts
  ''' by the validated strOrderBy.
  ''' </summary>
  Friend Shared Function GetDataSetSort( _
              ByVal strOrderBy As String, _
              ByVal scConnection As SqlClient.SqlConnection, _
              ByVal stTransaction As SqlClient.SqlTransaction, _
              ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsSystemIssues
    Try
      Dim strSQL As String
      Dim spParam As SqlClient.SqlParameter
      Dim arlsWhereClauses As New List(Of String)

      strSQL = "SELECT [fldSystemIssuesID], [fldSystemIssuesDate], " & _
                "[fldSystemIssuesRaisedBy], [fldSystemIssuesDescription], [fldSystemIssuesStateID], [fldSystemIssuesComments], " & _
                "[fldSystemIssuesPriority], [fldSystemIssuesCompleteDate] " & _
                "FROM [SystemIssues]"

      For Each spParam In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        arlsWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
      Next spParam
      If arlsWhereClauses.Count > 0 Then
        strSQL &= " WHERE " & Join(arlsWhereClauses.ToArray, " AND ")
      End If

      ' The sort text is validated here, after the WHERE clause has been built. An invalid value
      ' discards the query and is wrapped by the Catch below.
      strSQL &= " ORDER BY " & CheckSystemIssuesOrderBy(strOrderBy)

      Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
        scmCommand.CommandTimeout = 30
        scmCommand.Parameters.AddRange(aspParams)
        Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
          GetDataSetSort = New clsDsSystemIssues
          sdaAdapter.Fill(GetDataSetSort, "SystemIssues")
        End Using
      End Using
    Catch exThreadAbort As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbSystemIssues.GetDataSet: Error retrieving data from table ""SystemIssues"": " & ex.Message, ex)
    End Try
  End Function
  ''' <summary>
  ''' Same filtering rules as GetDataTableLike (LIKE for strings, = otherwise, joined with AND), but
  ''' it returns a typed DataSet whose "SystemIssues" table holds the rows.
  ''' </summary>
  Friend Shared Function GetDataSetLike( _
          ByVal scConnection As SqlClient.SqlConnection, _
          ByVal stTransaction As SqlClient.SqlTransaction, _
          ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsSystemIssues
    Try
      Dim strSQL As String
      Dim spParam As SqlClient.SqlParameter
      Dim arlsWhereClauses As New List(Of String)

      strSQL = "SELECT [fldSystemIssuesID], [fldSystemIssuesDate], " & _
              "[fldSystemIssuesRaisedBy], [fldSystemIssuesDescription], [fldSystemIssuesStateID], [fldSystemIssuesComments], " & _
              "[fldSystemIssuesPriority], [fldSystemIssuesCompleteDate] " & _
              "FROM [SystemIssues]"

      For Each spParam In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        ' Which operator is used depends only on the value's runtime type, never on the column. An
        ' Integer value on a text column still uses =.
        If TypeOf (spParam.Value) Is String Then
          arlsWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & spParam.ParameterName)
        Else
          arlsWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
        End If
      Next spParam
      If arlsWhereClauses.Count > 0 Then
        strSQL &= " WHERE " & Join(arlsWhereClauses.ToArray, " AND ")
      End If

      Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
        scmCommand.CommandTimeout = 30
        scmCommand.Parameters.AddRange(aspParams)
        Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
          GetDataSetLike = New clsDsSystemIssues
          sdaAdapter.Fill(GetDataSetLike, "SystemIssues")
        End Using
      End Using
    Catch exThreadAbort As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbSystemIssues.GetDataSet: Error retrieving data from table ""SystemIssues"": " & ex.Message, ex)
    End Try
  End Function
  ''' <summary>
  ''' Combines the LIKE/equality filter of GetDataSetLike with an ORDER BY from strOrderBy,
  ''' returning a typed DataSet.
  ''' </summary>
  Friend Shared Function GetDataSetLikeSort( _
              ByVal strOrderBy As String, _
              ByVal scConnection As SqlClient.SqlConnection, _
              ByVal stTransaction As SqlClient.SqlTransaction, _
              ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsSystemIssues
    Try
      Dim strSQL As String
      Dim spParam As SqlClient.SqlParameter
      Dim arlsWhereClauses As New List(Of String)

      strSQL = "SELECT [fldSystemIssuesID], [fldSystemIssuesDate], " & _
              "[fldSystemIssuesRaisedBy], [fldSystemIssuesDescription], [fldSystemIssuesStateID], [fldSystemIssuesComments], " & _
              "[fldSystemIssuesPriority], [fldSystemIssuesCompleteDate] " & _
              "FROM [SystemIssues]"

      For Each spParam In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        ' String values become LIKE predicates; Nothing, DBNull and every other type fall to the =
        ' branch.
        If TypeOf (spParam.Value) Is String Then
          arlsWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & spParam.ParameterName)
        Else
          arlsWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
        End If
      Next spParam
      If arlsWhereClauses.Count > 0 Then
        strSQL &= " WHERE " & Join(arlsWhereClauses.ToArray, " AND ")
      End If

      ' An empty strOrderBy is not allowed here. The check rejects it, so a caller wanting no sort
      ' should call GetDataSetLike instead.
      strSQL &= " ORDER BY " & CheckSystemIssuesOrderBy(strOrderBy)

      Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
        scmCommand.CommandTimeout = 30
        scmCommand.Parameters.AddRange(aspParams)
        Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
          GetDataSetLikeSort = New clsDsSystemIssues
          sdaAdapter.Fill(GetDataSetLikeSort, "SystemIssues")
        End Using
      End Using
    Catch exThreadAbort As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbSystemIssues.GetDataSet: Error retrieving data from table ""SystemIssues"": " & ex.Message, ex)
    End Try
  End Function

  ''' <summary>
  ''' Returns the rows whose fldSystemIssuesID equals the given ID inside a typed DataSet. If
  ''' nothing matches, the "SystemIssues" table is left empty.
  ''' </summary>
  Friend Shared Function GetDataSet( _
              ByVal scConnection As SqlClient.SqlConnection, _
              ByVal stTransaction As SqlClient.SqlTransaction, _
              ByVal lngfldSystemIssuesID As Long) As clsDsSystemIssues
    Try
      Dim strSQL As String

      strSQL = "SELECT [fldSystemIssuesID], [fldSystemIssuesDate], [fldSystemIssuesRaisedBy], " & _
               "[fldSystemIssuesDescription], [fldSystemIssuesStateID], [fldSystemIssuesComments], [fldSystemIssuesPriority], [fldSystemIssuesCompleteDate] " & _
               "FROM [SystemIssues] WHERE [fldSystemIssuesID] = @fldSystemIssuesID"
      Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
        scmCommand.CommandTimeout = 30
        ' The ID is sent as a bigint parameter rather than being concatenated into the SQL text.
        scmCommand.Parameters.AddWithValue("@fldSystemIssuesID", lngfldSystemIssuesID)
        Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
          GetDataSet = New clsDsSystemIssues
          sdaAdapter.Fill(GetDataSet, "SystemIssues")
        End Using
      End Using
    Catch exThreadAbort As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbSystemIssues.GetDataSet: Error retrieving data from table ""SystemIssues"": " & ex.Message, ex)
    End Try
  End Function

  ''' <summary>
  ''' Runs the same query as the GetDataSet overload that takes an ID. It differs only in the method
  ''' name given in the wrapped error message.
  ''' </summary>
  Friend Shared Function GetRecord( _
              ByVal scConnection As SqlClient.SqlConnection, _
              ByVal stTransaction As SqlClient.SqlTransaction, _
              ByVal lngfldSystemIssuesID As Long) As clsDsSystemIssues
    Try
      Dim strSQL As String

      strSQL = "SELECT [fldSystemIssuesID], [fldSystemIssuesDate], [fldSystemIssuesRaisedBy], " & _
               "[fldSystemIssuesDescription], [fldSystemIssuesStateID], [fldSystemIssuesComments], [fldSystemIssuesPriority], [fldSystemIssuesCompleteDate] " & _
               "FROM [SystemIssues] WHERE [fldSystemIssuesID] = @fldSystemIssuesID"
      Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
        scmCommand.CommandTimeout = 30
        ' The same single parameter is used as in the ID-based GetDataSet overload, so both return
        ' the same rows for a given ID.
        scmCommand.Parameters.AddWithValue("@fldSystemIssuesID", lngfldSystemIssuesID)
        Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
          GetRecord = New clsDsSystemIssues
          sdaAdapter.Fill(GetRecord, "SystemIssues")
        End Using
      End Using
    Catch exThreadAbort As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbSystemIssues.GetRecord: Error retrieving data from table ""SystemIssues"": " & ex.Message, ex)
    End Try
  End Function

  ''' <summary>
  ''' Builds the same equality-only filter as the GetDataSet overload with parameters. Callers get
  ''' every row that matches, so the result can hold several rows despite the method's name.
  ''' </summary>
  Friend Shared Function GetRecord( _
            ByVal scConnection As SqlClient.SqlConnection, _
            ByVal stTransaction As SqlClient.SqlTransaction, _
            ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsSystemIssues
    Try
      Dim strSQL As String
      Dim spParam As SqlClient.SqlParameter
      Dim arlsWhereClauses As New List(Of String)

      strSQL = "SELECT [fldSystemIssuesID], [fldSystemIssuesDate], " & _
                "[fldSystemIssuesRaisedBy], [fldSystemIssuesDescription], [fldSystemIssuesStateID], [fldSystemIssuesComments], " & _
                "[fldSystemIssuesPriority], [fldSystemIssuesCompleteDate] " & _
                "FROM [SystemIssues]"

      For Each spParam In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        ' Strings are matched exactly here as well. Use GetRecordLike when a string value carries
        ' LIKE wildcards.
        arlsWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
      Next spParam
      If arlsWhereClauses.Count > 0 Then
        strSQL &= " WHERE " & Join(arlsWhereClauses.ToArray, " AND ")
      End If

      Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
        scmCommand.CommandTimeout = 30
        scmCommand.Parameters.AddRange(aspParams)
        Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
          GetRecord = New clsDsSystemIssues
          sdaAdapter.Fill(GetRecord, "SystemIssues")
        End Using
      End Using
    Catch exThreadAbort As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbSystemIssues.GetRecord: Error retrieving data from table ""SystemIssues"": " & ex.Message, ex)
    End Try
  End Function
  ''' <summary>
  ''' Works like GetDataSetLike: LIKE for string values, = for others, all joined with AND, with the
  ''' rows returned in a typed DataSet.
  ''' </summary>
  Friend Shared Function GetRecordLike( _
          ByVal scConnection As SqlClient.SqlConnection, _
          ByVal stTransaction As SqlClient.SqlTransaction, _
          ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsSystemIssues
    Try
      Dim strSQL As String
      Dim spParam As SqlClient.SqlParameter
      Dim arlsWhereClauses As New List(Of String)

      strSQL = "SELECT [fldSystemIssuesID], [fldSystemIssuesDate], " & _
              "[fldSystemIssuesRaisedBy], [fldSystemIssuesDescription], [fldSystemIssuesStateID], [fldSystemIssuesComments], " & _
              "[fldSystemIssuesPriority], [fldSystemIssuesCompleteDate] " & _
              "FROM [SystemIssues]"

      For Each spParam In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        ' The runtime type of the value decides the operator. Callers who need an exact string
        ' match should pass a value without wildcards or use GetRecord.
        If TypeOf (spParam.Value) Is String Then
          arlsWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & spParam.ParameterName)
        Else
          arlsWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
        End If
      Next spParam
      If arlsWhereClauses.Count > 0 Then
        strSQL &= " WHERE " & Join(arlsWhereClauses.ToArray, " AND ")
      End If

      Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
        scmCommand.CommandTimeout = 30
        scmCommand.Parameters.AddRange(aspParams)
        Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
          GetRecordLike = New clsDsSystemIssues
          sdaAdapter.Fill(GetRecordLike, "SystemIssues")
        End Using
      End Using
    Catch exThreadAbort As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbSystemIssues.GetRecord: Error retrieving data from table ""SystemIssues"": " & ex.Message, ex)
    End Try
  End Function

#End Region

  ' Accepts only a comma separated list of this table's columns, each optionally followed by ASC or DESC.
  Private Shared Function CheckSystemIssuesOrderBy(ByVal strOrderBy As String) As String
    ' These are the only column names accepted for sorting. They match the SELECT list, so only
    ' returned columns can be used to order the rows.
    Dim astrColumns() As String = {"fldSystemIssuesID", "fldSystemIssuesDate", "fldSystemIssuesRaisedBy", _
                                   "fldSystemIssuesDescription", "fldSystemIssuesStateID", "fldSystemIssuesComments", _
                                   "fldSystemIssuesPriority", "fldSystemIssuesCompleteDate"}
    ' A Nothing argument is treated as "", which splits into one empty part and is then rejected.
    ' A trailing comma, as in "fldSystemIssuesID,", likewise yields an empty part and throws.
    For Each strPart As String In If(strOrderBy, "").Split(","c)
      ' Splitting on spaces and tabs with empty entries removed lets the caller use extra
      ' whitespace around a column and its direction. For example, " fldSystemIssuesDate   DESC"
      ' becomes two words.
      Dim astrWords() As String = strPart.Split(New Char() {" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)
      ' Each part must be a known column, compared without regard to case after any surrounding
      ' brackets are removed, optionally followed by ASC or DESC. For example,
      ' "[fldSystemIssuesPriority] desc, fldSystemIssuesID" passes, while "fldSystemIssuesID DESC
      ' NULLS" fails on word count.
      If astrWords.Length < 1 OrElse astrWords.Length > 2 OrElse _
         Not astrColumns.Contains(astrWords(0).TrimStart("["c).TrimEnd("]"c), StringComparer.OrdinalIgnoreCase) OrElse _
         (astrWords.Length = 2 AndAlso Not (String.Equals(astrWords(1), "ASC", StringComparison.OrdinalIgnoreCase) OrElse _
                                            String.Equals(astrWords(1), "DESC", StringComparison.OrdinalIgnoreCase))) Then
        Throw New ApplicationException("Invalid sort order: " & strOrderBy)
      End If
    Next
    ' The caller's text is returned unchanged, not rebuilt, so its brackets, spacing and case go
    ' into the SQL exactly as supplied once every part has passed.
    Return strOrderBy
  End Function

#End Region
#End Region

End Class
