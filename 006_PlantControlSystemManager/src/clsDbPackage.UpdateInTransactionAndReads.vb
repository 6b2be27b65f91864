' Reads and updates rows of the Package table in SQL Server as the data-access part of
' clsDbPackage, returning the class's typed row, table and data set types. Both Update overloads
' run on a connection and optional transaction that the caller owns, so they can share a unit of
' work with other writes. Every read opens and closes its own connection from
' modGlobals.Connection.PcsConnectionString. The filtered reads and the field-list update turn
' each SqlParameter's name, minus its '@', into a column name, so a caller chooses columns by
' naming parameters. Sort orders pass through CheckOrderBy before they are spliced into ORDER BY,
' and failures other than thread aborts come back as ApplicationException with the original as
' inner exception.
Option Strict On
Option Explicit On

Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbPackage

#Region " Public Class Constants "
  ' Database field name constants
  '-------------------------------------------------------------------------------------------------
#End Region

#Region " Public Methods "
  '''--------------------------------------------------------------------------------
  ''' <summary>
  '''   Updates the record in the database.
  ''' </summary>
  ''' <param name="scConnection">Database connection.</param>
  ''' <param name="stTransaction">If not nothing, then the command is enlisted in 
  ''' this transaction.</param>
  ''' <param name="drRow">Data row containing data to update.</param>
  ''' <remarks>
  ''' </remarks>
  '''--------------------------------------------------------------------------------
  Friend Shared Sub Update(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction, _
      ByVal drRow As clsDbPackage.clsDrPackage)
    ' The statement sets four columns and keys on the package code, so this overload can never
    ' change the code itself. If no row has that code, nothing is updated and no error is raised,
    ' because the affected-row count from ExecuteNonQuery is ignored.
    Const strSqlStatement As String = "UPDATE [Package] " & _
        "SET [" & clsDbPackage.FieldNamefldPackageDescription & "] = @" & clsDbPackage.FieldNamefldPackageDescription & ", [" & _
        clsDbPackage.FieldNamefldPackageButtonSet & "] = @" & clsDbPackage.FieldNamefldPackageButtonSet & ", [" & _
        clsDbPackage.FieldNamefldPackageActive & "] = @" & clsDbPackage.FieldNamefldPackageActive & ", [" & _
        clsDbPackage.FieldNamefldPackageTare & "] = @" & clsDbPackage.FieldNamefldPackageTare & " " & _
        "WHERE [" & clsDbPackage.FieldNamefldPackageCode & "] = @" & clsDbPackage.FieldNamefldPackageCode

    Try
      ' The caller must pass an open connection and keeps ownership of it and of the transaction:
      ' this method neither opens, closes, commits nor rolls back. ADO.NET requires a command to
      ' carry the connection's pending local transaction, so stTransaction is handed to the
      ' constructor; passing Nothing runs the command outside any transaction.
      Using scCommand As New SqlCommand(strSqlStatement, scConnection, stTransaction)
        ' After 30 seconds the command is abandoned with a timeout error, which reaches the caller
        ' wrapped by the handler below.
        scCommand.CommandTimeout = 30
        ' Values are read from drRow by column name, so drRow must not be Nothing and must carry
        ' all five columns. A DBNull in the row is sent as SQL NULL. The parameter names match the
        ' placeholders built into strSqlStatement from the same field constants, so renaming a
        ' constant changes both together.
        scCommand.Parameters.Add("@" & clsDbPackage.FieldNamefldPackageCode, SqlDbType.VarChar).Value = drRow(clsDbPackage.FieldNamefldPackageCode)
        scCommand.Parameters.Add("@" & clsDbPackage.FieldNamefldPackageDescription, SqlDbType.VarChar).Value = drRow(clsDbPackage.FieldNamefldPackageDescription)
        ' Each column has a fixed SqlDbType (VarChar, SmallInt, Bit, Money), and the row value is
        ' converted to it when the command runs. A value that cannot convert fails at
        ' ExecuteNonQuery and is wrapped below.
        scCommand.Parameters.Add("@" & clsDbPackage.FieldNamefldPackageButtonSet, SqlDbType.SmallInt).Value = drRow(clsDbPackage.FieldNamefldPackageButtonSet)
        scCommand.Parameters.Add("@" & clsDbPackage.FieldNamefldPackageActive, SqlDbType.Bit).Value = drRow(clsDbPackage.FieldNamefldPackageActive)
        scCommand.Parameters.Add("@" & clsDbPackage.FieldNamefldPackageTare, SqlDbType.Money).Value = drRow(clsDbPackage.FieldNamefldPackageTare)
        scCommand.ExecuteNonQuery()
      End Using
    Catch exp As System.Threading.ThreadAbortException
      ' Catch clauses are tried in order, so a thread abort is rethrown here unchanged before the
      ' general handler below could wrap it.
      Throw

    Catch exp As Exception
      ' Every other failure, from a closed connection to a SQL error, becomes one exception type,
      ' with the original message in the text and the original object as InnerException.
      Throw New System.ApplicationException("clsDbPackage.Update: Error updating record in table """ & "Package" & """: " & _
          exp.Message, exp)

    End Try

  End Sub

  '''--------------------------------------------------------------------------------
  ''' <summary>
  '''   Updates the database table record based on the set of fields passed in
  '''   an array of parameters.
  ''' </summary>
  ''' <param name="scConnection">Database connection.</param>
  ''' <param name="stTransaction">If not nothing, then the command is enlisted in 
  ''' this transaction.</param>
  ''' <param name="strfldPackageCode">Code that identifies the row to update.</param>
  ''' <param name="aspParams">Array of SQL parameters.</param>
  ''' <remarks>
  ''' </remarks>
  '''--------------------------------------------------------------------------------
  Friend Shared Sub Update(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction, _
       ByVal strfldPackageCode As String, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter)
    Dim strSql As String
    ' Collects one "[column] = @column" assignment per parameter for the SET list.
    Dim lst As New List(Of String)

    Try
      ' Each parameter name doubles as a column name. A caller updates a column Name by passing a
      ' parameter named "@Name", and the loop adds "[Name] = @Name"; columns not named are left as
      ' they are.
      For Each sp As SqlParameter In aspParams
        ' A name without the leading '@' is rejected before any SQL is built, so nothing reaches
        ' the server. That ApplicationException is then wrapped again by the handler below.
        If Not sp.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
        End If
        ' TrimStart removes every leading '@', so "@@X" and "@X" both give column [X]. The
        ' placeholder on the right keeps the name exactly as passed, matching the parameter
        ' object.
        lst.Add("[" & sp.ParameterName.TrimStart(New Char() {CChar("@")}) & "] = " & sp.ParameterName)
      Next

      ' With an empty aspParams the SET list is empty and the server rejects the statement, so
      ' callers must pass at least one field. The row is located by the code column alone,
      ' whatever else aspParams carries.
      strSql = "UPDATE [Package] " _
             & "SET " & String.Join(", ", lst.ToArray) & " " _
             & "WHERE [" & clsDbPackage.FieldNamefldPackageCode & "] = @" & clsDbPackage.FieldNamefldPackageCode

      Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
        scCommand.CommandTimeout = 30
        ' The key value is added under the fixed code placeholder, apart from aspParams, so the
        ' code is given as strfldPackageCode rather than as a parameter object.
        scCommand.Parameters.Add("@" & clsDbPackage.FieldNamefldPackageCode, SqlDbType.VarChar).Value = strfldPackageCode
        ' AddRange attaches the caller's own SqlParameter objects. ADO.NET lets a parameter belong
        ' to only one collection at a time, so callers build fresh parameters for each call
        ' instead of reusing ones already added to another command.
        scCommand.Parameters.AddRange(aspParams)
        scCommand.ExecuteNonQuery()
      End Using

    Catch exp As System.Threading.ThreadAbortException
      Throw

    Catch exp As Exception
      ' Gives the same method name and message format as the row-based overload, so callers cannot
      ' tell the two apart from the text.
      Throw New System.ApplicationException("clsDbPackage.Update: Error updating record in table """ & "Package" & """: " & _
          exp.Message, exp)

    End Try

  End Sub

  '''--------------------------------------------------------------------------------
  ''' <summary>
  '''   Returns the first record of the table.
  ''' </summary>
  ''' <returns>Data row containing the fetched data.</returns>
  '''--------------------------------------------------------------------------------
  Friend Shared Function GetDataRow() _
      As clsDbPackage.clsDrPackage
    ' There is no WHERE or ORDER BY, and the server returns rows in no guaranteed order. The
    ' "first record" is therefore whichever row arrives first, not a fixed one.
    Const strSqlStatement As String = "SELECT " & _
        "[" & clsDbPackage.FieldNamefldPackageCode & "], " & _
        "[" & clsDbPackage.FieldNamefldPackageDescription & "], " & _
        "[" & clsDbPackage.FieldNamefldPackageButtonSet & "], " & _
        "[" & clsDbPackage.FieldNamefldPackageActive & "], " & _
        "[" & clsDbPackage.FieldNamefldPackageTare & "] " & _
        "FROM [Package]"
    ' Stays Nothing when the table has no rows, which is what callers get for an empty table.
    Dim drRow As clsDbPackage.clsDrPackage = Nothing

    Try
      ' Each read opens its own connection from the shared connection string, so it does not take
      ' part in any transaction an Update call holds on another connection.
      Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
        scConnection.Open()
        Using scCommand As New SqlCommand(strSqlStatement, scConnection)
          scCommand.CommandTimeout = 30
          ' The adapter runs the command and copies the result into the typed table, matching
          ' result columns to table columns by name.
          Using sdaAdapter As New SqlDataAdapter(scCommand)
            ' The table exists only to receive rows. The DirectCast below requires clsDtPackage to
            ' produce clsDrPackage rows; otherwise it throws InvalidCastException, which is
            ' wrapped below.
            Using dtTable As New clsDbPackage.clsDtPackage
              sdaAdapter.Fill(dtTable)
              ' Only row 0 is kept; any further rows are discarded.
              If (dtTable.Rows.Count > 0) Then
                drRow = DirectCast(dtTable.Rows(0), clsDbPackage.clsDrPackage)
              End If
            End Using
          End Using
        End Using
        ' Closes before the Using ends. Dispose would also close, so the two steps end in the same
        ' state.
        scConnection.Close()
      End Using

    Catch exp As System.Threading.ThreadAbortException
      Throw

    Catch exp As Exception
      Throw New System.ApplicationException("clsDbPackage.GetDataRow: Error retrieving data from table """ & "Package" & """: " & _
          exp.Message, exp)

    End Try

    ' Reached only when no exception escaped, and returns either the first row or Nothing.
    Return drRow

  End Function

  '''--------------------------------------------------------------------------------
  ''' <summary>
  '''   Returns the record that matches the parameter values passed in.
  ''' </summary>
  ''' <param name="aspParams">Array of SQL parameters.</param>
  ''' <returns>Data row containing the fetched data.</returns>
  '''--------------------------------------------------------------------------------
  Friend Shared Function GetDataRow(ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) _
      As clsDbPackage.clsDrPackage
    Const strSqlStatementStart As String = "SELECT " & _
        "[" & clsDbPackage.FieldNamefldPackageCode & "], " & _
        "[" & clsDbPackage.FieldNamefldPackageDescription & "], " & _
        "[" & clsDbPackage.FieldNamefldPackageButtonSet & "], " & _
        "[" & clsDbPackage.FieldNamefldPackageActive & "], " & _
        "[" & clsDbPackage.FieldNamefldPackageTare & "] " & _
        "FROM [Package]"
    ' Nothing is returned when no row matches the filters.
    Dim drRow As clsDbPackage.clsDrPackage = Nothing

    Try
        Dim strSqlStatement As String
        Dim lst As New List(Of String)

        strSqlStatement = strSqlStatementStart
        ' Builds one "[column] = @column" test per parameter and joins them with AND. For
        ' parameters "@A" and "@B" the query becomes "... FROM [Package] WHERE [A] = @A AND [B] =
        ' @B", so a row must satisfy every condition.
        For Each sp As SqlParameter In aspParams
            If Not sp.ParameterName.StartsWith("@") Then
                Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
            End If
            ' Trim strips '@' from both ends of the name, unlike the TrimStart in Update. Only the
            ' bracketed column name is trimmed; the placeholder stays as passed.
            lst.Add("[" & sp.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & sp.ParameterName)
        Next

        ' With no parameters no WHERE is added, so the method behaves like the parameterless
        ' GetDataRow and returns an arbitrary first row.
        If (lst.Count > 0) Then
            strSqlStatement &= " WHERE " & Join(lst.ToArray, " AND ")
        End If

        Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
            scConnection.Open()
            Using scCommand As New SqlCommand(strSqlStatement, scConnection)
                scCommand.CommandTimeout = 30
                ' Values go to the server as parameters, not as SQL text, so only the names shape
                ' the statement. The one-collection rule for SqlParameter objects described in
                ' Update applies here too.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Using dtTable As New clsDbPackage.clsDtPackage
                        sdaAdapter.Fill(dtTable)
                        If (dtTable.Rows.Count > 0) Then
                            ' When several rows match, the first one returned wins. Without ORDER
                            ' BY, which row that is is not fixed.
                            drRow = DirectCast(dtTable.Rows(0), clsDbPackage.clsDrPackage)
                        End If
                    End Using
                End Using
            End Using
            scConnection.Close()
        End Using

    Catch exp As System.Threading.ThreadAbortException
        Throw

    Catch exp As Exception
        Throw New System.ApplicationException("clsDbPackage.GetDataRow: Error retrieving data from table """ & "Package" & """: " & _
            exp.Message, exp)
    End Try

    Return drRow

  End Function


  '''--------------------------------------------------------------------------------
  ''' <summary>
  '''   Returns the record that matches the parameter values passed in.
  ''' </summary>
  ''' <param name="aspParams">Array of SQL parameters.</param>
  ''' <returns>Data row containing the fetched data.</returns>
  '''--------------------------------------------------------------------------------
  Friend Shared Function GetDataRowLike(ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) _
      As clsDbPackage.clsDrPackage
    Const strSqlStatementStart As String = "SELECT " & _
        "[" & clsDbPackage.FieldNamefldPackageCode & "], " & _
        "[" & clsDbPackage.FieldNamefldPackageDescription & "], " & _
        "[" & clsDbPackage.FieldNamefldPackageButtonSet & "], " & _
        "[" & clsDbPackage.FieldNamefldPackageActive & "], " & _
        "[" & clsDbPackage.FieldNamefldPackageTare & "] " & _
        "FROM [Package]"
    Dim drRow As clsDbPackage.clsDrPackage = Nothing

    Try
      Dim strSqlStatement As String
      Dim lst As New List(Of String)

      strSqlStatement = strSqlStatementStart
      For Each sp As SqlParameter In aspParams
        If Not sp.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
        End If
        ' The choice depends on the runtime type of Value, not on SqlDbType. A String value such
        ' as "AB%" yields "[col] LIKE @col", while an Integer, a Boolean, Nothing or DBNull yields
        ' "[col] = @col". No wildcards are added, so the caller writes % or _ into the value.
        If TypeOf sp.Value Is String Then
          lst.Add("[" & sp.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & sp.ParameterName)
        Else
          lst.Add("[" & sp.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & sp.ParameterName)
        End If
      Next

      If (lst.Count > 0) Then
        ' Conditions are joined with AND, so a row must match every pattern and every value.
        strSqlStatement &= " WHERE " & Join(lst.ToArray, " AND ")
      End If

      Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
        scConnection.Open()
        Using scCommand As New SqlCommand(strSqlStatement, scConnection)
          scCommand.CommandTimeout = 30
          scCommand.Parameters.AddRange(aspParams)
          Using sdaAdapter As New SqlDataAdapter(scCommand)
            Using dtTable As New clsDbPackage.clsDtPackage
              sdaAdapter.Fill(dtTable)
              If (dtTable.Rows.Count > 0) Then
                ' Patterns can match several rows, and only the first one the server returns is
                ' kept.
                drRow = DirectCast(dtTable.Rows(0), clsDbPackage.clsDrPackage)
              End If
            End Using
          End Using
        End Using
        scConnection.Close()
      End Using

    Catch exp As System.Threading.ThreadAbortException
      Throw

    Catch exp As Exception
      Throw New System.ApplicationException("clsDbPackage.GetDataRow: Error retrieving data from table """ & "Package" & """: " & _
          exp.Message, exp)
    End Try

    Return drRow

  End Function


  '''--------------------------------------------------------------------------------
  ''' <summary>
  '''   Returns the record that matches the primary key.
  ''' </summary>
  ''' <param name="strfldPackageCode">Code that identifies the row to fetch.</param>
  ''' <returns>Data row containing the fetched data.</returns>
  '''--------------------------------------------------------------------------------
  Friend Shared Function GetDataRow(ByVal strfldPackageCode As String) _
      As clsDbPackage.clsDrPackage
    Const strSqlStatement As String = "SELECT " & _
        "[" & clsDbPackage.FieldNamefldPackageCode & "], " & _
        "[" & clsDbPackage.FieldNamefldPackageDescription & "], " & _
        "[" & clsDbPackage.FieldNamefldPackageButtonSet & "], " & _
        "[" & clsDbPackage.FieldNamefldPackageActive & "], " & _
        "[" & clsDbPackage.FieldNamefldPackageTare & "] " & _
        "FROM [Package] " & _
        "WHERE [" & clsDbPackage.FieldNamefldPackageCode & "] = @" & clsDbPackage.FieldNamefldPackageCode
    Dim drRow As clsDbPackage.clsDrPackage = Nothing

    Try
      Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
        scConnection.Open()
        Using scCommand As New SqlCommand(strSqlStatement, scConnection)
          scCommand.CommandTimeout = 30
          ' AddWithValue infers the type from the .NET String and sends it as nvarchar, whereas
          ' Update declares the same placeholder as VarChar. A Nothing code leaves the parameter
          ' without a value, which SqlClient reports as a missing parameter; that error is wrapped
          ' below.
          scCommand.Parameters.AddWithValue("@" & clsDbPackage.FieldNamefldPackageCode, strfldPackageCode)
          Using sdaAdapter As New SqlDataAdapter(scCommand)
            Using dtTable As New clsDbPackage.clsDtPackage
              sdaAdapter.Fill(dtTable)
              If (dtTable.Rows.Count > 0) Then
                drRow = DirectCast(dtTable.Rows(0), clsDbPackage.clsDrPackage)
              End If
            End Using
          End Using
        End Using
        scConnection.Close()
      End Using

    Catch exp As System.Threading.ThreadAbortException
      Throw

    Catch exp As Exception
      Throw New System.ApplicationException("clsDbPackage.GetDataRow: Error retrieving data from table """ & "Package" & """: " & _
          exp.Message, exp)

    End Try

    Return drRow

  End Function

  '''--------------------------------------------------------------------------------
  ''' <summary>
  '''   Returns a data table with all records and fields.
  ''' </summary>
  ''' <returns>Data table containing the fetched data.</returns>
  '''--------------------------------------------------------------------------------
  Friend Shared Function GetDataTable() _
      As clsDbPackage.clsDtPackage
    Const strSqlStatement As String = "SELECT " & _
        "[" & clsDbPackage.FieldNamefldPackageCode & "], " & _
        "[" & clsDbPackage.FieldNamefldPackageDescription & "], " & _
        "[" & clsDbPackage.FieldNamefldPackageButtonSet & "], " & _
        "[" & clsDbPackage.FieldNamefldPackageActive & "], " & _
        "[" & clsDbPackage.FieldNamefldPackageTare & "] " & _
        "FROM [Package]"
    ' Assigned only inside the Using. Any failure leaves through the Throw below, so Return is
    ' reached only with a filled table.
    Dim dtTable As clsDbPackage.clsDtPackage

    Try
      Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
        scConnection.Open()
        Using scCommand As New SqlCommand(strSqlStatement, scConnection)
          scCommand.CommandTimeout = 30
          Using sdaAdapter As New SqlDataAdapter(scCommand)
            dtTable = New clsDbPackage.clsDtPackage
            ' A table with no rows comes back as an empty table, not as Nothing.
            sdaAdapter.Fill(dtTable)
          End Using
        End Using
        scConnection.Close()
      End Using

    Catch exp As System.Threading.ThreadAbortException
      Throw

    Catch exp As Exception
      Throw New System.ApplicationException("clsDbPackage.GetDataTable: Error retrieving data from table """ & "Package" & """: " & _
          exp.Message, exp)

    End Try

    Return dtTable

  End Function

  '''--------------------------------------------------------------------------------
  ''' <summary>
  '''   Returns a data table with all records and fields.
  ''' </summary>
  ''' <param name="strOrderBy">Sort order.</param>
  ''' <returns>Data table containing the fetched data.</returns>
  '''--------------------------------------------------------------------------------
  Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) _
      As clsDbPackage.clsDtPackage
    ' CheckOrderBy runs while this variable is initialised, before the Try. An invalid order
    ' therefore throws its own ApplicationException unwrapped, and no connection is opened. A
    ' valid "X DESC" produces "... FROM [Package] ORDER BY X DESC".
    Dim strSqlStatement As String = "SELECT " & _
        "[" & clsDbPackage.FieldNamefldPackageCode & "], " & _
        "[" & clsDbPackage.FieldNamefldPackageDescription & "], " & _
        "[" & clsDbPackage.FieldNamefldPackageButtonSet & "], " & _
        "[" & clsDbPackage.FieldNamefldPackageActive & "], " & _
        "[" & clsDbPackage.FieldNamefldPackageTare & "] " & _
        "FROM [Package] " & _
        "ORDER BY " & CheckOrderBy(strOrderBy)
    Dim dtTable As clsDbPackage.clsDtPackage

    Try
      Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
        scConnection.Open()
        Using scCommand As New SqlCommand(strSqlStatement, scConnection)
          scCommand.CommandTimeout = 30
          Using sdaAdapter As New SqlDataAdapter(scCommand)
            dtTable = New clsDbPackage.clsDtPackage
            sdaAdapter.Fill(dtTable)
          End Using
        End Using
        scConnection.Close()
      End Using

    Catch exp As System.Threading.ThreadAbortException
      Throw

    Catch exp As Exception
      Throw New System.ApplicationException("clsDbPackage.GetDataTable: Error retrieving data from table """ & "Package" & """: " & _
          exp.Message, exp)

    End Try

    Return dtTable

  End Function

  '''--------------------------------------------------------------------------------
  ''' <summary>
  '''   Returns a data table with all records and fields that matches the parameter
  '''   values passed in.
  ''' </summary>
  ''' <param name="aspParams">Array of SQL parameters.</param>
  ''' <returns>Data table containing the fetched data.</returns>
  '''--------------------------------------------------------------------------------
  Friend Shared Function GetDataTable(ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) _
      As clsDbPackage.clsDtPackage
    Dim strSqlStatement As String = "SELECT " & _
        "[" & clsDbPackage.FieldNamefldPackageCode & "], " & _
        "[" & clsDbPackage.FieldNamefldPackageDescription & "], " & _
        "[" & clsDbPackage.FieldNamefldPackageButtonSet & "], " & _
        "[" & clsDbPackage.FieldNamefldPackageActive & "], " & _
        "[" & clsDbPackage.FieldNamefldPackageTare & "] " & _
        "FROM [Package]"
    Dim dtTable As clsDbPackage.clsDtPackage

    Try
        Dim lst As New List(Of String)

        ' Same equality-only filter as GetDataRow(aspParams), but every matching row is returned
        ' instead of the first.
        For Each sp As SqlParameter In aspParams
            If Not sp.ParameterName.StartsWith("@") Then
                Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
            End If
            lst.Add("[" & sp.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & sp.ParameterName)
        Next

        ' With no parameters the whole table is returned.
        If (lst.Count > 0) Then
            strSqlStatement &= " WHERE " & Join(lst.ToArray, " AND ")
        End If

        Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
            scConnection.Open()
            Using scCommand As New SqlCommand(strSqlStatement, scConnection)
                scCommand.CommandTimeout = 30
                ' Placeholders in the WHERE text resolve to these parameters by name, so each name
                ' must appear exactly as it was put into the condition.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    dtTable = New clsDbPackage.clsDtPackage
                    sdaAdapter.Fill(dtTable)
                End Using
            End Using
            scConnection.Close()
        End Using

    Catch exp As System.Threading.ThreadAbortException
        Throw

    Catch exp As Exception
        Throw New System.ApplicationException("clsDbPackage.GetDataTable: Error retrieving data from table """ & "Package" & """: " & _
            exp.Message, exp)
    End Try

    Return dtTable

  End Function

  '''--------------------------------------------------------------------------------
  ''' <summary>
  '''   Returns a data table with all records and fields that matches the parameter
  '''   values passed in.
  ''' </summary>
  ''' <param name="strOrderBy">Sort order.</param>
  ''' <param name="aspParams">Array of SQL parameters.</param>
  ''' <returns>Data table containing the fetched data.</returns>
  '''--------------------------------------------------------------------------------
  Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) _
      As clsDbPackage.clsDtPackage
    Dim strSqlStatement As String = "SELECT " & _
        "[" & clsDbPackage.FieldNamefldPackageCode & "], " & _
        "[" & clsDbPackage.FieldNamefldPackageDescription & "], " & _
        "[" & clsDbPackage.FieldNamefldPackageButtonSet & "], " & _
        "[" & clsDbPackage.FieldNamefldPackageActive & "], " & _
        "[" & clsDbPackage.FieldNamefldPackageTare & "] " & _
        "FROM [Package]"
    Dim dtTable As clsDbPackage.clsDtPackage

    Try
      Dim lst As New List(Of String)

      For Each sp As SqlParameter In aspParams
        If Not sp.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
        End If
        lst.Add("[" & sp.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & sp.ParameterName)
      Next

      If (lst.Count > 0) Then
        ' ORDER BY must follow WHERE in SQL, so the sort is appended only after the filter.
        strSqlStatement &= " WHERE " & Join(lst.ToArray, " AND ")
      End If

      ' Here CheckOrderBy runs inside the Try. An invalid order therefore arrives wrapped with the
      ' "clsDbPackage.GetDataTable:" prefix, unlike the overloads that check it in the
      ' declaration.
      strSqlStatement &= " ORDER BY " & CheckOrderBy(strOrderBy)

      Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
        scConnection.Open()
        Using scCommand As New SqlCommand(strSqlStatement, scConnection)
          scCommand.CommandTimeout = 30
          scCommand.Parameters.AddRange(aspParams)
          Using sdaAdapter As New SqlDataAdapter(scCommand)
            dtTable = New clsDbPackage.clsDtPackage
            sdaAdapter.Fill(dtTable)
          End Using
        End Using
        scConnection.Close()
      End Using

    Catch exp As System.Threading.ThreadAbortException
      Throw

    Catch exp As Exception
      Throw New System.ApplicationException("clsDbPackage.GetDataTable: Error retrieving data from table """ & "Package" & """: " & _
          exp.Message, exp)
    End Try

    Return dtTable

  End Function

  '''--------------------------------------------------------------------------------
  ''' <summary>
  '''   Returns a data table with all records and fields that matches the parameter
  '''   values passed in.
  '''   <para>
  '''   Create SQL statement '[field\] LIKE @field' for string parameters and 
  '''   '[field\] = @field' for non string parameters.
  '''   </para>
  ''' </summary>
  ''' <param name="aspParams">Array of SQL parameters.</param>
  ''' <returns>Data table containing the fetched data.</returns>
  '''--------------------------------------------------------------------------------
  Friend Shared Function GetDataTableLike(ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) _
      As clsDbPackage.clsDtPackage
    Dim strSqlStatement As String = "SELECT " & _
        "[" & clsDbPackage.FieldNamefldPackageCode & "], " & _
        "[" & clsDbPackage.FieldNamefldPackageDescription & "], " & _
        "[" & clsDbPackage.FieldNamefldPackageButtonSet & "], " & _
        "[" & clsDbPackage.FieldNamefldPackageActive & "], " & _
        "[" & clsDbPackage.FieldNamefldPackageTare & "] " & _
        "FROM [Package]"
    Dim dtTable As clsDbPackage.clsDtPackage

    Try
      Dim lst As New List(Of String)

      For Each sp As SqlParameter In aspParams
        If Not sp.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
        End If
        ' Uses the same String test as GetDataRowLike. A String "A%" for x and a Boolean True for
        ' y give "WHERE [x] LIKE @x AND [y] = @y".
        If TypeOf sp.Value Is String Then
          lst.Add("[" & sp.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & sp.ParameterName)
        Else
          lst.Add("[" & sp.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & sp.ParameterName)
        End If
      Next

      If (lst.Count > 0) Then
        ' Without parameters the whole table is returned.
        strSqlStatement &= " WHERE " & Join(lst.ToArray, " AND ")
      End If

      Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
        scConnection.Open()
        Using scCommand As New SqlCommand(strSqlStatement, scConnection)
          scCommand.CommandTimeout = 30
          scCommand.Parameters.AddRange(aspParams)
          Using sdaAdapter As New SqlDataAdapter(scCommand)
            dtTable = New clsDbPackage.clsDtPackage
            sdaAdapter.Fill(dtTable)
          End Using
        End Using
        scConnection.Close()
      End Using

    Catch exp As System.Threading.ThreadAbortException
      Throw

    Catch exp As Exception
      Throw New System.ApplicationException("clsDbPackage.GetDataTable: Error retrieving data from table """ & "Package" & """: " & _
          exp.Message, exp)
    End Try

    Return dtTable

  End Function

  '''--------------------------------------------------------------------------------
  ''' <summary>
  '''   Returns a data table with all records and fields that matches the parameter
  '''   values passed in.
  '''   <para>
  '''   Create SQL statement '[field\] LIKE @field' for string parameters and 
  '''   '[field\] = @field' for non string parameters.
  '''   </para>
  ''' </summary>
  ''' <param name="strOrderBy">Sort order.</param>
  ''' <param name="aspParams">Array of SQL parameters.</param>
  ''' <returns>Data table containing the fetched data.</returns>
  '''--------------------------------------------------------------------------------
  Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) _
      As clsDbPackage.clsDtPackage
    Dim strSqlStatement As String = "SELECT " & _
        "[" & clsDbPackage.FieldNamefldPackageCode & "], " & _
        "[" & clsDbPackage.FieldNamefldPackageDescription & "], " & _
        "[" & clsDbPackage.FieldNamefldPackageButtonSet & "], " & _
        "[" & clsDbPackage.FieldNamefldPackageActive & "], " & _
        "[" & clsDbPackage.FieldNamefldPackageTare & "] " & _
        "FROM [Package]"
    Dim dtTable As clsDbPackage.clsDtPackage

    Try
      Dim lst As New List(Of String)

      For Each sp As SqlParameter In aspParams
        If Not sp.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
        End If
        ' String values become LIKE patterns and all other values equality tests, as in
        ' GetDataTableLike.
        If TypeOf sp.Value Is String Then
          lst.Add("[" & sp.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & sp.ParameterName)
        Else
          lst.Add("[" & sp.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & sp.ParameterName)
        End If
      Next

      If (lst.Count > 0) Then
        strSqlStatement &= " WHERE " & Join(lst.ToArray, " AND ")
      End If

      ' Validated inside the Try, so an invalid sort order is reported wrapped, after the WHERE
      ' clause has been built.
      strSqlStatement &= " ORDER BY " & CheckOrderBy(strOrderBy)

      Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
        scConnection.Open()
        Using scCommand As New SqlCommand(strSqlStatement, scConnection)
          scCommand.CommandTimeout = 30
          scCommand.Parameters.AddRange(aspParams)
          Using sdaAdapter As New SqlDataAdapter(scCommand)
            dtTable = New clsDbPackage.clsDtPackage
            sdaAdapter.Fill(dtTable)
          End Using
        End Using
        scConnection.Close()
      End Using

    Catch exp As System.Threading.ThreadAbortException
      Throw

    Catch exp As Exception
      Throw New System.ApplicationException("clsDbPackage.GetDataTable: Error retrieving data from table """ & "Package" & """: " & _
          exp.Message, exp)
    End Try

    Return dtTable

  End Function

  '''--------------------------------------------------------------------------------
  ''' <summary>
  '''   Returns a data table with all records and fields that matches the parameter
  '''   values passed in.
  ''' </summary>
  ''' <param name="strfldPackageCode">Code that identifies the row to fetch.</param>
  ''' <returns>Data table containing the fetched data.</returns>
  '''--------------------------------------------------------------------------------
  Friend Shared Function GetDataTable(ByVal strfldPackageCode As String) _
      As clsDbPackage.clsDtPackage
    Const strSqlStatement As String = "SELECT " & _
        "[" & clsDbPackage.FieldNamefldPackageCode & "], " & _
        "[" & clsDbPackage.FieldNamefldPackageDescription & "], " & _
        "[" & clsDbPackage.FieldNamefldPackageButtonSet & "], " & _
        "[" & clsDbPackage.FieldNamefldPackageActive & "], " & _
        "[" & clsDbPackage.FieldNamefldPackageTare & "] " & _
        "FROM [Package] " & _
        "WHERE [" & clsDbPackage.FieldNamefldPackageCode & "] = @" & clsDbPackage.FieldNamefldPackageCode
    Dim dtTable As clsDbPackage.clsDtPackage

    Try
      Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
        scConnection.Open()
        Using scCommand As New SqlCommand(strSqlStatement, scConnection)
          scCommand.CommandTimeout = 30
          ' The same nvarchar inference and missing-parameter behaviour for a Nothing code apply
          ' as in GetDataRow(strfldPackageCode).
          scCommand.Parameters.AddWithValue("@" & clsDbPackage.FieldNamefldPackageCode, strfldPackageCode)
          Using sdaAdapter As New SqlDataAdapter(scCommand)
            dtTable = New clsDbPackage.clsDtPackage
            sdaAdapter.Fill(dtTable)
          End Using
        End Using
        scConnection.Close()
      End Using

    Catch exp As System.Threading.ThreadAbortException
      Throw

    Catch exp As Exception
      Throw New System.ApplicationException("clsDbPackage.GetDataTable: Error retrieving data from table """ & "Package" & """: " & _
          exp.Message, exp)

    End Try

    Return dtTable

  End Function

  '''--------------------------------------------------------------------------------
  ''' <summary>
  '''   Returns a data table with all records and fields that matches the parameter
  '''   values passed in.
  ''' </summary>
  ''' <param name="strOrderBy">Sort order.</param>
  ''' <param name="strfldPackageCode">Code that identifies the row to fetch.</param>
  ''' <returns>Data table containing the fetched data.</returns>
  '''--------------------------------------------------------------------------------
  Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal strfldPackageCode As String) _
      As clsDbPackage.clsDtPackage
    ' The WHERE on the code comes first and ORDER BY after it, so only the matching rows are
    ' sorted. CheckOrderBy runs before the Try, so a bad order escapes unwrapped.
    Dim strSqlStatement As String = "SELECT " & _
        "[" & clsDbPackage.FieldNamefldPackageCode & "], " & _
        "[" & clsDbPackage.FieldNamefldPackageDescription & "], " & _
        "[" & clsDbPackage.FieldNamefldPackageButtonSet & "], " & _
        "[" & clsDbPackage.FieldNamefldPackageActive & "], " & _
        "[" & clsDbPackage.FieldNamefldPackageTare & "] " & _
        "FROM [Package] " & _
        "WHERE [" & clsDbPackage.FieldNamefldPackageCode & "] = @" & clsDbPackage.FieldNamefldPackageCode & " " & _
        "ORDER BY " & CheckOrderBy(strOrderBy)
    Dim dtTable As clsDbPackage.clsDtPackage

    Try
      Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
        scConnection.Open()
        Using scCommand As New SqlCommand(strSqlStatement, scConnection)
          scCommand.CommandTimeout = 30
          scCommand.Parameters.AddWithValue("@" & clsDbPackage.FieldNamefldPackageCode, strfldPackageCode)
          Using sdaAdapter As New SqlDataAdapter(scCommand)
            dtTable = New clsDbPackage.clsDtPackage
            sdaAdapter.Fill(dtTable)
          End Using
        End Using
        scConnection.Close()
      End Using

    Catch exp As System.Threading.ThreadAbortException
      Throw

    Catch exp As Exception
      Throw New System.ApplicationException("clsDbPackage.GetDataTable: Error retrieving data from table """ & "Package" & """: " & _
          exp.Message, exp)

    End Try

    Return dtTable

  End Function

  '''--------------------------------------------------------------------------------
  ''' <summary>
  '''   Returns a typed data set with all records and fields.
  ''' </summary>
  ''' <returns>Data set containing the fetched data.</returns>
  '''--------------------------------------------------------------------------------
  Friend Shared Function GetDataSet() _
      As clsDsPackage
    Const strSqlStatement As String = "SELECT " & _
        "[" & clsDbPackage.FieldNamefldPackageCode & "], " & _
        "[" & clsDbPackage.FieldNamefldPackageDescription & "], " & _
        "[" & clsDbPackage.FieldNamefldPackageButtonSet & "], " & _
        "[" & clsDbPackage.FieldNamefldPackageActive & "], " & _
        "[" & clsDbPackage.FieldNamefldPackageTare & "] " & _
        "FROM [Package]"
    Dim dsDataSet As clsDsPackage

    Try
      Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
        scConnection.Open()
        Using scCommand As New SqlCommand(strSqlStatement, scConnection)
          scCommand.CommandTimeout = 30
          Using sdaAdapter As New SqlDataAdapter(scCommand)
            dsDataSet = New clsDsPackage
            ' Filling with a table name puts the rows into the data set's table named "Package".
            ' If clsDsPackage has no table of that name, the adapter adds one.
            sdaAdapter.Fill(dsDataSet, "Package")
          End Using
        End Using
        scConnection.Close()
      End Using

    Catch exp As System.Threading.ThreadAbortException
      Throw

    Catch exp As Exception
      Throw New System.ApplicationException("clsDbPackage.GetDataSet: Error retrieving data from table """ & "Package" & """: " & _
          exp.Message, exp)

    End Try

    Return dsDataSet

  End Function

    ''' <summary>
    ''' Works like GetDataSet with rows ordered by strOrderBy. The order is checked while the
    ''' statement is declared, outside the Try, so an invalid one throws unwrapped before any
    ''' connection opens.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) _
         As clsDsPackage
        Dim strSqlStatement As String = "SELECT " & _
            "[" & clsDbPackage.FieldNamefldPackageCode & "], " & _
            "[" & clsDbPackage.FieldNamefldPackageDescription & "], " & _
            "[" & clsDbPackage.FieldNamefldPackageButtonSet & "], " & _
            "[" & clsDbPackage.FieldNamefldPackageActive & "], " & _
            "[" & clsDbPackage.FieldNamefldPackageTare & "] " & _
            "FROM [Package] " & _
            "ORDER BY " & CheckOrderBy(strOrderBy)
        Dim dsDataSet As clsDsPackage

        Try
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSqlStatement, scConnection)
                    scCommand.CommandTimeout = 30
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        dsDataSet = New clsDsPackage
                        sdaAdapter.Fill(dsDataSet, "Package")
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw

        Catch exp As Exception
            Throw New System.ApplicationException("clsDbPackage.GetDataSet: Error retrieving data from table """ & "Package" & """: " & _
                exp.Message, exp)

        End Try

        Return dsDataSet

    End Function

#End Region

#Region " Private Methods "
  '''--------------------------------------------------------------------------------
  ''' <summary>
  '''   Checks that a sort order only names columns of the table, each optionally
  '''   followed by ASC or DESC.
  ''' </summary>
  ''' <param name="strOrderBy">Sort order.</param>
  ''' <returns>The sort order passed in.</returns>
  '''--------------------------------------------------------------------------------
  Private Shared Function CheckOrderBy(ByVal strOrderBy As String) As String
    ' The allowed names are the five selected columns, so a sort key can refer only to them; the
    ' comparison below ignores case.
    Dim astrColumns() As String = New String() {FieldNamefldPackageCode, FieldNamefldPackageDescription, _
        FieldNamefldPackageButtonSet, FieldNamefldPackageActive, FieldNamefldPackageTare}

    ' Splitting on commas gives one part per sort key. An empty string or a trailing comma yields
    ' an empty part, which has no words and is rejected below.
    For Each strPart As String In Split(strOrderBy, ",")
      ' Splits on spaces only, and dropping empty entries makes several spaces act as one. A tab
      ' is not a separator, so "A<tab>DESC" stays one word and fails the column check.
      Dim astrWords() As String = Trim(strPart).Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
      ' Each key must be one or two words: a column name, optionally in brackets, then optionally
      ' ASC or DESC in any case. "[A] desc, B" passes when A and B are columns, while "A DESC X"
      ' (three words) or "A DOWN" is refused.
      If astrWords.Length < 1 OrElse astrWords.Length > 2 _
          OrElse Not astrColumns.Contains(astrWords(0).Trim(New Char() {"["c, "]"c}), StringComparer.OrdinalIgnoreCase) _
          OrElse (astrWords.Length = 2 AndAlso Not (String.Equals(astrWords(1), "ASC", StringComparison.OrdinalIgnoreCase) _
              OrElse String.Equals(astrWords(1), "DESC", StringComparison.OrdinalIgnoreCase))) Then
        ' Reports the whole original text, so the caller sees which order was refused.
        Throw New ApplicationException("Invalid sort order: " & strOrderBy)
      End If
    Next

    ' Returns the input unchanged, brackets and spacing included, so the caller's own text reaches
    ' the SQL once every key has passed.
    Return strOrderBy
  End Function
#End Region


End Class
