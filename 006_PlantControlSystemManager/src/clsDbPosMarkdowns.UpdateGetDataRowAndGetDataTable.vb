' Reads and writes rows of the PosMarkdowns table through SQL text with named parameters, run by
' SqlCommand. The Update overloads fall into three groups by who owns the connection. Some open
' and close their own connection from Connection.PcsConnectionString. Some run on a connection the
' caller supplies and leave it open, and some also join the caller's SqlTransaction. Within each
' group, the new values come from a typed row, from separate arguments, or from caller-built
' SqlParameter objects whose names choose the columns to set. The GetDataRow variants fill a
' clsDtPosMarkdowns and return its first row or Nothing, while the GetDataTable variants return
' the whole filled table.
Option Strict On

Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbPosMarkdowns

#Region " Constant Fields"

#End Region

#Region " Public Methods"

  ''' <summary>
  ''' Updates ALL fields of dbo.PosMarkdowns
  ''' </summary>
  ''' <remarks>
  ''' </remarks>
  Friend Shared Sub Update(ByVal drRow As clsDbPosMarkdowns.clsDrPosMarkdowns)
    ' Writes all four data columns of the given row back in one statement, keyed on the row's
    ' POSMarkdownID. The connection is opened and closed inside this call, so the update is not
    ' part of any SqlTransaction the caller holds.
    Try

      ' The key column appears only in WHERE and never in SET, so this statement cannot change a
      ' record's ID. An ID that matches no record updates zero rows and raises no error.
      Const strSql As String = "UPDATE [PosMarkdowns] SET " &
        "[POSMarkdownName] = @POSMarkdownName, " &
        "[POSMarkdownType] = @POSMarkdownType, " &
        "[POSMarkdownAmount] = @POSMarkdownAmount, " &
        "[POSMarkdownEnabled] = @POSMarkdownEnabled " &
        "WHERE [POSMarkdownID] = @POSMarkdownID"

      ' Dispose at End Using closes the connection even when a step below throws, so no connection
      ' outlives the call.
      Using scConnection As New SqlConnection(Connection.PcsConnectionString)
        scConnection.Open()

        Using scCommand As New SqlCommand(strSql, scConnection)
          ' The 30-second limit covers this one command. An UPDATE that waits longer, for example
          ' on a lock, fails with a timeout that is wrapped by the handler below.
          scCommand.CommandTimeout = 30
          ' Values are read from the row through the shared field-name constants and assigned as
          ' Object. A DBNull.Value in the row reaches the server as SQL NULL, and the declared
          ' SqlDbType fixes how the server reads each value.
          scCommand.Parameters.Add("@POSMarkdownID", SqlDbType.Int).Value =
            drRow(FieldNamePOSMarkdownID)
          scCommand.Parameters.Add("@POSMarkdownName", SqlDbType.NVarChar).Value =
            drRow(FieldNamePOSMarkdownName)
          scCommand.Parameters.Add("@POSMarkdownType", SqlDbType.Int).Value =
            drRow(FieldNamePOSMarkdownType)
          scCommand.Parameters.Add("@POSMarkdownAmount", SqlDbType.Decimal).Value =
            drRow(FieldNamePOSMarkdownAmount)
          scCommand.Parameters.Add("@POSMarkdownEnabled", SqlDbType.Bit).Value =
            drRow(FieldNamePOSMarkdownEnabled)

          ' The affected-row count is discarded, so the caller cannot learn here whether a record
          ' with that ID existed.
          scCommand.ExecuteNonQuery()
        End Using

        scConnection.Close()
      End Using

    Catch threadEx As Threading.ThreadAbortException
      ' ThreadAbortException is caught ahead of the general handler and rethrown unchanged, so an
      ' aborting thread is never wrapped into an ApplicationException.
      Throw

    Catch ex As Exception
      ' Any other failure is turned into an ApplicationException prefixed with the method and
      ' table name, with the original kept as InnerException. Examples are a timeout, a closed
      ' connection or a failed cast in the row.
      Throw New ApplicationException("clsDbPosMarkdowns.Update: Error updating record in table ""PosMarkdowns"": " &
        ex.Message, ex)
    End Try
  End Sub

    ''' <summary>
    ''' Updates the given fields of dbo.PosMarkdowns
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Friend Shared Sub Update(ByVal intPOSMarkdownID As Integer, ByVal ParamArray aspParams() As SqlParameter)
        Dim strSQL As String
        Dim strColumns As New List(Of String)

        ' Updates only the columns named by the caller's parameters, on a connection opened and
        ' closed here, and leaves every other column of the record unchanged.
        Try

            ' Each parameter's name doubles as its column name. For example, '@POSMarkdownAmount'
            ' becomes the clause '[POSMarkdownAmount] = @POSMarkdownAmount', so names must match
            ' table columns exactly apart from the leading '@'.
            For Each par As SqlParameter In aspParams
                ' A name without the '@' prefix is rejected here, before any connection is opened.
                If Not par.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & par.ParameterName)
                End If
                ' TrimStart removes every leading '@', so a name such as '@@X' would also map to
                ' the column [X].
                strColumns.Add("[" & par.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & par.ParameterName)
            Next

            ' Parameters @POSMarkdownName and @POSMarkdownEnabled produce 'UPDATE [PosMarkdowns]
            ' SET [POSMarkdownName] = @POSMarkdownName, [POSMarkdownEnabled] = @POSMarkdownEnabled
            ' WHERE [POSMarkdownID] = @POSMarkdownID'. With no parameters the SET list is empty,
            ' the server rejects the statement, and the error arrives wrapped in an
            ' ApplicationException.
            strSQL = "UPDATE [PosMarkdowns] SET " & _
                        String.Join(", ", strColumns.ToArray()) & _
                        " WHERE [POSMarkdownID] = @POSMarkdownID"

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    ' The key parameter is added here from the integer argument, so aspParams only
                    ' needs to carry the columns to change.
                    scCommand.Parameters.Add("@POSMarkdownID", SqlDbType.Int).Value = intPOSMarkdownID
                    ' AddRange attaches the caller's own SqlParameter objects. SqlClient refuses a
                    ' parameter already held by another command's collection, so callers need
                    ' fresh parameter objects for each call.
                    scCommand.Parameters.AddRange(aspParams)

                    scCommand.ExecuteNonQuery()
                End Using
                scConnection.Close()
            End Using
        Catch threadEx As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosMarkdowns.Update: Error updating record in table ""PosMarkdowns"": " & _
                ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Updates ALL fields of dbo.PosMarkdowns
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal intPOSMarkdownID As Integer, ByVal strPOSMarkdownName As String, ByVal intPOSMarkdownType As Integer, ByVal decPOSMarkdownAmount As Decimal, ByVal blnPOSMarkdownEnabled As Boolean)
        Dim strSQL As String

        ' Performs the same full-column update as the row overload, with values taken from typed
        ' arguments. The caller must supply an already open connection, and it is neither opened
        ' nor closed here.
        Try

            strSQL = "UPDATE [PosMarkdowns] SET " & _
                        "[POSMarkdownName] = @POSMarkdownName, " & _
                        "[POSMarkdownType] = @POSMarkdownType, " & _
                        "[POSMarkdownAmount] = @POSMarkdownAmount, " & _
                        "[POSMarkdownEnabled] = @POSMarkdownEnabled " & _
                        "WHERE [POSMarkdownID] = @POSMarkdownID"

            ' Only the command is disposed, so the caller's connection stays open for further
            ' calls.
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.Add("@POSMarkdownID", SqlDbType.Int).Value = intPOSMarkdownID
                ' If strPOSMarkdownName is Nothing, the parameter's Value is null, which SqlClient
                ' does not send as SQL NULL. Only DBNull.Value writes NULL.
                scCommand.Parameters.Add("@POSMarkdownName", SqlDbType.NVarChar).Value = strPOSMarkdownName
                scCommand.Parameters.Add("@POSMarkdownType", SqlDbType.Int).Value = intPOSMarkdownType
                scCommand.Parameters.Add("@POSMarkdownAmount", SqlDbType.Decimal).Value = decPOSMarkdownAmount
                scCommand.Parameters.Add("@POSMarkdownEnabled", SqlDbType.Bit).Value = blnPOSMarkdownEnabled

                scCommand.ExecuteNonQuery()
            End Using

        Catch threadEx As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosMarkdowns.Update: Error updating record in table ""PosMarkdowns"": " & _
                ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Updates ALL fields of dbo.PosMarkdowns
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal drRow As clsDbPosMarkdowns.clsDrPosMarkdowns)
        Dim strSQL As String

        ' Performs the full-column update from a typed row on the caller's open connection. The
        ' connection's lifetime stays with the caller.
        Try

            strSQL = "UPDATE [PosMarkdowns] SET " & _
                        "[POSMarkdownName] = @POSMarkdownName, " & _
                        "[POSMarkdownType] = @POSMarkdownType, " & _
                        "[POSMarkdownAmount] = @POSMarkdownAmount, " & _
                        "[POSMarkdownEnabled] = @POSMarkdownEnabled " & _
                        "WHERE [POSMarkdownID] = @POSMarkdownID"

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                ' As in the self-connecting row overload, DBNull values in the row are sent as SQL
                ' NULL.
                scCommand.Parameters.Add("@POSMarkdownID", SqlDbType.Int).Value = drRow(FieldNamePOSMarkdownID)
                scCommand.Parameters.Add("@POSMarkdownName", SqlDbType.NVarChar).Value = drRow(FieldNamePOSMarkdownName)
                scCommand.Parameters.Add("@POSMarkdownType", SqlDbType.Int).Value = drRow(FieldNamePOSMarkdownType)
                scCommand.Parameters.Add("@POSMarkdownAmount", SqlDbType.Decimal).Value = drRow(FieldNamePOSMarkdownAmount)
                scCommand.Parameters.Add("@POSMarkdownEnabled", SqlDbType.Bit).Value = drRow(FieldNamePOSMarkdownEnabled)

                scCommand.ExecuteNonQuery()
            End Using

        Catch threadEx As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosMarkdowns.Update: Error updating record in table ""PosMarkdowns"": " & _
                ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Updates the given fields of dbo.PosMarkdowns
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal intPOSMarkdownID As Integer, ByVal ParamArray aspParams() As SqlParameter)
        Dim strSQL As String
        Dim strColumns As New List(Of String)

        ' Performs the partial update on the caller's open connection. The SET list is built from
        ' the parameter names exactly as in the self-connecting partial overload.
        Try

            For Each par As SqlParameter In aspParams
                If Not par.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & par.ParameterName)
                End If
                strColumns.Add("[" & par.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & par.ParameterName)
            Next

            strSQL = "UPDATE [PosMarkdowns] SET " & _
                        String.Join(", ", strColumns.ToArray()) & _
                        " WHERE [POSMarkdownID] = @POSMarkdownID"

            ' The caller's connection is used as given, so a closed connection makes
            ' ExecuteNonQuery throw, and that error is wrapped below.
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.Add("@POSMarkdownID", SqlDbType.Int).Value = intPOSMarkdownID
                scCommand.Parameters.AddRange(aspParams)

                scCommand.ExecuteNonQuery()
            End Using
        Catch threadEx As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosMarkdowns.Update: Error updating record in table ""PosMarkdowns"": " & _
                ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Updates ALL fields of dbo.PosMarkdowns
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intPOSMarkdownID As Integer, ByVal strPOSMarkdownName As String, ByVal intPOSMarkdownType As Integer, ByVal decPOSMarkdownAmount As Decimal, ByVal blnPOSMarkdownEnabled As Boolean)
        Dim strSQL As String

        ' Performs the full-column update from arguments inside the caller's transaction.
        ' stTransaction must belong to scConnection, and the change becomes permanent only when
        ' the caller commits.
        Try

            strSQL = "UPDATE [PosMarkdowns] SET " & _
                        "[POSMarkdownName] = @POSMarkdownName, " & _
                        "[POSMarkdownType] = @POSMarkdownType, " & _
                        "[POSMarkdownAmount] = @POSMarkdownAmount, " & _
                        "[POSMarkdownEnabled] = @POSMarkdownEnabled " & _
                        "WHERE [POSMarkdownID] = @POSMarkdownID"

            ' SqlCommand demands that a command on a connection with a pending local transaction
            ' carry that transaction. Without it, ExecuteNonQuery throws
            ' InvalidOperationException.
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.Add("@POSMarkdownID", SqlDbType.Int).Value = intPOSMarkdownID
                scCommand.Parameters.Add("@POSMarkdownName", SqlDbType.NVarChar).Value = strPOSMarkdownName
                scCommand.Parameters.Add("@POSMarkdownType", SqlDbType.Int).Value = intPOSMarkdownType
                scCommand.Parameters.Add("@POSMarkdownAmount", SqlDbType.Decimal).Value = decPOSMarkdownAmount
                scCommand.Parameters.Add("@POSMarkdownEnabled", SqlDbType.Bit).Value = blnPOSMarkdownEnabled

                ' A failure here leaves the transaction open. The wrapped exception goes to the
                ' caller, which decides whether to roll back.
                scCommand.ExecuteNonQuery()
            End Using

        Catch threadEx As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosMarkdowns.Update: Error updating record in table ""PosMarkdowns"": " & _
                ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Updates ALL fields of dbo.PosMarkdowns
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsDbPosMarkdowns.clsDrPosMarkdowns)
        Dim strSQL As String

        ' Performs the full-column update from a typed row inside the caller's transaction. The
        ' same connection and transaction must be passed as for every other command in that unit
        ' of work.
        Try

            strSQL = "UPDATE [PosMarkdowns] SET " & _
                        "[POSMarkdownName] = @POSMarkdownName, " & _
                        "[POSMarkdownType] = @POSMarkdownType, " & _
                        "[POSMarkdownAmount] = @POSMarkdownAmount, " & _
                        "[POSMarkdownEnabled] = @POSMarkdownEnabled " & _
                        "WHERE [POSMarkdownID] = @POSMarkdownID"

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.Add("@POSMarkdownID", SqlDbType.Int).Value = drRow(FieldNamePOSMarkdownID)
                scCommand.Parameters.Add("@POSMarkdownName", SqlDbType.NVarChar).Value = drRow(FieldNamePOSMarkdownName)
                scCommand.Parameters.Add("@POSMarkdownType", SqlDbType.Int).Value = drRow(FieldNamePOSMarkdownType)
                scCommand.Parameters.Add("@POSMarkdownAmount", SqlDbType.Decimal).Value = drRow(FieldNamePOSMarkdownAmount)
                scCommand.Parameters.Add("@POSMarkdownEnabled", SqlDbType.Bit).Value = drRow(FieldNamePOSMarkdownEnabled)

                scCommand.ExecuteNonQuery()
            End Using

        Catch threadEx As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosMarkdowns.Update: Error updating record in table ""PosMarkdowns"": " & _
                ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Updates the given fields of dbo.PosMarkdowns
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intPOSMarkdownID As Integer, ByVal ParamArray aspParams() As SqlParameter)
        Dim strSQL As String
        Dim strColumns As New List(Of String)

        ' Performs the partial update inside the caller's transaction. The column list comes from
        ' the parameter names, and a missing '@' throws before the command is built.
        Try

            For Each par As SqlParameter In aspParams
                If Not par.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & par.ParameterName)
                End If
                strColumns.Add("[" & par.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & par.ParameterName)
            Next

            strSQL = "UPDATE [PosMarkdowns] SET " & _
                        String.Join(", ", strColumns.ToArray()) & _
                        " WHERE [POSMarkdownID] = @POSMarkdownID"

            ' Passing the transaction to the constructor enlists the update, so a later rollback
            ' by the caller undoes it together with the rest of the work.
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.Add("@POSMarkdownID", SqlDbType.Int).Value = intPOSMarkdownID
                scCommand.Parameters.AddRange(aspParams)

                scCommand.ExecuteNonQuery()
            End Using
        Catch threadEx As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosMarkdowns.Update: Error updating record in table ""PosMarkdowns"": " & _
                ex.Message, ex)
        End Try

    End Sub


  ''' <summary>
  ''' Returns a dataset row of dbo.PosMarkdowns
  ''' </summary>
  ''' <remarks>
  ''' </remarks>
  Friend Shared Function GetDataRow() As clsDbPosMarkdowns.clsDrPosMarkdowns
    Dim drRow As clsDbPosMarkdowns.clsDrPosMarkdowns = Nothing

    ' Selects the whole table with no WHERE and no ORDER BY, then keeps only the first row
    ' returned. Which record that is depends on the server's order, and an empty table yields
    ' Nothing.
    Try

      Const strSql As String = "SELECT [POSMarkdownID], [POSMarkdownName], [POSMarkdownType], [POSMarkdownAmount], " &
        "[POSMarkdownEnabled] " &
        "FROM [PosMarkdowns]"

      Using scConnection As New SqlConnection(Connection.PcsConnectionString)
        scConnection.Open()

        Using scCommand As New SqlCommand(strSql, scConnection)
          scCommand.CommandTimeout = 30

          Using sdaAdapter As New SqlDataAdapter(scCommand)
            ' The DirectCast below needs Fill to create rows of type clsDrPosMarkdowns in this
            ' table. If it did not, the cast would throw InvalidCastException, which is wrapped.
            Using datTable As New clsDtPosMarkdowns
              ' The connection is already open, so Fill uses it and leaves it open for the Close
              ' below.
              sdaAdapter.Fill(datTable)

              If datTable.Rows.Count > 0 Then drRow = DirectCast(datTable.Rows(0), clsDrPosMarkdowns)
            End Using
          End Using
        End Using

        scConnection.Close()
      End Using

    Catch threadEx As Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbPosMarkdowns.GetDataRow: Error retrieving data from table ""PosMarkdowns"": " &
        ex.Message, ex)
    End Try

    Return drRow
  End Function

  ''' <summary>
  ''' Returns a dataset row of dbo.PosMarkdowns
  ''' </summary>
  ''' <remarks>
  ''' </remarks>
  Friend Shared Function GetDataRow(ByVal ParamArray aspParams() As SqlParameter) As clsDbPosMarkdowns.clsDrPosMarkdowns
    Dim drRow As clsDbPosMarkdowns.clsDrPosMarkdowns = Nothing

    ' Returns the first record matching every supplied parameter, with each parameter compared for
    ' equality against the column its name gives.
    Try

      Dim strSql As String
      Dim strColumns As New List(Of String)

      strSql = "SELECT [POSMarkdownID], [POSMarkdownName], [POSMarkdownType], [POSMarkdownAmount], " & _
                "[POSMarkdownEnabled] " & _
                "FROM [PosMarkdowns]"
      ' Filters are joined by AND. For example, @POSMarkdownType = 2 with @POSMarkdownEnabled =
      ' True adds ' WHERE [POSMarkdownType] = @POSMarkdownType AND [POSMarkdownEnabled] =
      ' @POSMarkdownEnabled'.
      For Each par As SqlParameter In aspParams
        If Not par.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & par.ParameterName)
        End If
        ' Trim strips '@' from both ends of the name, whereas the Update overloads use TrimStart.
        strColumns.Add("[" & par.ParameterName.Trim(New Char() {"@"c}) & "] = " & par.ParameterName)
      Next
      ' With no parameters no WHERE clause is added, and the call returns the same row the
      ' parameterless GetDataRow would. A parameter holding DBNull.Value yields '= NULL', which
      ' under the default ANSI_NULLS setting matches no record.
      If strColumns.Count > 0 Then strSql &= " WHERE " & Join(strColumns.ToArray, " AND ")

      Using scConnection As New SqlConnection(Connection.PcsConnectionString)
        scConnection.Open()

        Using scCommand As New SqlCommand(strSql, scConnection)
          scCommand.CommandTimeout = 30
          scCommand.Parameters.AddRange(aspParams)

          Using sdaAdapter As New SqlDataAdapter(scCommand)
            Using datTable As New clsDtPosMarkdowns
              sdaAdapter.Fill(datTable)

              If datTable.Rows.Count > 0 Then drRow = DirectCast(datTable.Rows(0), clsDrPosMarkdowns)
            End Using
          End Using
        End Using

        scConnection.Close()
      End Using

    Catch threadEx As Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbPosMarkdowns.GetDataRow: Error retrieving data from table ""PosMarkdowns"": " &
        ex.Message, ex)
    End Try

    Return drRow
  End Function

  ''' <summary>
  ''' Returns a dataset row of dbo.PosMarkdowns
  ''' </summary>
  ''' <remarks>
  ''' </remarks>
  Friend Shared Function GetDataRowLike(ByVal ParamArray aspParams() As SqlParameter) As clsDbPosMarkdowns.clsDrPosMarkdowns
    Dim drRow As clsDbPosMarkdowns.clsDrPosMarkdowns = Nothing

    ' Works like the filtered GetDataRow, except that string values are matched as LIKE patterns.
    Try

      Dim strSql As String
      Dim strColumns As New List(Of String)

      strSql = "SELECT [POSMarkdownID], [POSMarkdownName], [POSMarkdownType], [POSMarkdownAmount], " & _
                  "[POSMarkdownEnabled] " & _
                  "FROM [PosMarkdowns]"
      For Each par As SqlParameter In aspParams
        If Not par.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & par.ParameterName)
        End If
        ' The choice is made per value. A String such as 'Staff%' for @POSMarkdownName yields
        ' '[POSMarkdownName] LIKE @POSMarkdownName', so the caller must supply any wildcards. A
        ' non-string value, such as the Integer 3, keeps '='.
        If TypeOf par.Value Is String Then
          strColumns.Add("[" & par.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & par.ParameterName)
        Else
          strColumns.Add("[" & par.ParameterName.Trim(New Char() {"@"c}) & "] = " & par.ParameterName)
        End If
      Next
      If strColumns.Count > 0 Then strSql &= " WHERE " & Join(strColumns.ToArray, " AND ")

      Using scConnection As New SqlConnection(Connection.PcsConnectionString)
        scConnection.Open()

        Using scCommand As New SqlCommand(strSql, scConnection)
          scCommand.CommandTimeout = 30
          ' Parameters are bound with the types the caller gave them, and the pattern text reaches
          ' the server as a parameter value, not as SQL.
          scCommand.Parameters.AddRange(aspParams)

          Using sdaAdapter As New SqlDataAdapter(scCommand)
            Using datTable As New clsDtPosMarkdowns
              sdaAdapter.Fill(datTable)

              If datTable.Rows.Count > 0 Then drRow = DirectCast(datTable.Rows(0), clsDrPosMarkdowns)
            End Using
          End Using
        End Using

        scConnection.Close()
      End Using

    Catch threadEx As Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbPosMarkdowns.GetDataRow: Error retrieving data from table ""PosMarkdowns"": " &
        ex.Message, ex)
    End Try

    Return drRow
  End Function

  ''' <summary>
  ''' Returns a dataset row of dbo.PosMarkdowns
  ''' </summary>
  ''' <remarks>
  ''' </remarks>
  Friend Shared Function GetDataRow(ByVal intPOSMarkdownID As Integer) As clsDbPosMarkdowns.clsDrPosMarkdowns
    Dim drRow As clsDbPosMarkdowns.clsDrPosMarkdowns = Nothing

    ' Fetches the single record with this ID. If none matches, the result stays Nothing.
    Try

      Const strSql As String = "SELECT [POSMarkdownID], [POSMarkdownName], [POSMarkdownType], [POSMarkdownAmount], " &
        "[POSMarkdownEnabled] " &
        "FROM [PosMarkdowns] " &
        "WHERE [POSMarkdownID] = @POSMarkdownID"

      Using scConnection As New SqlConnection(Connection.PcsConnectionString)
        scConnection.Open()

        Using scCommand As New SqlCommand(strSql, scConnection)
          scCommand.CommandTimeout = 30
          ' AddWithValue infers SqlDbType.Int from the Integer argument, which matches the column
          ' type used by the Update overloads.
          scCommand.Parameters.AddWithValue("@POSMarkdownID", intPOSMarkdownID)

          Using sdaAdapter As New SqlDataAdapter(scCommand)
            Using datTable As New clsDtPosMarkdowns
              sdaAdapter.Fill(datTable)

              ' If several records shared the ID, only the first returned would be kept.
              If datTable.Rows.Count > 0 Then drRow = DirectCast(datTable.Rows(0), clsDrPosMarkdowns)
            End Using
          End Using
        End Using

        scConnection.Close()
      End Using

    Catch threadEx As Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbPosMarkdowns.GetDataRow: Error retrieving data from table ""PosMarkdowns"": " &
        ex.Message, ex)
    End Try

    Return drRow
  End Function

  ''' <summary>
  ''' Returns a dataset of dbo.PosMarkdowns
  ''' </summary>
  ''' <remarks>
  ''' </remarks>
  Friend Shared Function GetDataTable() As clsDbPosMarkdowns.clsDtPosMarkdowns
    Dim datTable As clsDbPosMarkdowns.clsDtPosMarkdowns

    ' datTable is assigned only inside the Try. Any failure leaves the method by the throw, so
    ' Return is reached only after a successful Fill.
    Try

      Const strSql As String = "SELECT [POSMarkdownID], [POSMarkdownName], [POSMarkdownType], [POSMarkdownAmount], " &
        "[POSMarkdownEnabled] " &
        "FROM [PosMarkdowns]"

      Using scConnection As New SqlConnection(Connection.PcsConnectionString)
        scConnection.Open()

        Using scCommand As New SqlCommand(strSql, scConnection)
          scCommand.CommandTimeout = 30

          Using sdaAdapter As New SqlDataAdapter(scCommand)
            ' The table is not in a Using because it is the return value, so the caller owns it
            ' and any disposal.
            datTable = New clsDtPosMarkdowns
            ' An empty PosMarkdowns table returns an empty clsDtPosMarkdowns, not Nothing.
            sdaAdapter.Fill(datTable)
          End Using
        End Using

        scConnection.Close()
      End Using

    Catch threadEx As Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbPosMarkdowns.GetDataTable: Error retrieving data from table ""PosMarkdowns"": " &
        ex.Message, ex)
    End Try

    Return datTable
  End Function

  ''' <summary>
  ''' Returns a sorted dataset of dbo.PosMarkdowns
  ''' </summary>
  ''' <remarks>
  ''' </remarks>
  Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsDbPosMarkdowns.clsDtPosMarkdowns
    Dim datTable As clsDbPosMarkdowns.clsDtPosMarkdowns

    ' Loads every record in the order given by the caller. The returned table belongs to the
    ' caller, just as with GetDataTable.
    Try

      ' strOrderBy is appended as given and becomes the ORDER BY list, for example
      ' "[POSMarkdownAmount] DESC, [POSMarkdownName]".
      Dim strSql As String = "SELECT [POSMarkdownID], [POSMarkdownName], [POSMarkdownType], [POSMarkdownAmount], " &
        "[POSMarkdownEnabled] " &
        "FROM [PosMarkdowns] " &
        "ORDER BY " & OrderByTerm(strOrderBy)

      Using scConnection As New SqlConnection(Connection.PcsConnectionString)
        scConnection.Open()

        Using scCommand As New SqlCommand(strSql, scConnection)
          scCommand.CommandTimeout = 30

          Using sdaAdapter As New SqlDataAdapter(scCommand)
            datTable = New clsDtPosMarkdowns
            ' Fill adds rows in the order the server returns them, so the table's Rows collection
            ' keeps the requested sort.
            sdaAdapter.Fill(datTable)
          End Using
        End Using

        scConnection.Close()
      End Using

    Catch threadEx As Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbPosMarkdowns.GetDataTable: Error retrieving data from table ""PosMarkdowns"": " &
        ex.Message, ex)
    End Try

    ' When the query fails, the method throws and never returns a partly filled table.
    Return datTable
  End Function

#End Region

End Class
