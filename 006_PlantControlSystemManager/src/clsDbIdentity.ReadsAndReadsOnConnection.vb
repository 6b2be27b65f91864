' Reads rows of the [Identity] table into typed dataset, table and row objects, always selecting
' its two columns fldIdentityTable and fldIdentityNumber. Overloads without a connection argument
' open and dispose their own from Connection.PcsConnectionString; the others run on a connection
' the caller supplies and leave its lifetime to the caller. Filters come either from one
' table-name value or from a ParamArray of SqlParameter whose names, minus the '@', become column
' names joined with AND, and the Like variants switch string values to LIKE. Sort variants put
' ORDER BY after any WHERE. Failures other than a thread abort are rethrown as
' ApplicationException with a prefix and the original as InnerException.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbIdentity

  ''' <summary>
  ''' Returns the rows for one table name in the given order. strOrderBy is appended to the SQL text
  ''' as it stands, so it must be a valid ORDER BY list such as "[fldIdentityNumber] DESC"; an empty
  ''' string leaves the rows unsorted.
  ''' </summary>
  Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
      ByVal strfldIdentityTable As String) As clsDsIdentity

    ' Everything, including building the SQL text, sits inside the Try, so any failure reaches the
    ' caller as the ApplicationException built below.
    Try

      Dim strSql As String

      ' Only the table name is bound as a parameter; the sort term from OrderByTerm becomes part
      ' of the SQL text itself, and it must follow the WHERE clause for the statement to be valid.
      strSql = "" & _
          "SELECT [fldIdentityTable], [fldIdentityNumber] " & _
          "FROM [Identity] " & _
          "WHERE [fldIdentityTable] = @fldIdentityTable " & _
          "ORDER BY " & OrderByTerm(strOrderBy)

      ' The Using block disposes the connection even when Open or Fill throws, so no pooled
      ' connection is left checked out after an error.
      Using scConnection As New SqlConnection(Connection.PcsConnectionString)
        scConnection.Open()

        Using scCommand As New SqlCommand(strSql, scConnection)
          scCommand.CommandTimeout = 30
          ' AddWithValue infers the SQL type from the .NET String, so the value is sent as
          ' nvarchar.
          scCommand.Parameters.AddWithValue("@fldIdentityTable", strfldIdentityTable)

          Using daAdapter As New SqlDataAdapter(scCommand)
            ' The result variable is assigned before Fill, so a query with no matches still
            ' returns a dataset whose Identity table has no rows rather than Nothing.
            GetDataSetSort = New clsDsIdentity
            daAdapter.Fill(GetDataSetSort, "Identity")
          End Using
        End Using

        scConnection.Close()
      End Using

    Catch ex As Threading.ThreadAbortException
      ' A thread abort is rethrown unchanged so code catching ThreadAbortException by type still
      ' sees it instead of the wrapper below.
      Throw
    Catch ex As Exception
      ' The original exception is kept as InnerException, so the SqlException number and stack
      ' survive the wrap; only the message text is merged.
      Throw New ApplicationException("clsDbIdentity.GetDataSet: " & _
          "Error retrieving data from table ""Identity"": " & ex.Message, ex)
    End Try

  End Function


  ''' <summary>
  ''' Exact-match lookup on fldIdentityTable using a connection of its own; it returns a dataset
  ''' rather than a single row, so a caller wanting one record reads the first row of the Identity
  ''' table.
  ''' </summary>
  Friend Shared Function GetRecord(ByVal strfldIdentityTable As String) _
      As clsDsIdentity

    Try

      Dim strSql As String

      strSql = "" & _
          "SELECT [fldIdentityTable], [fldIdentityNumber] " & _
          "FROM [Identity] " & _
          "WHERE [fldIdentityTable] = @fldIdentityTable"

      Using scConnection As New SqlConnection(Connection.PcsConnectionString)
        scConnection.Open()

        Using scCommand As New SqlCommand(strSql, scConnection)
          scCommand.CommandTimeout = 30
          scCommand.Parameters.AddWithValue("@fldIdentityTable", strfldIdentityTable)

          Using daAdapter As New SqlDataAdapter(scCommand)
            GetRecord = New clsDsIdentity
            daAdapter.Fill(GetRecord, "Identity")
          End Using
        End Using

        scConnection.Close()
      End Using

    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbIdentity.GetRecord: " & _
          "Error retrieving data from table ""Identity"": " & ex.Message, ex)
    End Try

  End Function


  Friend Shared Function GetRecord(ByVal ParamArray aspParams() As SqlParameter) _
      As clsDsIdentity

    Try

      Dim lstrWhereFields As New List(Of String)
      Dim strSql As String


      strSql = "" & _
          "SELECT [fldIdentityTable], [fldIdentityNumber] " & _
          "FROM [Identity]"

      ' Parameter names go into the SQL text verbatim, so each must be exactly "@" plus an
      ' existing column name of [Identity].
      For Each sparam As SqlParameter In aspParams

        ' Because this throw is inside the Try, a caller sees it wrapped: passing
        ' "fldIdentityNumber" yields "clsDbIdentity.GetRecord: Error retrieving data from table
        ' "Identity": Parameter name missing leading '@'. Parameter: fldIdentityNumber".
        If Not sparam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. " & _
              "Parameter: " & sparam.ParameterName)
        End If
        ' Trim removes '@' from both ends, so "@fldIdentityTable" becomes the bracketed column
        ' [fldIdentityTable] while the right-hand side keeps the full parameter name.
        lstrWhereFields.Add("[" & sparam.ParameterName.Trim(New Char() {"@"c}) & "]" & _
            " = " & sparam.ParameterName)
      Next

      ' With no parameters no WHERE clause is added and every row of the table is returned.
      If lstrWhereFields.Count > 0 Then
        strSql &= " WHERE " & Join(lstrWhereFields.ToArray, " AND ")
      End If

      Using scConnection As New SqlConnection(Connection.PcsConnectionString)
        scConnection.Open()

        Using scCommand As New SqlCommand(strSql, scConnection)
          scCommand.CommandTimeout = 30
          ' The caller's SqlParameter objects are attached to this command as they are; a
          ' SqlParameter can belong to only one command's collection at a time, so pass new
          ' instances on each call.
          scCommand.Parameters.AddRange(aspParams)

          Using daAdapter As New SqlDataAdapter(scCommand)
            GetRecord = New clsDsIdentity
            daAdapter.Fill(GetRecord, "Identity")
          End Using
        End Using

        scConnection.Close()
      End Using

    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbIdentity.GetRecord: " & _
          "Error retrieving data from table ""Identity"": " & ex.Message, ex)
    End Try

  End Function


  ''' <summary>
  ''' Same as the ParamArray GetRecord, except that string values are compared with LIKE, so the
  ''' caller supplies any % or _ wildcards inside the value.
  ''' </summary>
  Friend Shared Function GetRecordLike(ByVal ParamArray aspParams() As SqlParameter) _
      As clsDsIdentity

    Try

      Dim lstrWhereFields As New List(Of String)
      Dim strSql As String


      strSql = "" & _
          "SELECT [fldIdentityTable], [fldIdentityNumber] " & _
          "FROM [Identity]"

      For Each sparam As SqlParameter In aspParams

        If Not sparam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. " & _
              "Parameter: " & sparam.ParameterName)
        End If
        ' The choice is made per parameter from the runtime type of Value: "Pump%" gives
        ' "[fldIdentityTable] LIKE @fldIdentityTable", while 5, DBNull.Value or Nothing fall to
        ' the "=" branch.
        If TypeOf sparam.Value Is String Then
          lstrWhereFields.Add("[" & sparam.ParameterName.Trim(New Char() {"@"c}) & "]" & _
              " LIKE " & sparam.ParameterName)
        Else
          lstrWhereFields.Add("[" & sparam.ParameterName.Trim(New Char() {"@"c}) & "]" & _
              " = " & sparam.ParameterName)
        End If
      Next

      If lstrWhereFields.Count > 0 Then
        strSql &= " WHERE " & Join(lstrWhereFields.ToArray, " AND ")
      End If

      Using scConnection As New SqlConnection(Connection.PcsConnectionString)
        scConnection.Open()

        Using scCommand As New SqlCommand(strSql, scConnection)
          scCommand.CommandTimeout = 30
          scCommand.Parameters.AddRange(aspParams)

          Using daAdapter As New SqlDataAdapter(scCommand)
            GetRecordLike = New clsDsIdentity
            daAdapter.Fill(GetRecordLike, "Identity")
          End Using
        End Using

        scConnection.Close()
      End Using

    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbIdentity.GetRecord: " & _
          "Error retrieving data from table ""Identity"": " & ex.Message, ex)
    End Try

  End Function


  ''' <summary>
  ''' Returns the first row of the whole table, or Nothing when it is empty; with no ORDER BY, which
  ''' row comes first is whatever order the server returns.
  ''' </summary>
  Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection) As clsDrIdentity

    ' Nothing is the result whenever the fill finds no rows, so callers must test for it before
    ' reading fields.
    GetDataRow = Nothing

    Try

      Dim strSql As String

      strSql = "" & _
          "SELECT [fldIdentityTable], [fldIdentityNumber] " & _
          "FROM [Identity]"

      ' Runs on the caller's connection without opening or closing it here; SqlDataAdapter.Fill
      ' opens a closed connection and closes it again, but leaves an already open one open.
      Using scCommand As New SqlCommand(strSql, scConnection)
        scCommand.CommandTimeout = 30

        Using daAdapter As New SqlDataAdapter(scCommand)
          Using dt As New clsDtIdentity
            daAdapter.Fill(dt)
            If dt.Rows.Count > 0 Then
              ' The cast relies on clsDtIdentity producing clsDrIdentity rows; the row stays tied
              ' to its table, whose other rows are discarded with it.
              GetDataRow = CType(dt.Rows(0), clsDrIdentity)
            End If
          End Using
        End Using
      End Using

    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbIdentity.GetDataRow: " & _
          "Error retrieving data from table ""Identity"": " & ex.Message, ex)
    End Try

  End Function


  ''' <summary>
  ''' Exact-match version of GetDataRow on the caller's connection: the WHERE clause is built from
  ''' the parameter names as in GetRecord, and only the first matching row is returned, or Nothing.
  ''' </summary>
  Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
      ByVal ParamArray aspParams() As SqlParameter) _
      As clsDrIdentity

    GetDataRow = Nothing

    Try

      Dim lstrWhereFields As New List(Of String)
      Dim strSql As String


      strSql = "" & _
          "SELECT [fldIdentityTable], [fldIdentityNumber] " & _
          "FROM [Identity]"

      For Each sparam As SqlParameter In aspParams

        If Not sparam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. " & _
              "Parameter: " & sparam.ParameterName)
        End If
        lstrWhereFields.Add("[" & sparam.ParameterName.Trim(New Char() {"@"c}) & "]" & _
            " = " & sparam.ParameterName)
      Next

      If lstrWhereFields.Count > 0 Then
        strSql &= " WHERE " & Join(lstrWhereFields.ToArray, " AND ")
      End If

      Using scCommand As New SqlCommand(strSql, scConnection)
        scCommand.CommandTimeout = 30
        scCommand.Parameters.AddRange(aspParams)

        Using daAdapter As New SqlDataAdapter(scCommand)
          Using dt As New clsDtIdentity
            ' When several rows match, only the first is kept and the rest are dropped without any
            ' error.
            daAdapter.Fill(dt)
            If dt.Rows.Count > 0 Then
              GetDataRow = CType(dt.Rows(0), clsDrIdentity)
            End If
          End Using
        End Using
      End Using

    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbIdentity.GetDataRow: " & _
          "Error retrieving data from table ""Identity"": " & ex.Message, ex)
    End Try

  End Function


  ''' <summary>
  ''' Like GetDataRow with parameters, but string values use LIKE, so a pattern such as "P%" can
  ''' match many rows of which only the first is returned.
  ''' </summary>
  Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, _
      ByVal ParamArray aspParams() As SqlParameter) _
      As clsDrIdentity

    GetDataRowLike = Nothing

    Try

      Dim lstrWhereFields As New List(Of String)
      Dim strSql As String


      strSql = "" & _
          "SELECT [fldIdentityTable], [fldIdentityNumber] " & _
          "FROM [Identity]"

      For Each sparam As SqlParameter In aspParams

        If Not sparam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. " & _
              "Parameter: " & sparam.ParameterName)
        End If
        If TypeOf sparam.Value Is String Then
          lstrWhereFields.Add("[" & sparam.ParameterName.Trim(New Char() {"@"c}) & "]" & _
              " LIKE " & sparam.ParameterName)
        Else
          lstrWhereFields.Add("[" & sparam.ParameterName.Trim(New Char() {"@"c}) & "]" & _
              " = " & sparam.ParameterName)
        End If
      Next

      If lstrWhereFields.Count > 0 Then
        strSql &= " WHERE " & Join(lstrWhereFields.ToArray, " AND ")
      End If

      Using scCommand As New SqlCommand(strSql, scConnection)
        scCommand.CommandTimeout = 30
        scCommand.Parameters.AddRange(aspParams)

        Using daAdapter As New SqlDataAdapter(scCommand)
          Using dt As New clsDtIdentity
            daAdapter.Fill(dt)
            If dt.Rows.Count > 0 Then
              GetDataRowLike = CType(dt.Rows(0), clsDrIdentity)
            End If
          End Using
        End Using
      End Using

    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbIdentity.GetDataRow: " & _
          "Error retrieving data from table ""Identity"": " & ex.Message, ex)
    End Try

  End Function


  ''' <summary>
  ''' Single-row lookup by exact table name on the caller's connection; Nothing means no row has
  ''' that fldIdentityTable value.
  ''' </summary>
  Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
      ByVal strfldIdentityTable As String) As clsDrIdentity

    GetDataRow = Nothing

    Try

      Dim strSql As String

      strSql = "" & _
          "SELECT [fldIdentityTable], [fldIdentityNumber] " & _
          "FROM [Identity] " & _
          "WHERE [fldIdentityTable] = @fldIdentityTable"

      Using scCommand As New SqlCommand(strSql, scConnection)
        scCommand.CommandTimeout = 30
        scCommand.Parameters.AddWithValue("@fldIdentityTable", strfldIdentityTable)

        Using daAdapter As New SqlDataAdapter(scCommand)
          Using dt As New clsDtIdentity
            daAdapter.Fill(dt)
            If dt.Rows.Count > 0 Then
              GetDataRow = CType(dt.Rows(0), clsDrIdentity)
            End If
          End Using
        End Using
      End Using

    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbIdentity.GetDataRow: " & _
          "Error retrieving data from table ""Identity"": " & ex.Message, ex)
    End Try

  End Function


  ''' <summary>
  ''' Loads the whole table into a new typed table on the caller's connection; an empty table gives
  ''' a table with zero rows.
  ''' </summary>
  Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection) As clsDtIdentity

    Try

      Dim strSql As String

      strSql = "" & _
          "SELECT [fldIdentityTable], [fldIdentityNumber] " & _
          "FROM [Identity]"

      Using scCommand As New SqlCommand(strSql, scConnection)
        scCommand.CommandTimeout = 30

        Using daAdapter As New SqlDataAdapter(scCommand)
          GetDataTable = New clsDtIdentity
          daAdapter.Fill(GetDataTable)
        End Using
      End Using

    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbIdentity.GetDataTable: " & _
          "Error retrieving data from table ""Identity"": " & ex.Message, ex)
    End Try

  End Function


  ''' <summary>
  ''' Whole table, sorted; the sort term from OrderByTerm follows ORDER BY directly, and the
  ''' connection's open state is left as the caller had it.
  ''' </summary>
  Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
      ByVal scConnection As SqlConnection) As clsDtIdentity

    Try

      Dim strSql As String

      strSql = "" & _
          "SELECT [fldIdentityTable], [fldIdentityNumber] " & _
          "FROM [Identity] " & _
          "ORDER BY " & OrderByTerm(strOrderBy)

      Using scCommand As New SqlCommand(strSql, scConnection)
        scCommand.CommandTimeout = 30

        Using daAdapter As New SqlDataAdapter(scCommand)
          GetDataTableSort = New clsDtIdentity
          daAdapter.Fill(GetDataTableSort)
        End Using
      End Using

    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbIdentity.GetDataTable: " & _
          "Error retrieving data from table ""Identity"": " & ex.Message, ex)
    End Try

  End Function


  ''' <summary>
  ''' Filtered typed table on the caller's connection, with the same name-to-column rule and AND
  ''' joining as GetRecord; no parameters returns every row.
  ''' </summary>
  Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
      ByVal ParamArray aspParams() As SqlParameter) As clsDtIdentity

    Try

      Dim lstrWhereFields As New List(Of String)
      Dim strSql As String


      strSql = "" & _
          "SELECT [fldIdentityTable], [fldIdentityNumber] " & _
          "FROM [Identity]"

      For Each sparam As SqlParameter In aspParams

        If Not sparam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. " & _
              "Parameter: " & sparam.ParameterName)
        End If
        lstrWhereFields.Add("[" & sparam.ParameterName.Trim(New Char() {"@"c}) & "]" & _
            " = " & sparam.ParameterName)
      Next

      If lstrWhereFields.Count > 0 Then
        strSql &= " WHERE " & Join(lstrWhereFields.ToArray, " AND ")
      End If

      Using scCommand As New SqlCommand(strSql, scConnection)
        scCommand.CommandTimeout = 30
        scCommand.Parameters.AddRange(aspParams)

        Using daAdapter As New SqlDataAdapter(scCommand)
          GetDataTable = New clsDtIdentity
          daAdapter.Fill(GetDataTable)
        End Using
      End Using

    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbIdentity.GetDataTable: " & _
          "Error retrieving data from table ""Identity"": " & ex.Message, ex)
    End Try

  End Function


  ''' <summary>
  ''' Combines the parameter filter with a sort: the WHERE clause is built first and ORDER BY
  ''' appended afterwards.
  ''' </summary>
  Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
      ByVal scConnection As SqlConnection, _
      ByVal ParamArray aspParams() As SqlParameter) As clsDtIdentity

    Try

      Dim lstrWhereFields As New List(Of String)
      Dim strSql As String


      strSql = "" & _
          "SELECT [fldIdentityTable], [fldIdentityNumber] " & _
          "FROM [Identity]"

      For Each sparam As SqlParameter In aspParams

        If Not sparam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. " & _
              "Parameter: " & sparam.ParameterName)
        End If
        lstrWhereFields.Add("[" & sparam.ParameterName.Trim(New Char() {"@"c}) & "]" & _
            " = " & sparam.ParameterName)
      Next

      If lstrWhereFields.Count > 0 Then
        strSql &= " WHERE " & Join(lstrWhereFields.ToArray, " AND ")
      End If

      ' Appending after the WHERE is required; the other order would not be valid SQL. For one
      ' parameter the text ends "WHERE [fldIdentityTable] = @fldIdentityTable ORDER BY " followed
      ' by the sort term.
      strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

      Using scCommand As New SqlCommand(strSql, scConnection)
        scCommand.CommandTimeout = 30
        scCommand.Parameters.AddRange(aspParams)

        Using daAdapter As New SqlDataAdapter(scCommand)
          GetDataTableSort = New clsDtIdentity
          daAdapter.Fill(GetDataTableSort)
        End Using
      End Using

    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbIdentity.GetDataTable: " & _
          "Error retrieving data from table ""Identity"": " & ex.Message, ex)
    End Try

  End Function


  ''' <summary>
  ''' Filtered typed table where string values match with LIKE and other values with "=", on the
  ''' caller's connection.
  ''' </summary>
  Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, _
      ByVal ParamArray aspParams() As SqlParameter) As clsDtIdentity

    Try

      Dim lstrWhereFields As New List(Of String)
      Dim strSql As String


      strSql = "" & _
          "SELECT [fldIdentityTable], [fldIdentityNumber] " & _
          "FROM [Identity]"

      For Each sparam As SqlParameter In aspParams

        If Not sparam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. " & _
              "Parameter: " & sparam.ParameterName)
        End If
        If TypeOf sparam.Value Is String Then
          lstrWhereFields.Add("[" & sparam.ParameterName.Trim(New Char() {"@"c}) & "]" & _
              " LIKE " & sparam.ParameterName)
        Else
          lstrWhereFields.Add("[" & sparam.ParameterName.Trim(New Char() {"@"c}) & "]" & _
              " = " & sparam.ParameterName)
        End If
      Next

      If lstrWhereFields.Count > 0 Then
        strSql &= " WHERE " & Join(lstrWhereFields.ToArray, " AND ")
      End If

      Using scCommand As New SqlCommand(strSql, scConnection)
        scCommand.CommandTimeout = 30
        scCommand.Parameters.AddRange(aspParams)

        Using daAdapter As New SqlDataAdapter(scCommand)
          GetDataTableLike = New clsDtIdentity
          daAdapter.Fill(GetDataTableLike)
        End Using
      End Using

    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbIdentity.GetDataTable: " & _
          "Error retrieving data from table ""Identity"": " & ex.Message, ex)
    End Try

  End Function


  ''' <summary>
  ''' LIKE-or-equals filter plus sort; the per-parameter choice between LIKE and "=" is the same as
  ''' in GetDataTableLike.
  ''' </summary>
  Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, _
      ByVal scConnection As SqlConnection, _
      ByVal ParamArray aspParams() As SqlParameter) As clsDtIdentity

    Try

      Dim lstrWhereFields As New List(Of String)
      Dim strSql As String


      strSql = "" & _
          "SELECT [fldIdentityTable], [fldIdentityNumber] " & _
          "FROM [Identity]"

      For Each sparam As SqlParameter In aspParams

        If Not sparam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. " & _
              "Parameter: " & sparam.ParameterName)
        End If
        ' A numeric value such as 5 still gives an exact "=" test, so only string parameters can
        ' use wildcards.
        If TypeOf sparam.Value Is String Then
          lstrWhereFields.Add("[" & sparam.ParameterName.Trim(New Char() {"@"c}) & "]" & _
              " LIKE " & sparam.ParameterName)
        Else
          lstrWhereFields.Add("[" & sparam.ParameterName.Trim(New Char() {"@"c}) & "]" & _
              " = " & sparam.ParameterName)
        End If
      Next

      If lstrWhereFields.Count > 0 Then
        strSql &= " WHERE " & Join(lstrWhereFields.ToArray, " AND ")
      End If

      ' ORDER BY is appended after any WHERE, and even when there are no parameters, so an
      ' unfiltered call returns the whole table sorted.
      strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

      Using scCommand As New SqlCommand(strSql, scConnection)
        scCommand.CommandTimeout = 30
        scCommand.Parameters.AddRange(aspParams)

        Using daAdapter As New SqlDataAdapter(scCommand)
          GetDataTableLikeSort = New clsDtIdentity
          daAdapter.Fill(GetDataTableLikeSort)
        End Using
      End Using

    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbIdentity.GetDataTable: " & _
          "Error retrieving data from table ""Identity"": " & ex.Message, ex)
    End Try

  End Function


  ''' <summary>
  ''' Exact table-name filter returning a typed table; unlike GetDataRow it keeps every matching
  ''' row, not just the first.
  ''' </summary>
  Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
      ByVal strfldIdentityTable As String) As clsDtIdentity

    Try

      Dim strSql As String

      strSql = "" & _
          "SELECT [fldIdentityTable], [fldIdentityNumber] " & _
          "FROM [Identity] " & _
          "WHERE [fldIdentityTable] = @fldIdentityTable"

      Using scCommand As New SqlCommand(strSql, scConnection)
        scCommand.CommandTimeout = 30
        scCommand.Parameters.AddWithValue("@fldIdentityTable", strfldIdentityTable)

        Using daAdapter As New SqlDataAdapter(scCommand)
          GetDataTable = New clsDtIdentity
          daAdapter.Fill(GetDataTable)
        End Using
      End Using

    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbIdentity.GetDataTable: " & _
          "Error retrieving data from table ""Identity"": " & ex.Message, ex)
    End Try

  End Function


  ''' <summary>
  ''' Exact table-name filter with a sort, on the caller's connection.
  ''' </summary>
  Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
      ByVal scConnection As SqlConnection, _
      ByVal strfldIdentityTable As String) As clsDtIdentity

    Try

      Dim strSql As String

      ' The WHERE and ORDER BY are built in one literal here, so the sort term always lands after
      ' the filter.
      strSql = "" & _
          "SELECT [fldIdentityTable], [fldIdentityNumber] " & _
          "FROM [Identity] " & _
          "WHERE [fldIdentityTable] = @fldIdentityTable ORDER BY " & OrderByTerm(strOrderBy)

      Using scCommand As New SqlCommand(strSql, scConnection)
        scCommand.CommandTimeout = 30
        scCommand.Parameters.AddWithValue("@fldIdentityTable", strfldIdentityTable)

        Using daAdapter As New SqlDataAdapter(scCommand)
          GetDataTableSort = New clsDtIdentity
          daAdapter.Fill(GetDataTableSort)
        End Using
      End Using

    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbIdentity.GetDataTable: " & _
          "Error retrieving data from table ""Identity"": " & ex.Message, ex)
    End Try

  End Function


  ''' <summary>
  ''' Whole table into a new typed dataset on the caller's connection; compare GetDataTable, which
  ''' returns the table alone.
  ''' </summary>
  Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection) As clsDsIdentity

    Try

      Dim strSql As String

      strSql = "" & _
          "SELECT [fldIdentityTable], [fldIdentityNumber] " & _
          "FROM [Identity]"

      Using scCommand As New SqlCommand(strSql, scConnection)
        scCommand.CommandTimeout = 30

        Using daAdapter As New SqlDataAdapter(scCommand)
          GetDataSet = New clsDsIdentity
          ' The table name "Identity" directs the rows into the dataset's table of that name
          ' rather than one named "Table".
          daAdapter.Fill(GetDataSet, "Identity")
        End Using
      End Using

    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbIdentity.GetDataSet: " & _
          "Error retrieving data from table ""Identity"": " & ex.Message, ex)
    End Try

  End Function

End Class
