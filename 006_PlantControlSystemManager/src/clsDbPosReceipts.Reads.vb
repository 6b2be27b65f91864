' Reads rows of the PosReceipts SQL Server table into typed objects: one row (clsDrPosReceipts), a
' table (clsDtPosReceipts) or a dataset (clsDsPosReceipts). Every method selects the same three
' columns. Some add a WHERE clause, either a fixed ReceiptName match or one built from caller
' SqlParameters whose names double as column names, and some append an ORDER BY taken from
' OrderByTerm. Each call opens its own connection from Connection.PcsConnectionString and fills
' through a SqlDataAdapter, so calls share no state beyond that connection string. Any failure
' other than a thread abort is rethrown as an ApplicationException carrying a method label, the
' table name and the original exception.
#Region "clsDbPosReceipts"

Imports System
Imports System.Collections.Generic
Imports System.Data.Sql
Imports System.Data.SqlClient
Imports PlantControlSystemManager.modGlobals

Partial Friend NotInheritable Class clsDbPosReceipts

#Region "Public Methods"

  Friend Shared Function GetDataRowLike( _
    ByVal ParamArray aspParams() As SqlParameter) As clsDrPosReceipts

    Dim drData As clsDrPosReceipts = Nothing
    Dim strSQL As String
    Try
      Dim drpParam As SqlParameter
      ' Holds one predicate text per parameter, later joined with AND in parameter order.
      Dim aslParameters As List(Of String) = New List(Of String)

      ' Base query, with the WHERE clause appended after the loop only when there is at least one
      ' parameter.
      strSQL = "SELECT [ReceiptName], [ReceiptSortOrder], [ReceiptXslt] " & _
               "FROM [PosReceipts]"

      For Each drpParam In aspParams
        ' This throw sits inside the Try, so the general Catch below wraps it. The caller sees
        ' "clsDbPosReceipts.GetDataRow: Error retrieving data from table "PosReceipts": Parameter
        ' name missing leading '@'. Parameter: x", with this exception as InnerException.
        If drpParam.ParameterName.StartsWith("@") = False Then
          Throw New ApplicationException( _
            "Parameter name missing leading '@'. Parameter: " & _
            drpParam.ParameterName)
        End If

        ' TypeOf ... Is String is False for Nothing and for DBNull.Value, so those go to the
        ' equality branch. Under SQL Server's default ANSI_NULLS setting, "= NULL" matches no row.
        If TypeOf drpParam.Value Is String Then
          ' Trim removes every leading and trailing '@', so "@ReceiptName" yields the column
          ' "[ReceiptName]". Wildcards come only from the value the caller supplies; a value with
          ' no % or _ behaves like an exact match.
          aslParameters.Add("[" & drpParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & drpParam.ParameterName)
        Else
          aslParameters.Add("[" & drpParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & drpParam.ParameterName)
        End If
      Next drpParam
      ' With no parameters (an empty ParamArray), the query has no WHERE clause and the first row
      ' of the whole table is returned.
      If aslParameters.Count > 0 Then
        strSQL &= " WHERE " & Join(aslParameters.ToArray, " AND ")
      End If

      ' A new connection is opened for each call. The Using blocks dispose the connection, command
      ' and adapter even when an exception leaves early.
      Using sqlconConnection As New SqlConnection( _
                                  Connection.PcsConnectionString)

        sqlconConnection.Open()
        Using sqlcmdCommand As New SqlCommand( _
                      strSQL, sqlconConnection)
          ' The timeout is in seconds and applies to the single SELECT run by Fill.
          sqlcmdCommand.CommandTimeout = 30
          ' The SQL text refers to each value by its ParameterName, so the same objects must be
          ' added here. A SqlParameter already held by another command's collection makes AddRange
          ' throw ArgumentException.
          sqlcmdCommand.Parameters.AddRange(aspParams)
          Using sqldaAdapter As New SqlDataAdapter( _
                                        sqlcmdCommand)

            Using dtData As New clsDtPosReceipts
              sqldaAdapter.Fill(dtData)

              ' The query has no ORDER BY, so when several rows match, which one ends up at
              ' Rows(0) is not fixed; the rest are dropped. The cast depends on clsDtPosReceipts
              ' creating clsDrPosReceipts rows.
              If dtData.Rows.Count > 0 Then
                drData = CType(dtData.Rows(0), clsDrPosReceipts)
              End If
            End Using ' dtData
          End Using ' sqldaAdapter
        End Using ' sqlcmdCommand
        ' Reached only on success; on any exception the surrounding Using closes the connection
        ' through Dispose.
        sqlconConnection.Close()
      End Using ' sqlconConnection
    Catch ex As System.Threading.ThreadAbortException
      ' silently rethrow this exception because it is just the 
      ' server's way of knowing the client has terminated the 
      ' connection, and has nothing to do with the application
      Throw

    Catch ex As Exception
      ' The ThreadAbortException clause above must stay before this one, because VB runs the first
      ' Catch whose type matches. Moved after it, aborts would be wrapped too.
      Throw New ApplicationException( _
                "clsDbPosReceipts.GetDataRow: " & _
                "Error retrieving data from table """ & _
                "PosReceipts" & """: " & _
                ex.Message, ex)
    End Try

    ' Nothing here means no row matched the filter; it is not an error.
    Return drData
  End Function

  ''' <summary>
  ''' Exact-match lookup on ReceiptName that returns the first matching row or Nothing. If
  ''' strReceiptName is Nothing, the parameter has no value, execution fails, and the caller
  ''' receives the wrapped ApplicationException.
  ''' </summary>
  Friend Shared Function GetDataRow( _
    ByVal strReceiptName As String) As clsDrPosReceipts

    Dim drData As clsDrPosReceipts = Nothing
    Dim strSQL As String
    Try
      strSQL = "SELECT [ReceiptName], [ReceiptSortOrder], [ReceiptXslt] " & _
               "FROM [PosReceipts] " & _
               "WHERE [ReceiptName] = @ReceiptName"

      Using sqlconConnection As New SqlConnection( _
                                  Connection.PcsConnectionString)

        sqlconConnection.Open()
        Using sqlcmdCommand As New SqlCommand( _
                      strSQL, sqlconConnection)
          sqlcmdCommand.CommandTimeout = 30
          ' AddWithValue infers the SQL type from the String argument, sending it as nvarchar.
          sqlcmdCommand.Parameters.AddWithValue( _
                    "@ReceiptName", strReceiptName)
          Using sqldaAdapter As New SqlDataAdapter( _
                                        sqlcmdCommand)

            Using dtData As New clsDtPosReceipts
              sqldaAdapter.Fill(dtData)

              ' If more than one row has the same ReceiptName, only the first returned is kept.
              If dtData.Rows.Count > 0 Then
                drData = CType(dtData.Rows(0), clsDrPosReceipts)
              End If
            End Using ' dtData
          End Using ' sqldaAdapter
        End Using ' sqlcmdCommand
        sqlconConnection.Close()
      End Using ' sqlconConnection
    Catch ex As System.Threading.ThreadAbortException
      ' silently rethrow this exception because it is just the 
      ' server's way of knowing the client has terminated the 
      ' connection, and has nothing to do with the application
      Throw

    Catch ex As Exception
      Throw New ApplicationException( _
                "clsDbPosReceipts.GetDataRow: " & _
                "Error retrieving data from table """ & _
                "PosReceipts" & """: " & _
                ex.Message, ex)
    End Try

    ' Nothing when no receipt has that name.
    Return drData
  End Function

  ''' <summary>
  ''' Returns every row, unfiltered and in no fixed order. An empty PosReceipts table gives an empty
  ''' table object, not Nothing.
  ''' </summary>
  Friend Shared Function GetDataTable() As clsDtPosReceipts

    Dim dtData As clsDtPosReceipts
    Dim strSQL As String
    Try
      strSQL = "SELECT [ReceiptName], [ReceiptSortOrder], [ReceiptXslt] " & _
               "FROM [PosReceipts]"

      Using sqlconConnection As New SqlConnection( _
                                  Connection.PcsConnectionString)

        sqlconConnection.Open()
        Using sqlcmdCommand As New SqlCommand( _
                      strSQL, sqlconConnection)
          sqlcmdCommand.CommandTimeout = 30
          Using sqldaAdapter As New SqlDataAdapter( _
                                        sqlcmdCommand)

            ' The table is created only after the connection and command are set up. On failure
            ' the method throws before the Return, so an unassigned dtData is never returned.
            dtData = New clsDtPosReceipts

            sqldaAdapter.Fill(dtData)
          End Using ' sqldaAdapter
        End Using ' sqlcmdCommand
        sqlconConnection.Close()
      End Using ' sqlconConnection
    Catch ex As System.Threading.ThreadAbortException
      ' silently rethrow this exception because it is just the 
      ' server's way of knowing the client has terminated the 
      ' connection, and has nothing to do with the application
      Throw

    Catch ex As Exception
      Throw New ApplicationException( _
                "clsDbPosReceipts.GetDataTable: " & _
                "Error retrieving data from table """ & _
                "PosReceipts" & """: " & _
                ex.Message, ex)
    End Try

    ' Holds whatever rows the SELECT returned, possibly none.
    Return dtData
  End Function
  ''' <summary>
  ''' Same as the unfiltered GetDataTable, but the rows are sorted. The text returned by OrderByTerm
  ''' is spliced into the SQL as-is, so it must form a valid ORDER BY expression.
  ''' </summary>
  Friend Shared Function GetDataTableSort( _
    ByVal strOrderBy As String) As clsDtPosReceipts

    Dim dtData As clsDtPosReceipts
    Dim strSQL As String
    Try
      strSQL = "SELECT [ReceiptName], [ReceiptSortOrder], [ReceiptXslt] " & _
               "FROM [PosReceipts] ORDER BY " & OrderByTerm(strOrderBy)

      Using sqlconConnection As New SqlConnection( _
                                  Connection.PcsConnectionString)

        sqlconConnection.Open()
        Using sqlcmdCommand As New SqlCommand( _
                      strSQL, sqlconConnection)
          sqlcmdCommand.CommandTimeout = 30
          Using sqldaAdapter As New SqlDataAdapter( _
                                        sqlcmdCommand)

            dtData = New clsDtPosReceipts

            sqldaAdapter.Fill(dtData)
          End Using ' sqldaAdapter
        End Using ' sqlcmdCommand
        sqlconConnection.Close()
      End Using ' sqlconConnection
    Catch ex As System.Threading.ThreadAbortException
      ' silently rethrow this exception because it is just the 
      ' server's way of knowing the client has terminated the 
      ' connection, and has nothing to do with the application
      Throw

    Catch ex As Exception
      Throw New ApplicationException( _
                "clsDbPosReceipts.GetDataTable: " & _
                "Error retrieving data from table """ & _
                "PosReceipts" & """: " & _
                ex.Message, ex)
    End Try

    Return dtData
  End Function

  Friend Shared Function GetDataTable( _
    ByVal ParamArray aspParams() As SqlParameter) As clsDtPosReceipts

    Dim dtData As clsDtPosReceipts
    Dim strSQL As String
    Try
      Dim drpParam As SqlParameter
      Dim aslParameters As List(Of String) = New List(Of String)

      strSQL = "SELECT [ReceiptName], [ReceiptSortOrder], [ReceiptXslt] " & _
               "FROM [PosReceipts]"

      For Each drpParam In aspParams
        ' A misnamed parameter throws here before any connection is opened, and the general Catch
        ' wraps the exception.
        If drpParam.ParameterName.StartsWith("@") = False Then
          Throw New ApplicationException( _
            "Parameter name missing leading '@'. Parameter: " & _
            drpParam.ParameterName)
        End If

        ' Column names come from the parameter names, so a name that is not a PosReceipts column
        ' fails when SQL Server executes the query.
        aslParameters.Add("[" & drpParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & drpParam.ParameterName)
      Next drpParam
      ' Empty ParamArray: no WHERE, so this behaves like the parameterless GetDataTable.
      If aslParameters.Count > 0 Then
        strSQL &= " WHERE " & Join(aslParameters.ToArray, " AND ")
      End If

      Using sqlconConnection As New SqlConnection( _
                                  Connection.PcsConnectionString)

        sqlconConnection.Open()
        Using sqlcmdCommand As New SqlCommand( _
                      strSQL, sqlconConnection)
          sqlcmdCommand.CommandTimeout = 30
          ' The parameters added here are the ones the WHERE text names; names and values must
          ' match one to one.
          sqlcmdCommand.Parameters.AddRange(aspParams)
          Using sqldaAdapter As New SqlDataAdapter( _
                                        sqlcmdCommand)

            dtData = New clsDtPosReceipts

            sqldaAdapter.Fill(dtData)
          End Using ' sqldaAdapter
        End Using ' sqlcmdCommand
        sqlconConnection.Close()
      End Using ' sqlconConnection
    Catch ex As System.Threading.ThreadAbortException
      ' silently rethrow this exception because it is just the 
      ' server's way of knowing the client has terminated the 
      ' connection, and has nothing to do with the application
      Throw

    Catch ex As Exception
      Throw New ApplicationException( _
                "clsDbPosReceipts.GetDataTable: " & _
                "Error retrieving data from table """ & _
                "PosReceipts" & """: " & _
                ex.Message, ex)
    End Try

    Return dtData
  End Function
  ''' <summary>
  ''' Equality-filtered and sorted. The WHERE clause, if any, is built first because SQL requires
  ''' WHERE before ORDER BY. strOrderBy comes first in the signature because a ParamArray must be
  ''' the last parameter.
  ''' </summary>
  Friend Shared Function GetDataTableSort( _
    ByVal strOrderBy As String, _
    ByVal ParamArray aspParams() As SqlParameter) As clsDtPosReceipts

    Dim dtData As clsDtPosReceipts
    Dim strSQL As String
    Try
      Dim drpParam As SqlParameter
      Dim aslParameters As List(Of String) = New List(Of String)

      strSQL = "SELECT [ReceiptName], [ReceiptSortOrder], [ReceiptXslt] " & _
               "FROM [PosReceipts]"

      For Each drpParam In aspParams
        If drpParam.ParameterName.StartsWith("@") = False Then
          Throw New ApplicationException( _
            "Parameter name missing leading '@'. Parameter: " & _
            drpParam.ParameterName)
        End If

        ' Each parameter adds an equality predicate; two parameters give "[A] = @A AND [B] = @B".
        aslParameters.Add("[" & drpParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & drpParam.ParameterName)
      Next drpParam
      If aslParameters.Count > 0 Then
        strSQL &= " WHERE " & Join(aslParameters.ToArray, " AND ")
      End If
      ' Appended after the optional WHERE, so with no parameters the query is just SELECT ...
      ' ORDER BY.
      strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

      Using sqlconConnection As New SqlConnection( _
                                  Connection.PcsConnectionString)

        sqlconConnection.Open()
        Using sqlcmdCommand As New SqlCommand( _
                      strSQL, sqlconConnection)
          sqlcmdCommand.CommandTimeout = 30
          ' The ORDER BY text has no placeholders, so only the filter parameters need adding.
          sqlcmdCommand.Parameters.AddRange(aspParams)
          Using sqldaAdapter As New SqlDataAdapter( _
                                        sqlcmdCommand)

            dtData = New clsDtPosReceipts

            sqldaAdapter.Fill(dtData)
          End Using ' sqldaAdapter
        End Using ' sqlcmdCommand
        sqlconConnection.Close()
      End Using ' sqlconConnection
    Catch ex As System.Threading.ThreadAbortException
      ' silently rethrow this exception because it is just the 
      ' server's way of knowing the client has terminated the 
      ' connection, and has nothing to do with the application
      Throw

    Catch ex As Exception
      Throw New ApplicationException( _
                "clsDbPosReceipts.GetDataTable: " & _
                "Error retrieving data from table """ & _
                "PosReceipts" & """: " & _
                ex.Message, ex)
    End Try

    Return dtData
  End Function

  ''' <summary>
  ''' Same predicate rules as GetDataRowLike (LIKE for String values, equality otherwise), but all
  ''' matching rows are returned instead of the first.
  ''' </summary>
  Friend Shared Function GetDataTableLike( _
    ByVal ParamArray aspParams() As SqlParameter) As clsDtPosReceipts

    Dim dtData As clsDtPosReceipts
    Dim strSQL As String
    Try
      Dim drpParam As SqlParameter
      Dim aslParameters As List(Of String) = New List(Of String)

      strSQL = "SELECT [ReceiptName], [ReceiptSortOrder], [ReceiptXslt] " & _
               "FROM [PosReceipts]"

      For Each drpParam In aspParams
        If drpParam.ParameterName.StartsWith("@") = False Then
          Throw New ApplicationException( _
            "Parameter name missing leading '@'. Parameter: " & _
            drpParam.ParameterName)
        End If

        ' The choice depends on the runtime type of Value. A number passed as a String, such as
        ' "3", gets LIKE, while the Integer 3 gets equality.
        If TypeOf drpParam.Value Is String Then
          aslParameters.Add("[" & drpParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & drpParam.ParameterName)
        Else
          aslParameters.Add("[" & drpParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & drpParam.ParameterName)
        End If
      Next drpParam
      If aslParameters.Count > 0 Then
        ' The predicates joined with " AND " narrow the result: a row must satisfy every one.
        strSQL &= " WHERE " & Join(aslParameters.ToArray, " AND ")
      End If

      Using sqlconConnection As New SqlConnection( _
                                  Connection.PcsConnectionString)

        sqlconConnection.Open()
        Using sqlcmdCommand As New SqlCommand( _
                      strSQL, sqlconConnection)
          sqlcmdCommand.CommandTimeout = 30
          sqlcmdCommand.Parameters.AddRange(aspParams)
          Using sqldaAdapter As New SqlDataAdapter( _
                                        sqlcmdCommand)

            dtData = New clsDtPosReceipts

            ' Every matching row is loaded into the typed table; none are dropped.
            sqldaAdapter.Fill(dtData)
          End Using ' sqldaAdapter
        End Using ' sqlcmdCommand
        sqlconConnection.Close()
      End Using ' sqlconConnection
    Catch ex As System.Threading.ThreadAbortException
      ' silently rethrow this exception because it is just the 
      ' server's way of knowing the client has terminated the 
      ' connection, and has nothing to do with the application
      Throw

    Catch ex As Exception
      Throw New ApplicationException( _
                "clsDbPosReceipts.GetDataTable: " & _
                "Error retrieving data from table """ & _
                "PosReceipts" & """: " & _
                ex.Message, ex)
    End Try

    Return dtData
  End Function
  ''' <summary>
  ''' Combines the LIKE/equality filter of GetDataTableLike with the ORDER BY from OrderByTerm. The
  ''' order string is the first argument, and the filter parameters follow in any number.
  ''' </summary>
  Friend Shared Function GetDataTableLikeSort( _
    ByVal strOrderBy As String, _
    ByVal ParamArray aspParams() As SqlParameter) As clsDtPosReceipts

    Dim dtData As clsDtPosReceipts
    Dim strSQL As String
    Try
      Dim drpParam As SqlParameter
      Dim aslParameters As List(Of String) = New List(Of String)

      strSQL = "SELECT [ReceiptName], [ReceiptSortOrder], [ReceiptXslt] " & _
               "FROM [PosReceipts]"

      For Each drpParam In aspParams
        If drpParam.ParameterName.StartsWith("@") = False Then
          Throw New ApplicationException( _
            "Parameter name missing leading '@'. Parameter: " & _
            drpParam.ParameterName)
        End If

        ' String values get LIKE, so sorting happens over the pattern-matched rows.
        If TypeOf drpParam.Value Is String Then
          aslParameters.Add("[" & drpParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & drpParam.ParameterName)
        Else
          aslParameters.Add("[" & drpParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & drpParam.ParameterName)
        End If
      Next drpParam
      If aslParameters.Count > 0 Then
        strSQL &= " WHERE " & Join(aslParameters.ToArray, " AND ")
      End If
      ' Must come after the WHERE text; appending it earlier would put ORDER BY before WHERE and
      ' make the statement invalid.
      strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

      Using sqlconConnection As New SqlConnection( _
                                  Connection.PcsConnectionString)

        sqlconConnection.Open()
        Using sqlcmdCommand As New SqlCommand( _
                      strSQL, sqlconConnection)
          sqlcmdCommand.CommandTimeout = 30
          sqlcmdCommand.Parameters.AddRange(aspParams)
          Using sqldaAdapter As New SqlDataAdapter( _
                                        sqlcmdCommand)

            dtData = New clsDtPosReceipts

            sqldaAdapter.Fill(dtData)
          End Using ' sqldaAdapter
        End Using ' sqlcmdCommand
        sqlconConnection.Close()
      End Using ' sqlconConnection
    Catch ex As System.Threading.ThreadAbortException
      ' silently rethrow this exception because it is just the 
      ' server's way of knowing the client has terminated the 
      ' connection, and has nothing to do with the application
      Throw

    Catch ex As Exception
      Throw New ApplicationException( _
                "clsDbPosReceipts.GetDataTable: " & _
                "Error retrieving data from table """ & _
                "PosReceipts" & """: " & _
                ex.Message, ex)
    End Try

    Return dtData
  End Function

  ''' <summary>
  ''' Returns all rows whose ReceiptName equals the argument, zero or more, where GetDataRow keeps
  ''' only the first. Passing Nothing makes execution fail and ends in the wrapped
  ''' ApplicationException.
  ''' </summary>
  Friend Shared Function GetDataTable( _
    ByVal strReceiptName As String) As clsDtPosReceipts

    Dim dtData As clsDtPosReceipts
    Dim strSQL As String
    Try
      strSQL = "SELECT [ReceiptName], [ReceiptSortOrder], [ReceiptXslt] " & _
               "FROM [PosReceipts] " & _
               "WHERE [ReceiptName] = @ReceiptName"

      Using sqlconConnection As New SqlConnection( _
                                  Connection.PcsConnectionString)

        sqlconConnection.Open()
        Using sqlcmdCommand As New SqlCommand( _
                      strSQL, sqlconConnection)
          sqlcmdCommand.CommandTimeout = 30
          ' Same inferred nvarchar parameter as in GetDataRow; the name must match the
          ' @ReceiptName placeholder in the text.
          sqlcmdCommand.Parameters.AddWithValue( _
                    "@ReceiptName", strReceiptName)
          Using sqldaAdapter As New SqlDataAdapter( _
                                        sqlcmdCommand)

            dtData = New clsDtPosReceipts

            sqldaAdapter.Fill(dtData)
          End Using ' sqldaAdapter
        End Using ' sqlcmdCommand
        sqlconConnection.Close()
      End Using ' sqlconConnection
    Catch ex As System.Threading.ThreadAbortException
      ' silently rethrow this exception because it is just the 
      ' server's way of knowing the client has terminated the 
      ' connection, and has nothing to do with the application
      Throw

    Catch ex As Exception
      Throw New ApplicationException( _
                "clsDbPosReceipts.GetDataTable: " & _
                "Error retrieving data from table """ & _
                "PosReceipts" & """: " & _
                ex.Message, ex)
    End Try

    Return dtData
  End Function
  ''' <summary>
  ''' Exact ReceiptName filter plus the sort from OrderByTerm. Both arguments are Strings, so the
  ''' order string must be passed first.
  ''' </summary>
  Friend Shared Function GetDataTableSort( _
    ByVal strOrderBy As String, _
    ByVal strReceiptName As String) As clsDtPosReceipts

    Dim dtData As clsDtPosReceipts
    Dim strSQL As String
    Try
      ' The WHERE is fixed here and the ORDER BY follows it in one literal. Sorting only matters
      ' when several rows share the name.
      strSQL = "SELECT [ReceiptName], [ReceiptSortOrder], [ReceiptXslt] " & _
               "FROM [PosReceipts] " & _
               "WHERE [ReceiptName] = @ReceiptName " & _
               "ORDER BY " & OrderByTerm(strOrderBy)

      Using sqlconConnection As New SqlConnection( _
                                  Connection.PcsConnectionString)

        sqlconConnection.Open()
        Using sqlcmdCommand As New SqlCommand( _
                      strSQL, sqlconConnection)
          sqlcmdCommand.CommandTimeout = 30
          sqlcmdCommand.Parameters.AddWithValue( _
                    "@ReceiptName", strReceiptName)
          Using sqldaAdapter As New SqlDataAdapter( _
                                        sqlcmdCommand)

            dtData = New clsDtPosReceipts

            sqldaAdapter.Fill(dtData)
          End Using ' sqldaAdapter
        End Using ' sqlcmdCommand
        sqlconConnection.Close()
      End Using ' sqlconConnection
    Catch ex As System.Threading.ThreadAbortException
      ' silently rethrow this exception because it is just the 
      ' server's way of knowing the client has terminated the 
      ' connection, and has nothing to do with the application
      Throw

    Catch ex As Exception
      Throw New ApplicationException( _
                "clsDbPosReceipts.GetDataTable: " & _
                "Error retrieving data from table """ & _
                "PosReceipts" & """: " & _
                ex.Message, ex)
    End Try

    Return dtData
  End Function

  ''' <summary>
  ''' Loads every row into a new typed dataset instead of a bare table, for callers that need a
  ''' DataSet container.
  ''' </summary>
  Friend Shared Function GetDataSet() As clsDsPosReceipts

    Dim dsData As clsDsPosReceipts
    Dim strSQL As String
    Try
      strSQL = "SELECT [ReceiptName], [ReceiptSortOrder], [ReceiptXslt] " & _
               "FROM [PosReceipts]"

      Using sqlconConnection As New SqlConnection( _
                                  Connection.PcsConnectionString)

        sqlconConnection.Open()
        Using sqlcmdCommand As New SqlCommand( _
                      strSQL, sqlconConnection)
          sqlcmdCommand.CommandTimeout = 30
          Using sqldaAdapter As New SqlDataAdapter( _
                                        sqlcmdCommand)

            dsData = New clsDsPosReceipts
            ' The rows go into the dataset table named "PosReceipts". If the typed dataset has no
            ' table of that name, the adapter creates one.
            sqldaAdapter.Fill(dsData, "PosReceipts")
          End Using ' sqldaAdapter
        End Using ' sqlcmdCommand
        sqlconConnection.Close()
      End Using ' sqlconConnection
    Catch ex As System.Threading.ThreadAbortException
      ' silently rethrow this exception because it is just the 
      ' server's way of knowing the client has terminated the 
      ' connection, and has nothing to do with the application
      Throw

    Catch ex As Exception
      Throw New ApplicationException( _
                "clsDbPosReceipts.GetDataSet: " & _
                "Error retrieving data from table """ & _
                "PosReceipts" & """: " & _
                ex.Message, ex)
    End Try

    Return dsData
  End Function
  ''' <summary>
  ''' Dataset counterpart of GetDataTableSort, with the same OrderByTerm splice and the same
  ''' "PosReceipts" table name.
  ''' </summary>
  Friend Shared Function GetDataSetSort( _
    ByVal strOrderBy As String) As clsDsPosReceipts

    Dim dsData As clsDsPosReceipts
    Dim strSQL As String
    Try
      strSQL = "SELECT [ReceiptName], [ReceiptSortOrder], [ReceiptXslt] " & _
               "FROM [PosReceipts] ORDER BY " & OrderByTerm(strOrderBy)

      Using sqlconConnection As New SqlConnection( _
                                  Connection.PcsConnectionString)

        sqlconConnection.Open()
        Using sqlcmdCommand As New SqlCommand( _
                      strSQL, sqlconConnection)
          sqlcmdCommand.CommandTimeout = 30
          Using sqldaAdapter As New SqlDataAdapter( _
                                        sqlcmdCommand)

            dsData = New clsDsPosReceipts
            ' Rows are added in the order the ORDER BY returns them.
            sqldaAdapter.Fill(dsData, "PosReceipts")
          End Using ' sqldaAdapter
        End Using ' sqlcmdCommand
        sqlconConnection.Close()
      End Using ' sqlconConnection
    Catch ex As System.Threading.ThreadAbortException
      ' silently rethrow this exception because it is just the 
      ' server's way of knowing the client has terminated the 
      ' connection, and has nothing to do with the application
      Throw

    Catch ex As Exception
      Throw New ApplicationException( _
                "clsDbPosReceipts.GetDataSet: " & _
                "Error retrieving data from table """ & _
                "PosReceipts" & """: " & _
                ex.Message, ex)
    End Try

    Return dsData
  End Function

  ''' <summary>
  ''' Dataset counterpart of the equality-filter GetDataTable, in which String values are also
  ''' compared with "=".
  ''' </summary>
  Friend Shared Function GetDataSet( _
    ByVal ParamArray aspParams() As SqlParameter) As clsDsPosReceipts

    Dim dsData As clsDsPosReceipts
    Dim strSQL As String
    Try
      Dim drpParam As SqlParameter
      Dim aslParameters As List(Of String) = New List(Of String)

      strSQL = "SELECT [ReceiptName], [ReceiptSortOrder], [ReceiptXslt] " & _
               "FROM [PosReceipts]"

      For Each drpParam In aspParams
        If drpParam.ParameterName.StartsWith("@") = False Then
          Throw New ApplicationException( _
            "Parameter name missing leading '@'. Parameter: " & _
            drpParam.ParameterName)
        End If

        ' Parameter "@ReceiptSortOrder" gives "[ReceiptSortOrder] = @ReceiptSortOrder".
        aslParameters.Add("[" & drpParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & drpParam.ParameterName)
      Next drpParam
      If aslParameters.Count > 0 Then
        strSQL &= " WHERE " & Join(aslParameters.ToArray, " AND ")
      End If

      Using sqlconConnection As New SqlConnection( _
                                  Connection.PcsConnectionString)

        sqlconConnection.Open()
        Using sqlcmdCommand As New SqlCommand( _
                      strSQL, sqlconConnection)
          sqlcmdCommand.CommandTimeout = 30
          ' Adds the caller's parameter objects themselves, so each one can be attached to only
          ' one command at a time.
          sqlcmdCommand.Parameters.AddRange(aspParams)
          Using sqldaAdapter As New SqlDataAdapter( _
                                        sqlcmdCommand)

            dsData = New clsDsPosReceipts
            sqldaAdapter.Fill(dsData, "PosReceipts")
          End Using ' sqldaAdapter
        End Using ' sqlcmdCommand
        sqlconConnection.Close()
      End Using ' sqlconConnection
    Catch ex As System.Threading.ThreadAbortException
      ' silently rethrow this exception because it is just the 
      ' server's way of knowing the client has terminated the 
      ' connection, and has nothing to do with the application
      Throw

    Catch ex As Exception
      Throw New ApplicationException( _
                "clsDbPosReceipts.GetDataSet: " & _
                "Error retrieving data from table """ & _
                "PosReceipts" & """: " & _
                ex.Message, ex)
    End Try

    Return dsData
  End Function
  ''' <summary>
  ''' Equality filter and sort, with the result placed in the dataset's "PosReceipts" table.
  ''' </summary>
  Friend Shared Function GetDataSetSort( _
    ByVal strOrderBy As String, _
    ByVal ParamArray aspParams() As SqlParameter) As clsDsPosReceipts

    Dim dsData As clsDsPosReceipts
    Dim strSQL As String
    Try
      Dim drpParam As SqlParameter
      Dim aslParameters As List(Of String) = New List(Of String)

      strSQL = "SELECT [ReceiptName], [ReceiptSortOrder], [ReceiptXslt] " & _
               "FROM [PosReceipts]"

      For Each drpParam In aspParams
        If drpParam.ParameterName.StartsWith("@") = False Then
          Throw New ApplicationException( _
            "Parameter name missing leading '@'. Parameter: " & _
            drpParam.ParameterName)
        End If

        aslParameters.Add("[" & drpParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & drpParam.ParameterName)
      Next drpParam
      If aslParameters.Count > 0 Then
        strSQL &= " WHERE " & Join(aslParameters.ToArray, " AND ")
      End If
      ' The sort is appended after the optional WHERE, as in the table variants.
      strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

      Using sqlconConnection As New SqlConnection( _
                                  Connection.PcsConnectionString)

        sqlconConnection.Open()
        Using sqlcmdCommand As New SqlCommand( _
                      strSQL, sqlconConnection)
          sqlcmdCommand.CommandTimeout = 30
          sqlcmdCommand.Parameters.AddRange(aspParams)
          Using sqldaAdapter As New SqlDataAdapter( _
                                        sqlcmdCommand)

            dsData = New clsDsPosReceipts
            sqldaAdapter.Fill(dsData, "PosReceipts")
          End Using ' sqldaAdapter
        End Using ' sqlcmdCommand
        sqlconConnection.Close()
      End Using ' sqlconConnection
    Catch ex As System.Threading.ThreadAbortException
      ' silently rethrow this exception because it is just the 
      ' server's way of knowing the client has terminated the 
      ' connection, and has nothing to do with the application
      Throw

    Catch ex As Exception
      Throw New ApplicationException( _
                "clsDbPosReceipts.GetDataSet: " & _
                "Error retrieving data from table """ & _
                "PosReceipts" & """: " & _
                ex.Message, ex)
    End Try

    Return dsData
  End Function

  ''' <summary>
  ''' Dataset counterpart of GetDataTableLike: String values use LIKE and other values use equality,
  ''' with no ordering.
  ''' </summary>
  Friend Shared Function GetDataSetLike( _
    ByVal ParamArray aspParams() As SqlParameter) As clsDsPosReceipts

    Dim dsData As clsDsPosReceipts
    Dim strSQL As String
    Try
      Dim drpParam As SqlParameter
      Dim aslParameters As List(Of String) = New List(Of String)

      strSQL = "SELECT [ReceiptName], [ReceiptSortOrder], [ReceiptXslt] " & _
               "FROM [PosReceipts]"

      For Each drpParam In aspParams
        If drpParam.ParameterName.StartsWith("@") = False Then
          Throw New ApplicationException( _
            "Parameter name missing leading '@'. Parameter: " & _
            drpParam.ParameterName)
        End If

        ' Nothing and DBNull.Value are not Strings and fall through to "=".
        If TypeOf drpParam.Value Is String Then
          aslParameters.Add("[" & drpParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & drpParam.ParameterName)
        Else
          aslParameters.Add("[" & drpParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & drpParam.ParameterName)
        End If
      Next drpParam
      If aslParameters.Count > 0 Then
        strSQL &= " WHERE " & Join(aslParameters.ToArray, " AND ")
      End If

      Using sqlconConnection As New SqlConnection( _
                                  Connection.PcsConnectionString)

        sqlconConnection.Open()
        Using sqlcmdCommand As New SqlCommand( _
                      strSQL, sqlconConnection)
          sqlcmdCommand.CommandTimeout = 30
          sqlcmdCommand.Parameters.AddRange(aspParams)
          Using sqldaAdapter As New SqlDataAdapter( _
                                        sqlcmdCommand)

            dsData = New clsDsPosReceipts
            ' All matching rows land in the "PosReceipts" table of the new dataset.
            sqldaAdapter.Fill(dsData, "PosReceipts")
          End Using ' sqldaAdapter
        End Using ' sqlcmdCommand
        sqlconConnection.Close()
      End Using ' sqlconConnection
    Catch ex As System.Threading.ThreadAbortException
      ' silently rethrow this exception because it is just the 
      ' server's way of knowing the client has terminated the 
      ' connection, and has nothing to do with the application
      Throw

    Catch ex As Exception
      Throw New ApplicationException( _
                "clsDbPosReceipts.GetDataSet: " & _
                "Error retrieving data from table """ & _
                "PosReceipts" & """: " & _
                ex.Message, ex)
    End Try

    ' Returned only when the fill succeeded; failures leave by the rethrow above.
    Return dsData
  End Function

#End Region

End Class

#End Region
