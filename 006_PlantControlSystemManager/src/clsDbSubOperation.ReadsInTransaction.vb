Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbSubOperation

#Region "Methods"

  ''' <summary>
  ''' Gets the specified data row from the table.
  ''' </summary>
  ''' <param name="scConnection">The connection to the data source.</param>
  ''' <param name="stTransaction">The SQL transaction.</param>
  ''' <param name="aspParams">Array of SqlParameters used to filter data.</param>
  Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDrSubOperation
    ' This stays Nothing when no row matches, so callers must test for Nothing instead of
    ' expecting an exception.
    Dim drRow As clsDrSubOperation = Nothing

    Try
      Dim strSQL As String
      Dim lstrWhere As New Generic.List(Of String)

      strSQL = "SELECT" & _
                      " [fldSubOperationID]" & _
                      ", [fldSubOperationDate]" & _
                      ", [fldSubOperationWeight]" & _
                      ", [fldOperatorCode]" & _
                      ", [fldProductTypeID]" & _
                      ", [fldSubOperationTransactionID]" & _
                      ", [fldSubOperationKillNumber]" & _
                      ", [fldSubOperationProductEAN]" & _
                      ", [fldSubOperationProcessed]" & _
                      ", [fldSubOperationCount]" & _
                      ", [fldSubOperationExported]" & _
                      ", [fldSubOperationProductCode]" & _
                      ", [SubOperationMachineName]" & _
                    " FROM [SubOperation]"

      ' Append the SQL command with the WHERE clause using the passed SqlParameters.

      ' Loop thru parameters and append the SQL statement WHERE filter.
      For Each sp As SqlParameter In aspParams
        ' Without the leading "@" the condition would compare the column with a bare identifier
        ' rather than a parameter, so the name is rejected here. This exception is caught below
        ' and rewrapped like any other failure.
        If Not sp.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
        End If
        ' The parameter name doubles as the column name, so "@fldOperatorCode" becomes
        ' "[fldOperatorCode] = @fldOperatorCode". Each name must match a SubOperation column
        ' exactly, and Trim strips "@" from both ends of it. Conditions are joined with AND, so
        ' every added parameter narrows the result. Naming the same column twice declares the
        ' same SQL variable twice, which SQL Server rejects, so allow one filter per column.
        lstrWhere.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
      Next

      ' Append the WHERE clause using the generated filter.
      If lstrWhere.Count > 0 Then
        ' With no parameters there is no WHERE clause, so the whole table is read and its first
        ' row returned.
        strSQL &= " WHERE " & Join(lstrWhere.ToArray, " AND ")
      End If

      ' Create a command object.
      Using scmSelect As New SqlCommand(strSQL, scConnection, stTransaction)
        ' The command takes the caller's own SqlParameter objects. A SqlParameter can sit in
        ' only one parameter collection at a time, so callers must pass new parameter objects on
        ' each call. The 30-second timeout equals the SqlCommand default, and a slower query
        ' raises a SqlException that is rewrapped below.
        scmSelect.CommandTimeout = 30

        ' Add parameters.
        scmSelect.Parameters.AddRange(aspParams)

        ' Fill opens a closed connection and closes it again afterwards, but leaves an already
        ' open connection open.
        Using sdaAdapter As New SqlDataAdapter(scmSelect)
          ' The table is disposed when this block ends, but the returned row still refers to it
          ' through its Table property.
          Using dt As New clsDtSubOperation
            ' Populate the table.
            sdaAdapter.Fill(dt)

            ' Get the data row if one is returned.
            If dt.Rows.Count > 0 Then
              ' Only the first row is kept. Without an ORDER BY, SQL Server does not fix which
              ' matching row comes first, so several matches give an arbitrary one. The cast
              ' relies on clsDtSubOperation producing clsDrSubOperation rows; otherwise the
              ' InvalidCastException reaches the caller wrapped in an ApplicationException.
              drRow = DirectCast(dt.Rows(0), clsDrSubOperation)
            End If
          End Using
        End Using
      End Using

    Catch ex As Threading.ThreadAbortException
      ' A thread abort is rethrown untouched so that it keeps its type and is not wrapped in the
      ' ApplicationException below.
      Throw

    Catch ex As Exception
      ' Every other failure, including this method's own parameter-name check, reaches the
      ' caller as an ApplicationException whose InnerException holds the original.
      Throw New ApplicationException("clsDbSubOperation.GetDataRow: Error retrieving data from table ""SubOperation"": " & ex.Message, ex)

    End Try

    Return drRow
  End Function

  ''' <summary>
  ''' Gets the specified data row from the table.
  ''' </summary>
  ''' <param name="scConnection">The connection to the data source.</param>
  ''' <param name="stTransaction">The SQL transaction.</param>
  ''' <param name="aspParams">Array of SqlParameters used to filter data.</param>
  Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDrSubOperation
    Dim drRow As clsDrSubOperation = Nothing

    Try
      Dim strSQL As String
      Dim lstrWhere As New Generic.List(Of String)

      strSQL = "SELECT" & _
                      " [fldSubOperationID]" & _
                      ", [fldSubOperationDate]" & _
                      ", [fldSubOperationWeight]" & _
                      ", [fldOperatorCode]" & _
                      ", [fldProductTypeID]" & _
                      ", [fldSubOperationTransactionID]" & _
                      ", [fldSubOperationKillNumber]" & _
                      ", [fldSubOperationProductEAN]" & _
                      ", [fldSubOperationProcessed]" & _
                      ", [fldSubOperationCount]" & _
                      ", [fldSubOperationExported]" & _
                      ", [fldSubOperationProductCode]" & _
                      ", [SubOperationMachineName]" & _
                    " FROM [SubOperation]"

      ' Append the SQL command with the WHERE clause using the passed SqlParameters.

      ' Loop thru parameters and append the SQL statement WHERE filter.
      For Each sp As SqlParameter In aspParams
        If Not sp.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
        End If
        If TypeOf sp.Value Is String Then
          ' Only String values use LIKE, so the caller supplies the wildcards. "AB%" matches
          ' values starting with AB, and a value without % or _ behaves much like =. Numbers,
          ' dates and DBNull values fall through to =.
          lstrWhere.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & sp.ParameterName)
        Else
          lstrWhere.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
        End If
      Next

      ' Append the WHERE clause using the generated filter.
      If lstrWhere.Count > 0 Then
        strSQL &= " WHERE " & Join(lstrWhere.ToArray, " AND ")
      End If

      ' Create a command object.
      Using scmSelect As New SqlCommand(strSQL, scConnection, stTransaction)
        scmSelect.CommandTimeout = 30

        ' Add parameters.
        scmSelect.Parameters.AddRange(aspParams)

        Using sdaAdapter As New SqlDataAdapter(scmSelect)
          Using dt As New clsDtSubOperation
            ' Populate the table.
            sdaAdapter.Fill(dt)

            ' Get the data row if one is returned.
            If dt.Rows.Count > 0 Then
              ' With several matches the first row is arbitrary, since this query has no ORDER
              ' BY.
              drRow = DirectCast(dt.Rows(0), clsDrSubOperation)
            End If
          End Using
        End Using
      End Using

    Catch ex As Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbSubOperation.GetDataRow: Error retrieving data from table ""SubOperation"": " & ex.Message, ex)

    End Try

    Return drRow
  End Function

  ''' <summary>
  ''' Gets the specified data row from the table.
  ''' </summary>
  ''' <param name="scConnection">The connection to the data source.</param>
  ''' <param name="stTransaction">The SQL transaction.</param>
  ''' <param name="lngfldSubOperationID">Value used to filter data.</param>
  Friend Shared Function GetDataRow( _
                            ByVal scConnection As SqlConnection, _
                            ByVal stTransaction As SqlTransaction, _
                            ByVal lngfldSubOperationID As Int64) As clsDrSubOperation
    Dim drRow As clsDrSubOperation = Nothing

    Try
      Dim strSQL As String

      ' The ID goes in as a bound parameter and never as SQL text. AddWithValue infers bigint
      ' from the Int64 value.
      strSQL = "SELECT" & _
                      " [fldSubOperationID]" & _
                      ", [fldSubOperationDate]" & _
                      ", [fldSubOperationWeight]" & _
                      ", [fldOperatorCode]" & _
                      ", [fldProductTypeID]" & _
                      ", [fldSubOperationTransactionID]" & _
                      ", [fldSubOperationKillNumber]" & _
                      ", [fldSubOperationProductEAN]" & _
                      ", [fldSubOperationProcessed]" & _
                      ", [fldSubOperationCount]" & _
                      ", [fldSubOperationExported]" & _
                      ", [fldSubOperationProductCode]" & _
                      ", [SubOperationMachineName]" & _
                    " FROM [SubOperation]" & _
                    " WHERE [fldSubOperationID] = @fldSubOperationID"

      ' Create a command object.
      Using scmSelect As New SqlCommand(strSQL, scConnection, stTransaction)
        scmSelect.CommandTimeout = 30

        ' Add parameters.
        scmSelect.Parameters.AddWithValue("@fldSubOperationID", lngfldSubOperationID)

        Using sdaAdapter As New SqlDataAdapter(scmSelect)
          Using dt As New clsDtSubOperation
            ' Populate the table.
            sdaAdapter.Fill(dt)

            ' Get the data row if one is returned.
            If dt.Rows.Count > 0 Then
              drRow = DirectCast(dt.Rows(0), clsDrSubOperation)
            End If
          End Using
        End Using
      End Using

    Catch ex As Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbSubOperation.GetDataRow: Error retrieving data from table ""SubOperation"": " & ex.Message, ex)

    End Try

    Return drRow
  End Function

  ''' <summary>
  ''' Gets all the rows from the table.
  ''' </summary>
  ''' <param name="scConnection">The connection to the data source.</param>
  ''' <param name="stTransaction">The SQL transaction.</param>
  Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDtSubOperation
    ' Returns an empty table, not Nothing, when SubOperation has no rows.
    Try
      Dim strSQL As String

      strSQL = "SELECT" & _
                      " [fldSubOperationID]" & _
                      ", [fldSubOperationDate]" & _
                      ", [fldSubOperationWeight]" & _
                      ", [fldOperatorCode]" & _
                      ", [fldProductTypeID]" & _
                      ", [fldSubOperationTransactionID]" & _
                      ", [fldSubOperationKillNumber]" & _
                      ", [fldSubOperationProductEAN]" & _
                      ", [fldSubOperationProcessed]" & _
                      ", [fldSubOperationCount]" & _
                      ", [fldSubOperationExported]" & _
                      ", [fldSubOperationProductCode]" & _
                      ", [SubOperationMachineName]" & _
                    " FROM [SubOperation]"

      ' Create a command object.
      Using scmSelect As New SqlCommand(strSQL, scConnection, stTransaction)
        scmSelect.CommandTimeout = 30

        Using sdaAdapter As New SqlDataAdapter(scmSelect)
          ' This table is not disposed here. It is returned, and the caller owns it.
          Dim dt As New clsDtSubOperation
          sdaAdapter.Fill(dt)
          Return dt
        End Using
      End Using

    Catch ex As Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbSubOperation.GetDataTable: Error retrieving data from table ""SubOperation"": " & ex.Message, ex)

    End Try
  End Function

  ''' <summary>
  ''' Gets all the rows from the table.
  ''' </summary>
  ''' <param name="scConnection">The connection to the data source.</param>
  ''' <param name="stTransaction">The SQL transaction.</param>
  Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDtSubOperation
    Try
      Dim strSQL As String

      ' ValidateOrderBy runs while this string is built, inside the Try and before any SQL is
      ' sent. A rejected sort text therefore reaches the caller as an ApplicationException with
      ' the ArgumentException inside, not as a bare ArgumentException.
      strSQL = "SELECT" & _
                      " [fldSubOperationID]" & _
                      ", [fldSubOperationDate]" & _
                      ", [fldSubOperationWeight]" & _
                      ", [fldOperatorCode]" & _
                      ", [fldProductTypeID]" & _
                      ", [fldSubOperationTransactionID]" & _
                      ", [fldSubOperationKillNumber]" & _
                      ", [fldSubOperationProductEAN]" & _
                      ", [fldSubOperationProcessed]" & _
                      ", [fldSubOperationCount]" & _
                      ", [fldSubOperationExported]" & _
                      ", [fldSubOperationProductCode]" & _
                      ", [SubOperationMachineName]" & _
                    " FROM [SubOperation]" & _
                    " ORDER BY " & ValidateOrderBy(strOrderBy)

      ' Create a command object.
      Using scmSelect As New SqlCommand(strSQL, scConnection, stTransaction)
        scmSelect.CommandTimeout = 30

        Using sdaAdapter As New SqlDataAdapter(scmSelect)
          Dim dt As New clsDtSubOperation
          sdaAdapter.Fill(dt)
          Return dt
        End Using
      End Using

    Catch ex As Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbSubOperation.GetDataTable: Error retrieving data from table ""SubOperation"": " & ex.Message, ex)

    End Try
  End Function

  ''' <summary>
  ''' Gets the filtered rows from the table.
  ''' </summary>
  ''' <param name="scConnection">The connection to the data source.</param>
  ''' <param name="stTransaction">The SQL transaction.</param>
  ''' <param name="aspParams">Array of SqlParameters used to filter data.</param>
  Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDtSubOperation
    ' A call with no parameters binds to the two-argument overload, which returns the same rows
    ' as this one with an empty array.
    Try
      Dim strSQL As String
      Dim lstrWhere As New Generic.List(Of String)

      strSQL = "SELECT" & _
                      " [fldSubOperationID]" & _
                      ", [fldSubOperationDate]" & _
                      ", [fldSubOperationWeight]" & _
                      ", [fldOperatorCode]" & _
                      ", [fldProductTypeID]" & _
                      ", [fldSubOperationTransactionID]" & _
                      ", [fldSubOperationKillNumber]" & _
                      ", [fldSubOperationProductEAN]" & _
                      ", [fldSubOperationProcessed]" & _
                      ", [fldSubOperationCount]" & _
                      ", [fldSubOperationExported]" & _
                      ", [fldSubOperationProductCode]" & _
                      ", [SubOperationMachineName]" & _
                    " FROM [SubOperation]"

      ' Append the SQL command with the WHERE clause using the passed SqlParameters.

      ' Loop thru parameters and append the SQL statement WHERE filter.
      For Each sp As SqlParameter In aspParams
        If Not sp.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
        End If
        lstrWhere.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
      Next

      ' Append the WHERE clause using the generated filter.
      If lstrWhere.Count > 0 Then
        ' With no parameters every row of SubOperation is returned.
        strSQL &= " WHERE " & Join(lstrWhere.ToArray, " AND ")
      End If

      ' Create a command object.
      Using scmSelect As New SqlCommand(strSQL, scConnection, stTransaction)
        scmSelect.CommandTimeout = 30

        ' Add parameters.
        scmSelect.Parameters.AddRange(aspParams)

        Using sdaAdapter As New SqlDataAdapter(scmSelect)
          Dim dt As New clsDtSubOperation
          sdaAdapter.Fill(dt)
          Return dt
        End Using
      End Using

    Catch ex As Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbSubOperation.GetDataTable: Error retrieving data from table ""SubOperation"": " & ex.Message, ex)

    End Try
  End Function

  ''' <summary>
  ''' Gets the filtered rows from the table.
  ''' </summary>
  ''' <param name="scConnection">The connection to the data source.</param>
  ''' <param name="stTransaction">The SQL transaction.</param>
  ''' <param name="aspParams">Array of SqlParameters used to filter data.</param>
  Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDtSubOperation
    Try
      Dim strSQL As String
      Dim lstrWhere As New Generic.List(Of String)

      ' Because the ORDER BY is appended after the WHERE filter, both the filter and the sort
      ' apply to the same query.
      strSQL = "SELECT" & _
                      " [fldSubOperationID]" & _
                      ", [fldSubOperationDate]" & _
                      ", [fldSubOperationWeight]" & _
                      ", [fldOperatorCode]" & _
                      ", [fldProductTypeID]" & _
                      ", [fldSubOperationTransactionID]" & _
                      ", [fldSubOperationKillNumber]" & _
                      ", [fldSubOperationProductEAN]" & _
                      ", [fldSubOperationProcessed]" & _
                      ", [fldSubOperationCount]" & _
                      ", [fldSubOperationExported]" & _
                      ", [fldSubOperationProductCode]" & _
                      ", [SubOperationMachineName]" & _
                    " FROM [SubOperation]"

      ' Append the SQL command with the WHERE clause using the passed SqlParameters.

      ' Loop thru parameters and append the SQL statement WHERE filter.
      For Each sp As SqlParameter In aspParams
        If Not sp.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
        End If
        lstrWhere.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
      Next

      ' Append the WHERE clause using the generated filter.
      If lstrWhere.Count > 0 Then
        strSQL &= " WHERE " & Join(lstrWhere.ToArray, " AND ")
      End If

      ' Append the ORDER BY clause after the WHERE clause.
      strSQL &= " ORDER BY " & ValidateOrderBy(strOrderBy)

      ' Create a command object.
      Using scmSelect As New SqlCommand(strSQL, scConnection, stTransaction)
        scmSelect.CommandTimeout = 30

        ' Add parameters.
        scmSelect.Parameters.AddRange(aspParams)

        Using sdaAdapter As New SqlDataAdapter(scmSelect)
          Dim dt As New clsDtSubOperation
          sdaAdapter.Fill(dt)
          Return dt
        End Using
      End Using

    Catch ex As Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbSubOperation.GetDataTable: Error retrieving data from table ""SubOperation"": " & ex.Message, ex)

    End Try
  End Function

  ''' <summary>
  ''' Gets the filtered rows from the table.
  ''' </summary>
  ''' <param name="scConnection">The connection to the data source.</param>
  ''' <param name="stTransaction">The SQL transaction.</param>
  ''' <param name="aspParams">Array of SqlParameters used to filter data.</param>
  Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDtSubOperation
    Try
      Dim strSQL As String
      Dim lstrWhere As New Generic.List(Of String)

      strSQL = "SELECT" & _
                      " [fldSubOperationID]" & _
                      ", [fldSubOperationDate]" & _
                      ", [fldSubOperationWeight]" & _
                      ", [fldOperatorCode]" & _
                      ", [fldProductTypeID]" & _
                      ", [fldSubOperationTransactionID]" & _
                      ", [fldSubOperationKillNumber]" & _
                      ", [fldSubOperationProductEAN]" & _
                      ", [fldSubOperationProcessed]" & _
                      ", [fldSubOperationCount]" & _
                      ", [fldSubOperationExported]" & _
                      ", [fldSubOperationProductCode]" & _
                      ", [SubOperationMachineName]" & _
                    " FROM [SubOperation]"

      ' Append the SQL command with the WHERE clause using the passed SqlParameters.

      ' Loop thru parameters and append the SQL statement WHERE filter.
      For Each sp As SqlParameter In aspParams
        If Not sp.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
        End If
        If TypeOf sp.Value Is String Then
          ' Strings compare with LIKE and other values with =. A string filter of "%" therefore
          ' matches every non-null value in that column.
          lstrWhere.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & sp.ParameterName)
        Else
          lstrWhere.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
        End If
      Next

      ' Append the WHERE clause using the generated filter.
      If lstrWhere.Count > 0 Then
        strSQL &= " WHERE " & Join(lstrWhere.ToArray, " AND ")
      End If

      ' Create a command object.
      Using scmSelect As New SqlCommand(strSQL, scConnection, stTransaction)
        scmSelect.CommandTimeout = 30

        ' Add parameters.
        scmSelect.Parameters.AddRange(aspParams)

        Using sdaAdapter As New SqlDataAdapter(scmSelect)
          Dim dt As New clsDtSubOperation
          sdaAdapter.Fill(dt)
          Return dt
        End Using
      End Using

    Catch ex As Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbSubOperation.GetDataTable: Error retrieving data from table ""SubOperation"": " & ex.Message, ex)

    End Try
  End Function

  ''' <summary>
  ''' Gets the filtered rows from the table.
  ''' </summary>
  ''' <param name="scConnection">The connection to the data source.</param>
  ''' <param name="stTransaction">The SQL transaction.</param>
  ''' <param name="aspParams">Array of SqlParameters used to filter data.</param>
  Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDtSubOperation
    Try
      Dim strSQL As String
      Dim lstrWhere As New Generic.List(Of String)

      strSQL = "SELECT" & _
                      " [fldSubOperationID]" & _
                      ", [fldSubOperationDate]" & _
                      ", [fldSubOperationWeight]" & _
                      ", [fldOperatorCode]" & _
                      ", [fldProductTypeID]" & _
                      ", [fldSubOperationTransactionID]" & _
                      ", [fldSubOperationKillNumber]" & _
                      ", [fldSubOperationProductEAN]" & _
                      ", [fldSubOperationProcessed]" & _
                      ", [fldSubOperationCount]" & _
                      ", [fldSubOperationExported]" & _
                      ", [fldSubOperationProductCode]" & _
                      ", [SubOperationMachineName]" & _
                    " FROM [SubOperation]"

      ' Append the SQL command with the WHERE clause using the passed SqlParameters.

      ' Loop thru parameters and append the SQL statement WHERE filter.
      For Each sp As SqlParameter In aspParams
        If Not sp.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
        End If
        If TypeOf sp.Value Is String Then
          ' Apart from the LIKE rule for String values, this builds the same filter as the
          ' sorted equality version.
          lstrWhere.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & sp.ParameterName)
        Else
          lstrWhere.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
        End If
      Next

      ' Append the WHERE clause using the generated filter.
      If lstrWhere.Count > 0 Then
        strSQL &= " WHERE " & Join(lstrWhere.ToArray, " AND ")
      End If

      ' Append the ORDER BY clause after the WHERE clause.
      strSQL &= " ORDER BY " & ValidateOrderBy(strOrderBy)

      ' Create a command object.
      Using scmSelect As New SqlCommand(strSQL, scConnection, stTransaction)
        scmSelect.CommandTimeout = 30

        ' Add parameters.
        scmSelect.Parameters.AddRange(aspParams)

        Using sdaAdapter As New SqlDataAdapter(scmSelect)
          Dim dt As New clsDtSubOperation
          sdaAdapter.Fill(dt)
          Return dt
        End Using
      End Using

    Catch ex As Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbSubOperation.GetDataTable: Error retrieving data from table ""SubOperation"": " & ex.Message, ex)

    End Try
  End Function

  ''' <summary>
  ''' Gets the specified rows from the table.
  ''' </summary>
  ''' <param name="scConnection">The connection to the data source.</param>
  ''' <param name="stTransaction">The SQL transaction.</param>
  ''' <param name="lngfldSubOperationID">Values used to filter data.</param>
  Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldSubOperationID As Int64) As clsDtSubOperation
    ' This overload is chosen over the ParamArray one when a single Int64 is passed. It returns
    ' an empty table, not Nothing, when no row has that ID.
    Try
      Dim strSQL As String

      strSQL = "SELECT" & _
                      " [fldSubOperationID]" & _
                      ", [fldSubOperationDate]" & _
                      ", [fldSubOperationWeight]" & _
                      ", [fldOperatorCode]" & _
                      ", [fldProductTypeID]" & _
                      ", [fldSubOperationTransactionID]" & _
                      ", [fldSubOperationKillNumber]" & _
                      ", [fldSubOperationProductEAN]" & _
                      ", [fldSubOperationProcessed]" & _
                      ", [fldSubOperationCount]" & _
                      ", [fldSubOperationExported]" & _
                      ", [fldSubOperationProductCode]" & _
                      ", [SubOperationMachineName]" & _
                    " FROM [SubOperation]" & _
                    " WHERE [fldSubOperationID] = @fldSubOperationID"

      ' Create a command object.
      Using scmSelect As New SqlCommand(strSQL, scConnection, stTransaction)
        scmSelect.CommandTimeout = 30

        ' Add parameters.
        scmSelect.Parameters.AddWithValue("@fldSubOperationID", lngfldSubOperationID)

        Using sdaAdapter As New SqlDataAdapter(scmSelect)
          Dim dt As New clsDtSubOperation
          sdaAdapter.Fill(dt)
          Return dt
        End Using
      End Using

    Catch ex As Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbSubOperation.GetDataTable: Error retrieving data from table ""SubOperation"": " & ex.Message, ex)

    End Try
  End Function

  ''' <summary>
  ''' Gets the specified rows from the table.
  ''' </summary>
  ''' <param name="scConnection">The connection to the data source.</param>
  ''' <param name="stTransaction">The SQL transaction.</param>
  ''' <param name="lngfldSubOperationID">Values used to filter data.</param>
  Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldSubOperationID As Int64) As clsDtSubOperation
    Try
      Dim strSQL As String

      ' The sort only affects rows that share the requested ID. A rejected sort text fails
      ' before the database is contacted.
      strSQL = "SELECT" & _
                      " [fldSubOperationID]" & _
                      ", [fldSubOperationDate]" & _
                      ", [fldSubOperationWeight]" & _
                      ", [fldOperatorCode]" & _
                      ", [fldProductTypeID]" & _
                      ", [fldSubOperationTransactionID]" & _
                      ", [fldSubOperationKillNumber]" & _
                      ", [fldSubOperationProductEAN]" & _
                      ", [fldSubOperationProcessed]" & _
                      ", [fldSubOperationCount]" & _
                      ", [fldSubOperationExported]" & _
                      ", [fldSubOperationProductCode]" & _
                      ", [SubOperationMachineName]" & _
                    " FROM [SubOperation]" & _
                    " WHERE [fldSubOperationID] = @fldSubOperationID" & _
                    " ORDER BY " & ValidateOrderBy(strOrderBy)

      ' Create a command object.
      Using scmSelect As New SqlCommand(strSQL, scConnection, stTransaction)
        scmSelect.CommandTimeout = 30

        ' Add parameters.
        scmSelect.Parameters.AddWithValue("@fldSubOperationID", lngfldSubOperationID)

        Using sdaAdapter As New SqlDataAdapter(scmSelect)
          Dim dt As New clsDtSubOperation
          sdaAdapter.Fill(dt)
          Return dt
        End Using
      End Using

    Catch ex As Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbSubOperation.GetDataTable: Error retrieving data from table ""SubOperation"": " & ex.Message, ex)

    End Try
  End Function

  ''' <summary>
  ''' Gets all the rows from the table.
  ''' </summary>
  ''' <param name="scConnection">The connection to the data source.</param>
  ''' <param name="stTransaction">The SQL transaction.</param>
  Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDsSubOperation
    Try
      Dim strSQL As String

      strSQL = "SELECT" & _
                      " [fldSubOperationID]" & _
                      ", [fldSubOperationDate]" & _
                      ", [fldSubOperationWeight]" & _
                      ", [fldOperatorCode]" & _
                      ", [fldProductTypeID]" & _
                      ", [fldSubOperationTransactionID]" & _
                      ", [fldSubOperationKillNumber]" & _
                      ", [fldSubOperationProductEAN]" & _
                      ", [fldSubOperationProcessed]" & _
                      ", [fldSubOperationCount]" & _
                      ", [fldSubOperationExported]" & _
                      ", [fldSubOperationProductCode]" & _
                      ", [SubOperationMachineName]" & _
                    " FROM [SubOperation]"

      ' Create a command object.
      Using scmSelect As New SqlCommand(strSQL, scConnection, stTransaction)
        scmSelect.CommandTimeout = 30

        Using sdaAdapter As New SqlDataAdapter(scmSelect)
          Dim ds As New clsDsSubOperation
          ' Rows go into the DataSet table named "SubOperation". If clsDsSubOperation had no
          ' table of that name, Fill would add a new untyped table instead.
          sdaAdapter.Fill(ds, "SubOperation")
          Return ds
        End Using
      End Using

    Catch ex As Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbSubOperation.GetDataSet: Error retrieving data from table ""SubOperation"": " & ex.Message, ex)

    End Try
  End Function

  ''' <summary>
  ''' Gets all the rows from the table.
  ''' </summary>
  ''' <param name="scConnection">The connection to the data source.</param>
  ''' <param name="stTransaction">The SQL transaction.</param>
  Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDsSubOperation
    Try
      Dim strSQL As String

      ' As with the table versions, a rejected sort text surfaces wrapped in the
      ' ApplicationException below.
      strSQL = "SELECT" & _
                      " [fldSubOperationID]" & _
                      ", [fldSubOperationDate]" & _
                      ", [fldSubOperationWeight]" & _
                      ", [fldOperatorCode]" & _
                      ", [fldProductTypeID]" & _
                      ", [fldSubOperationTransactionID]" & _
                      ", [fldSubOperationKillNumber]" & _
                      ", [fldSubOperationProductEAN]" & _
                      ", [fldSubOperationProcessed]" & _
                      ", [fldSubOperationCount]" & _
                      ", [fldSubOperationExported]" & _
                      ", [fldSubOperationProductCode]" & _
                      ", [SubOperationMachineName]" & _
                    " FROM [SubOperation]" & _
                    " ORDER BY " & ValidateOrderBy(strOrderBy)

      ' Create a command object.
      Using scmSelect As New SqlCommand(strSQL, scConnection, stTransaction)
        scmSelect.CommandTimeout = 30

        Using sdaAdapter As New SqlDataAdapter(scmSelect)
          Dim ds As New clsDsSubOperation
          sdaAdapter.Fill(ds, "SubOperation")
          Return ds
        End Using
      End Using

    Catch ex As Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbSubOperation.GetDataSet: Error retrieving data from table ""SubOperation"": " & ex.Message, ex)

    End Try
  End Function

  ''' <summary>
  ''' Gets the filtered rows from the table.
  ''' </summary>
  ''' <param name="scConnection">The connection to the data source.</param>
  ''' <param name="stTransaction">The SQL transaction.</param>
  ''' <param name="aspParams">Array of SqlParameters used to filter data.</param>
  Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsSubOperation
    Try
      Dim strSQL As String
      Dim lstrWhere As New Generic.List(Of String)

      strSQL = "SELECT" & _
                      " [fldSubOperationID]" & _
                      ", [fldSubOperationDate]" & _
                      ", [fldSubOperationWeight]" & _
                      ", [fldOperatorCode]" & _
                      ", [fldProductTypeID]" & _
                      ", [fldSubOperationTransactionID]" & _
                      ", [fldSubOperationKillNumber]" & _
                      ", [fldSubOperationProductEAN]" & _
                      ", [fldSubOperationProcessed]" & _
                      ", [fldSubOperationCount]" & _
                      ", [fldSubOperationExported]" & _
                      ", [fldSubOperationProductCode]" & _
                      ", [SubOperationMachineName]" & _
                    " FROM [SubOperation]"

      ' Append the SQL command with the WHERE clause using the passed SqlParameters.

      ' Loop thru parameters and append the SQL statement WHERE filter.
      For Each sp As SqlParameter In aspParams
        If Not sp.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
        End If
        ' Equality only: in this version string values are matched exactly and wildcards have no
        ' special meaning.
        lstrWhere.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
      Next

      ' Append the WHERE clause using the generated filter.
      If lstrWhere.Count > 0 Then
        strSQL &= " WHERE " & Join(lstrWhere.ToArray, " AND ")
      End If

      ' Create a command object.
      Using scmSelect As New SqlCommand(strSQL, scConnection, stTransaction)
        scmSelect.CommandTimeout = 30

        ' Add parameters.
        scmSelect.Parameters.AddRange(aspParams)

        Using sdaAdapter As New SqlDataAdapter(scmSelect)
          Dim ds As New clsDsSubOperation
          sdaAdapter.Fill(ds, "SubOperation")
          Return ds
        End Using
      End Using

    Catch ex As Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbSubOperation.GetDataSet: Error retrieving data from table ""SubOperation"": " & ex.Message, ex)

    End Try
  End Function

  ''' <summary>
  ''' Checks that the ORDER BY text holds only column names, each with an optional sort direction.
  ''' </summary>
  ''' <param name="strOrderBy">The ORDER BY text.</param>
  Private Shared Function ValidateOrderBy(ByVal strOrderBy As String) As String
    ' Accepts one or more comma-separated column names built from letters, digits, underscores,
    ' dots and square brackets, each optionally followed by ASC or DESC in any case. For
    ' example, "fldSubOperationDate DESC, [fldSubOperationID]" passes, but text with quotes,
    ' parentheses, semicolons or a space inside a name fails. An empty string fails because a
    ' name needs at least one character, and Nothing makes Regex.IsMatch throw
    ' ArgumentNullException. Names are not checked against the table, so a well-formed but
    ' unknown column fails only when SQL Server runs the query. Digits pass too, so "1" sorts by
    ' the first selected column, fldSubOperationID.
    If Not Regex.IsMatch(strOrderBy, "^\s*[\w\.\[\]]+(\s+(ASC|DESC))?(\s*,\s*[\w\.\[\]]+(\s+(ASC|DESC))?)*\s*$", RegexOptions.IgnoreCase) Then
      Throw New ArgumentException("Invalid ORDER BY clause: " & strOrderBy)
    End If
    ' The text comes back unchanged and is concatenated into the SQL, so only text this pattern
    ' accepts ever reaches an ORDER BY clause.
    Return strOrderBy
  End Function

#End Region

End Class
