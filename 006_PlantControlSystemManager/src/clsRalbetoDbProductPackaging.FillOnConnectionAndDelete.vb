' Reads and deletes rows of the ProductPackaging table, with its columns ProductPackagingID and
' ProductPackaging, through ADO.NET. Each Fill variant builds a SELECT text and may add a WHERE
' clause, taken from caller parameters or a single ID, and an ORDER BY term from OrderByTerm. A
' SqlDataAdapter then loads the rows into the DataSet table named by FieldNameProductPackaging.
' The overloads differ only in whether they take a transaction, a parameter filter or an ID, and
' whether they use LIKE matching or sorting; the caller owns any connection or transaction passed
' in. The Delete overloads build a DELETE the same way and run it with ExecuteNonQuery, either on
' a connection of their own or on the caller's.
Option Explicit On
Option Infer Off

Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbProductPackaging

  Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

    Try
      Dim strProc As String
      Dim spParam As SqlClient.SqlParameter

      ' Holds one "column = @name" condition per parameter. They are joined only when at least one
      ' exists, so an empty list leaves the SELECT without a WHERE.
      Dim strParams As New List(Of String)

      ' The column list is fixed, and the adapter maps these two result columns to DataTable
      ' columns of the same names.
      strProc = "SELECT" + _
                        " [ProductPackagingID]," + _
                        " [ProductPackaging]" + _
                " FROM [ProductPackaging]"

      For Each spParam In aspParams
        ' This exception is raised inside the Try, so the generic Catch below wraps it again, and
        ' callers find this message in the InnerException.
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        ' Trim strips '@' from both ends of the name, so "@ProductPackaging" yields
        ' "[ProductPackaging] = @ProductPackaging". The name stays in the SQL as the placeholder,
        ' and the value is sent as a real SQL parameter.
        strParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
      Next

      If strParams.Count > 0 Then
        ' Example: @ProductPackagingID = 3 and @ProductPackaging = "Box" give " WHERE
        ' [ProductPackagingID] = @ProductPackagingID AND [ProductPackaging] = @ProductPackaging".
        ' The conditions follow the argument order.
        strProc = strProc & " WHERE " & Join(strParams.ToArray, " AND ")
      End If

      ' The query may run for at most 15 seconds. SqlDataAdapter.Fill opens a closed connection
      ' and closes it again, but leaves an open one open. No transaction is set, so the command
      ' fails if the connection has a pending local transaction; use the transaction overloads in
      ' that case.
      Using cmdCommand As New SqlCommand(strProc, scConnection) With {.CommandTimeout = 15}
        ' AddRange attaches the caller's own SqlParameter objects to this command, and a
        ' SqlParameter can belong to only one parameter collection at a time.
        cmdCommand.Parameters.AddRange(aspParams)
        Using sdaAdapter As New SqlDataAdapter(cmdCommand)
          ' Fill creates the named DataTable if it does not exist and adds rows to it without
          ' clearing the rows already there. When the table has a primary key, incoming rows with
          ' matching keys update the existing rows instead of adding duplicates.
          sdaAdapter.Fill(dsDataSet, FieldNameProductPackaging)
        End Using
      End Using
    Catch Ex As System.Threading.ThreadAbortException
      ' A thread abort is passed on unchanged, so the generic Catch below does not wrap it in an
      ' ApplicationException.
      Throw
    Catch Ex As Exception
      ' Every other failure, including the '@' check above, becomes an ApplicationException that
      ' names the table and keeps the original exception as InnerException.
      Throw New ApplicationException("clsRalbetoDbProductPackaging.Fill: Error retrieving data from table """ & FieldNameProductPackaging & """: " & Ex.Message, Ex)
    End Try

  End Sub

  ''' <summary>
  ''' Uses the same equality filter as the parameter Fill, then adds an ORDER BY, so the rows reach
  ''' the DataTable in that order when it starts empty.
  ''' </summary>
  Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

    Try
      Dim strProc As String
      Dim spParam As SqlClient.SqlParameter

      Dim strParams As New List(Of String)

      strProc = "SELECT" + _
                        " [ProductPackagingID]," + _
                        " [ProductPackaging]" + _
                " FROM [ProductPackaging]"

      For Each spParam In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        strParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
      Next

      If strParams.Count > 0 Then
        strProc = strProc & " WHERE " & Join(strParams.ToArray, " AND ")
      End If
      ' strOrderBy is appended as given, after any WHERE clause.
      strProc = strProc & " ORDER BY " & OrderByTerm(strOrderBy)

      Using cmdCommand As New SqlCommand(strProc, scConnection) With {.CommandTimeout = 15}
        cmdCommand.Parameters.AddRange(aspParams)
        Using sdaAdapter As New SqlDataAdapter(cmdCommand)
          sdaAdapter.Fill(dsDataSet, FieldNameProductPackaging)
        End Using
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      ' Every Fill variant uses the same "clsRalbetoDbProductPackaging.Fill" prefix in its
      ' message, so the text alone does not identify which overload failed.
      Throw New ApplicationException("clsRalbetoDbProductPackaging.Fill: Error retrieving data from table """ & FieldNameProductPackaging & """: " & ex.Message, ex)
    End Try

  End Sub

  Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

    Try
      Dim strProc As String
      Dim spParam As SqlClient.SqlParameter

      Dim strParams As New List(Of String)

      strProc = "SELECT" + _
                        " [ProductPackagingID]," + _
                        " [ProductPackaging]" + _
                " FROM [ProductPackaging]"

      For Each spParam In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        ' The choice depends only on the runtime type of Value; any SqlDbType set on the parameter
        ' plays no part here.
        If TypeOf (spParam.Value) Is String Then
          ' No wildcards are added here: the caller puts % or _ into the value, and a value
          ' without them matches only the exact text.
          strParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
        Else
          strParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
        End If
      Next

      If strParams.Count > 0 Then
        strProc = strProc & " WHERE " & Join(strParams.ToArray, " AND ")
      End If

      Using cmdCommand As New SqlCommand(strProc, scConnection) With {.CommandTimeout = 15}
        cmdCommand.Parameters.AddRange(aspParams)
        Using sdaAdapter As New SqlDataAdapter(cmdCommand)
          sdaAdapter.Fill(dsDataSet, FieldNameProductPackaging)
        End Using
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbProductPackaging.Fill: Error retrieving data from table """ & FieldNameProductPackaging & """: " & ex.Message, ex)
    End Try

  End Sub

  ''' <summary>
  ''' Combines the LIKE-or-equality matching of FillLike with the ordering of FillSort, on a
  ''' connection with no transaction.
  ''' </summary>
  Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

    Try
      Dim strProc As String
      Dim spParam As SqlClient.SqlParameter

      Dim strParams As New List(Of String)

      strProc = "SELECT" + _
                        " [ProductPackagingID]," + _
                        " [ProductPackaging]" + _
                " FROM [ProductPackaging]"

      For Each spParam In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        If TypeOf (spParam.Value) Is String Then
          strParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
        Else
          strParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
        End If
      Next

      If strParams.Count > 0 Then
        strProc = strProc & " WHERE " & Join(strParams.ToArray, " AND ")
      End If
      strProc = strProc & " ORDER BY " & OrderByTerm(strOrderBy)

      Using cmdCommand As New SqlCommand(strProc, scConnection) With {.CommandTimeout = 15}
        cmdCommand.Parameters.AddRange(aspParams)
        Using sdaAdapter As New SqlDataAdapter(cmdCommand)
          sdaAdapter.Fill(dsDataSet, FieldNameProductPackaging)
        End Using
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbProductPackaging.Fill: Error retrieving data from table """ & FieldNameProductPackaging & """: " & ex.Message, ex)
    End Try

  End Sub

  ''' <summary>
  ''' Loads the rows whose ProductPackagingID equals the given ID. When nothing matches, no rows are
  ''' added, but Fill still creates the named table if it is missing.
  ''' </summary>
  Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal intProductPackagingID As Integer)

    Try
      Dim strProc As String

      strProc = "SELECT" + _
                        " [ProductPackagingID]," + _
                        " [ProductPackaging]" + _
                " FROM [ProductPackaging]" + _
                " WHERE [ProductPackagingID] = @ProductPackagingID"

      Using cmdCommand As New SqlCommand(strProc, scConnection) With {.CommandTimeout = 15}
        ' AddWithValue infers the SQL type from the Integer argument, so the parameter is sent as
        ' an int.
        cmdCommand.Parameters.AddWithValue("@ProductPackagingID", intProductPackagingID)
        Using sdaAdapter As New SqlDataAdapter(cmdCommand)
          sdaAdapter.Fill(dsDataSet, FieldNameProductPackaging)
        End Using
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbProductPackaging.Fill: Error retrieving data from table """ & FieldNameProductPackaging & """: " & ex.Message, ex)
    End Try

  End Sub

  ''' <summary>
  ''' Single-ID read with sorting. Here the ORDER BY is part of the one string expression, and
  ''' because + binds tighter than &amp;, the literals are joined first and OrderByTerm's result is
  ''' appended last.
  ''' </summary>
  Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal intProductPackagingID As Integer)

    Try
      Dim strProc As String

      strProc = "SELECT" + _
                        " [ProductPackagingID]," + _
                        " [ProductPackaging]" + _
                " FROM [ProductPackaging]" + _
                " WHERE [ProductPackagingID] = @ProductPackagingID" + _
                " ORDER BY " & OrderByTerm(strOrderBy)

      Using cmdCommand As New SqlCommand(strProc, scConnection) With {.CommandTimeout = 15}
        cmdCommand.Parameters.AddWithValue("@ProductPackagingID", intProductPackagingID)
        Using sdaAdapter As New SqlDataAdapter(cmdCommand)
          sdaAdapter.Fill(dsDataSet, FieldNameProductPackaging)
        End Using
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbProductPackaging.Fill: Error retrieving data from table """ & FieldNameProductPackaging & """: " & ex.Message, ex)
    End Try

  End Sub

  ''' <summary>
  ''' Loads every row through the caller's transaction. stTransaction must belong to scConnection,
  ''' which must already be open. The read therefore sees that transaction's own uncommitted
  ''' changes, and Fill leaves the connection open.
  ''' </summary>
  Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)

    Try
      Dim strProc As String

      strProc = "SELECT" + _
                        " [ProductPackagingID]," + _
                        " [ProductPackaging]" + _
                " FROM [ProductPackaging]"

      ' The three-argument constructor assigns the transaction. Without it, SqlClient rejects the
      ' command on a connection that has a pending local transaction.
      Using cmdCommand As New SqlCommand(strProc, scConnection, stTransaction) With {.CommandTimeout = 15}
        Using sdaAdapter As New SqlDataAdapter(cmdCommand)
          sdaAdapter.Fill(dsDataSet, FieldNameProductPackaging)
        End Using
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbProductPackaging.Fill: Error retrieving data from table """ & FieldNameProductPackaging & """: " & ex.Message, ex)
    End Try

  End Sub

  ''' <summary>
  ''' Loads every row, sorted by the OrderByTerm result, inside the caller's transaction. There is
  ''' no WHERE, so ORDER BY follows FROM directly.
  ''' </summary>
  Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)

    Try
      Dim strProc As String

      strProc = "SELECT" + _
                        " [ProductPackagingID]," + _
                        " [ProductPackaging]" + _
                " FROM [ProductPackaging]" + _
                " ORDER BY " & OrderByTerm(strOrderBy)

      Using cmdCommand As New SqlCommand(strProc, scConnection, stTransaction) With {.CommandTimeout = 15}
        Using sdaAdapter As New SqlDataAdapter(cmdCommand)
          sdaAdapter.Fill(dsDataSet, FieldNameProductPackaging)
        End Using
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbProductPackaging.Fill: Error retrieving data from table """ & FieldNameProductPackaging & """: " & ex.Message, ex)
    End Try

  End Sub

  ''' <summary>
  ''' Equality filter from the parameters, run inside the caller's transaction. As in the other
  ''' parameter overloads, an empty parameter list loads every row.
  ''' </summary>
  Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

    Try
      Dim strProc As String
      Dim spParam As SqlClient.SqlParameter

      Dim strParams As New List(Of String)

      strProc = "SELECT" + _
                        " [ProductPackagingID]," + _
                        " [ProductPackaging]" + _
                " FROM [ProductPackaging]"

      For Each spParam In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        strParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
      Next

      If strParams.Count > 0 Then
        strProc = strProc & " WHERE " & Join(strParams.ToArray, " AND ")
      End If

      ' The transaction is attached before the parameters are added, and the parameter names
      ' checked above are also the placeholders in the SQL text.
      Using cmdCommand As New SqlCommand(strProc, scConnection, stTransaction) With {.CommandTimeout = 15}
        cmdCommand.Parameters.AddRange(aspParams)
        Using sdaAdapter As New SqlDataAdapter(cmdCommand)
          sdaAdapter.Fill(dsDataSet, FieldNameProductPackaging)
        End Using
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbProductPackaging.Fill: Error retrieving data from table """ & FieldNameProductPackaging & """: " & ex.Message, ex)
    End Try

  End Sub

  ''' <summary>
  ''' Filtered and sorted read inside the caller's transaction: the WHERE clause is built first and
  ''' the ORDER BY is appended after it.
  ''' </summary>
  Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
                             ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

    Try
      Dim strProc As String
      Dim spParam As SqlClient.SqlParameter

      Dim strParams As New List(Of String)

      strProc = "SELECT" + _
                        " [ProductPackagingID]," + _
                        " [ProductPackaging]" + _
                " FROM [ProductPackaging]"

      For Each spParam In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        strParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
      Next

      If strParams.Count > 0 Then
        strProc = strProc & " WHERE " & Join(strParams.ToArray, " AND ")
      End If
      strProc = strProc & " ORDER BY " & OrderByTerm(strOrderBy)

      Using cmdCommand As New SqlCommand(strProc, scConnection, stTransaction) With {.CommandTimeout = 15}
        cmdCommand.Parameters.AddRange(aspParams)
        Using sdaAdapter As New SqlDataAdapter(cmdCommand)
          sdaAdapter.Fill(dsDataSet, FieldNameProductPackaging)
        End Using
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbProductPackaging.Fill: Error retrieving data from table """ & FieldNameProductPackaging & """: " & ex.Message, ex)
    End Try

  End Sub

  ''' <summary>
  ''' LIKE-or-equality filter inside the caller's transaction, with the same string test on each
  ''' parameter's Value as FillLike.
  ''' </summary>
  Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, _
                             ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

    Try
      Dim strProc As String
      Dim spParam As SqlClient.SqlParameter

      Dim strParams As New List(Of String)

      strProc = "SELECT" + _
                        " [ProductPackagingID]," + _
                        " [ProductPackaging]" + _
                " FROM [ProductPackaging]"

      For Each spParam In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        ' Nothing and DBNull values are not String, so they fall to the "=" branch.
        If TypeOf (spParam.Value) Is String Then
          strParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
        Else
          strParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
        End If
      Next

      If strParams.Count > 0 Then
        strProc = strProc & " WHERE " & Join(strParams.ToArray, " AND ")
      End If

      Using cmdCommand As New SqlCommand(strProc, scConnection, stTransaction) With {.CommandTimeout = 15}
        cmdCommand.Parameters.AddRange(aspParams)
        Using sdaAdapter As New SqlDataAdapter(cmdCommand)
          sdaAdapter.Fill(dsDataSet, FieldNameProductPackaging)
        End Using
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbProductPackaging.Fill: Error retrieving data from table """ & FieldNameProductPackaging & """: " & ex.Message, ex)
    End Try

  End Sub

  ''' <summary>
  ''' Transactional counterpart of FillLikeSort: the matching rules of FillLike plus the ORDER BY
  ''' from OrderByTerm.
  ''' </summary>
  Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
                                 ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

    Try
      Dim strProc As String
      Dim spParam As SqlClient.SqlParameter

      Dim strParams As New List(Of String)

      strProc = "SELECT" + _
                        " [ProductPackagingID]," + _
                        " [ProductPackaging]" + _
                " FROM [ProductPackaging]"

      For Each spParam In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        If TypeOf (spParam.Value) Is String Then
          strParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
        Else
          strParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
        End If
      Next

      If strParams.Count > 0 Then
        strProc = strProc & " WHERE " & Join(strParams.ToArray, " AND ")
      End If
      strProc = strProc & " ORDER BY " & OrderByTerm(strOrderBy)

      Using cmdCommand As New SqlCommand(strProc, scConnection, stTransaction) With {.CommandTimeout = 15}
        cmdCommand.Parameters.AddRange(aspParams)
        Using sdaAdapter As New SqlDataAdapter(cmdCommand)
          sdaAdapter.Fill(dsDataSet, FieldNameProductPackaging)
        End Using
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbProductPackaging.Fill: Error retrieving data from table """ & FieldNameProductPackaging & """: " & ex.Message, ex)
    End Try

  End Sub

  ''' <summary>
  ''' Reads the rows with the given ID inside the caller's transaction, so a row that the same
  ''' transaction inserted but has not committed is found.
  ''' </summary>
  Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, _
                         ByVal stTransaction As SqlTransaction, ByVal intProductPackagingID As Integer)

    Try
      Dim strProc As String

      strProc = "SELECT" + _
                        " [ProductPackagingID]," + _
                        " [ProductPackaging]" + _
                " FROM [ProductPackaging]" + _
                " WHERE [ProductPackagingID] = @ProductPackagingID"

      Using cmdCommand As New SqlCommand(strProc, scConnection, stTransaction) With {.CommandTimeout = 15}
        cmdCommand.Parameters.AddWithValue("@ProductPackagingID", intProductPackagingID)
        Using sdaAdapter As New SqlDataAdapter(cmdCommand)
          sdaAdapter.Fill(dsDataSet, FieldNameProductPackaging)
        End Using
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbProductPackaging.Fill: Error retrieving data from table """ & FieldNameProductPackaging & """: " & ex.Message, ex)
    End Try

  End Sub

  ''' <summary>
  ''' Deletes the rows with the given ID. A missing ID deletes nothing and raises no error, because
  ''' the affected-row count from ExecuteNonQuery is discarded.
  ''' </summary>
  Friend Shared Sub Delete(ByVal intProductPackagingID As Integer)
    Try
      Dim strProc As String

      strProc = "DELETE FROM [ProductPackaging] WHERE [ProductPackagingID] = @ProductPackagingID"

      ' This overload owns its connection: it opens one from Connection.RalbetoConnectionString and
      ' disposes it, so the delete cannot take part in a caller's transaction.
      Using scConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
        ' The connection must be open before ExecuteNonQuery; unlike the adapter, a command does
        ' not open it itself.
        scConnection.Open()
        Using cmdCommand As New SqlClient.SqlCommand(strProc, scConnection) With {.CommandTimeout = 15}
          cmdCommand.Parameters.AddWithValue("@ProductPackagingID", intProductPackagingID)
          cmdCommand.ExecuteNonQuery()
        End Using
        ' Close runs only on success; when an exception is thrown, the Using still disposes the
        ' connection.
        scConnection.Close()
      End Using
    Catch Ex As System.Threading.ThreadAbortException
      Throw
    Catch Ex As Exception
      Throw New ApplicationException("clsRalbetoDbProductPackaging.Delete: Error deleting data from table """ & FieldNameProductPackaging & """: " & Ex.Message, Ex)
    End Try
  End Sub

  ''' <summary>
  ''' Deletes the rows that match all the parameters, on a connection of its own. With no parameters
  ''' the statement has no WHERE and removes every row of ProductPackaging.
  ''' </summary>
  Friend Shared Sub Delete(ByVal ParamArray aspParams() As SqlClient.SqlParameter)
    Try
      Dim strProc As String
      Dim spParam As SqlClient.SqlParameter
      Dim strParams As New List(Of String)

      strProc = "DELETE FROM [ProductPackaging]"

      Using scConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
        ' The connection is opened before the names are checked; if the check throws, the Using
        ' disposes the connection and the Catch wraps the message.
        scConnection.Open()

        For Each spParam In aspParams
          If Not spParam.ParameterName.StartsWith("@") Then
            Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
          End If
          ' The condition is built exactly as in the Fill overloads, e.g. "@ProductPackaging"
          ' gives "[ProductPackaging] = @ProductPackaging".
          strParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
        Next
        If strParams.Count > 0 Then
          strProc = strProc & " WHERE " & Join(strParams.ToArray, " AND ")
        End If

        Using cmdCommand As New SqlClient.SqlCommand(strProc, scConnection) With {.CommandTimeout = 15}
          cmdCommand.Parameters.AddRange(aspParams)
          cmdCommand.ExecuteNonQuery()
        End Using
        scConnection.Close()
      End Using
    Catch Ex As System.Threading.ThreadAbortException
      Throw
    Catch Ex As Exception
      Throw New ApplicationException("clsRalbetoDbProductPackaging.Delete: Error deleting data from table """ & FieldNameProductPackaging & """: " & Ex.Message, Ex)
    End Try
  End Sub

  ''' <summary>
  ''' Deletes by ID on the caller's connection, which must already be open and is left open. No
  ''' transaction is attached, so this fails if the connection has a pending local transaction.
  ''' </summary>
  Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal intProductPackagingID As Integer)

    Try
      Dim strProc As String

      strProc = "DELETE FROM [ProductPackaging] WHERE [ProductPackagingID] = @ProductPackagingID"

      Using cmdCommand As New SqlClient.SqlCommand(strProc, scConnection) With {.CommandTimeout = 15}
        cmdCommand.Parameters.AddWithValue("@ProductPackagingID", intProductPackagingID)
        cmdCommand.ExecuteNonQuery()
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbProductPackaging.Delete: Error deleting data from table """ & FieldNameProductPackaging & """: " & ex.Message, ex)
    End Try

  End Sub

  ''' <summary>
  ''' Parameter delete on the caller's open connection. As with the self-connecting overload, an
  ''' empty parameter list deletes every row.
  ''' </summary>
  Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
    Try
      Dim strProc As String
      Dim spParam As SqlClient.SqlParameter
      Dim strParams As New List(Of String)

      strProc = "DELETE FROM [ProductPackaging]"

      For Each spParam In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        strParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
      Next
      If strParams.Count > 0 Then
        strProc = strProc & " WHERE " & Join(strParams.ToArray, " AND ")
      End If

      Using cmdCommand As New SqlClient.SqlCommand(strProc, scConnection) With {.CommandTimeout = 15}
        cmdCommand.Parameters.AddRange(aspParams)
        ' The affected-row count is discarded, so matching no rows is not an error.
        cmdCommand.ExecuteNonQuery()
      End Using
    Catch Ex As System.Threading.ThreadAbortException
      Throw
    Catch Ex As Exception
      Throw New ApplicationException("clsRalbetoDbProductPackaging.Delete: Error deleting data from table """ & FieldNameProductPackaging & """: " & Ex.Message, Ex)
    End Try
  End Sub

  ''' <summary>
  ''' Deletes by ID inside the caller's transaction: the delete becomes permanent only when the
  ''' caller commits, and a rollback restores the rows.
  ''' </summary>
  Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, _
                           ByVal stTransaction As SqlClient.SqlTransaction, ByVal intProductPackagingID As Integer)

    Try
      Dim strProc As String

      strProc = "DELETE FROM [ProductPackaging] WHERE [ProductPackagingID] = @ProductPackagingID"

      ' stTransaction must have been started on scConnection, or SqlClient rejects the command.
      Using cmdCommand As New SqlClient.SqlCommand(strProc, scConnection, stTransaction) With {.CommandTimeout = 15}
        cmdCommand.Parameters.AddWithValue("@ProductPackagingID", intProductPackagingID)
        cmdCommand.ExecuteNonQuery()
      End Using
    Catch Ex As System.Threading.ThreadAbortException
      Throw
    Catch Ex As Exception
      Throw New ApplicationException("clsRalbetoDbProductPackaging.Delete: Error deleting data from table """ & FieldNameProductPackaging & """: " & Ex.Message, Ex)
    End Try

  End Sub

End Class
