Option Strict Off
Option Explicit On
Imports System.Data
Imports System.Collections.Generic
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbPackage

  Friend Shared Function GetDataSet( _
      ByVal ParamArray aspParams() As SqlParameter) _
      As clsDsPackage

    ' ************************************************************************************************
    ' * Function:   GetDataSet
    ' *
    ' * Purpose:    returns a dataset from the database.
    ' *
    ' * Parameters: aspParams An unlimited number of SQLParameter pairs.
    ' *             Each pair consists of the column name and the value to
    ' *             compare on.
    ' *
    ' * Returns:    a dsPackage filled with matching rows.
    ' *
    ' ************************************************************************************************

    Try
      Dim strSelect As String
      Dim lstWhere As New List(Of String)

      strSelect = "" & _
          "SELECT [fldPackageCode], [fldPackageDescription], [fldPackageButtonSet], [fldPackageActive], [fldPackageTare] " & _
          "FROM [Package]"


      ' Add the parameters (if any).
      For Each spParam As SqlParameter In aspParams

        ' Parameter name must start with "@".
        ' There must a corresponding field (minus the "@").
        If Not spParam.ParameterName.StartsWith("@") Then
          ' This is thrown inside the Try, so the general catch below wraps it again. The caller
          ' receives an ApplicationException whose InnerException carries this message.
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        ' Trim strips '@' from both ends of the name, so "@fldPackageActive" becomes the clause
        ' "[fldPackageActive] = @fldPackageActive". The text after the '@' must be an existing
        ' column of Package, or the server rejects the query.
        lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
            "] = " & spParam.ParameterName)
      Next

      ' Did we find any parameters.
      If lstWhere.Count > 0 Then

        ' Yes; add the WHERE clause to the SELECT statement,
        ' separating the parts (if any) with the AND operator.
        strSelect &= " WHERE " & Join(lstWhere.ToArray, " AND ")
      End If

      ' Each call opens its own connection, and End Using closes it even when Fill throws. The
      ' explicit Close only runs on success.
      Using scConnection As New SqlConnection(Connection.PcsConnectionString())
        scConnection.Open()
        Using scCommand As New SqlCommand(strSelect, scConnection)
          ' The command gets 30 seconds. A query that runs longer raises a SqlException, which
          ' the catch wraps.
          scCommand.CommandTimeout = 30
          ' AddRange attaches the caller's own SqlParameter objects to this command. An ADO.NET
          ' parameter can belong to only one parameter collection at a time, so passing the same
          ' objects to a second call makes AddRange throw. That error comes back wrapped in an
          ' ApplicationException.
          scCommand.Parameters.AddRange(aspParams)

          Using sdaAdapter As New SqlDataAdapter(scCommand)
            ' Initialize the function return value.
            GetDataSet = New clsDsPackage()

            ' Fill the result.
            sdaAdapter.Fill(GetDataSet, "Package")
          End Using
        End Using
        scConnection.Close()
      End Using
    Catch expThrown As Threading.ThreadAbortException
      ' ThreadAbortException is rethrown unchanged, so an aborted thread is not reported as a
      ' data error by the catch below.
      Throw
    Catch expThrown As Exception
      ' Every other failure reaches the caller as an ApplicationException with the original
      ' exception as InnerException. This includes a malformed parameter name, an unknown
      ' column, a timeout or a failed connection.
      Throw New ApplicationException("clsDbPackage.GetDataSet: Error retrieving data from table ""Package"": " & expThrown.Message, expThrown)

    End Try
  End Function


  ''' <summary>
  ''' Calling this with only strOrderBy binds to the ParamArray overload with no parameters, so
  ''' every row comes back sorted. strOrderBy goes into the SQL text exactly as given, so it must
  ''' be valid ORDER BY text over the Package columns, e.g. "[fldPackageDescription] DESC". An
  ''' empty string leaves the rows unsorted.
  ''' </summary>
  Friend Shared Function GetDataSetSort( _
      ByVal strOrderBy As String, _
      ByVal ParamArray aspParams() As SqlParameter) _
      As clsDsPackage

    ' ************************************************************************************************
    ' * Function:   GetDataSetSort
    ' *
    ' * Purpose:    returns a sorted dataset from the database.
    ' *
    ' * Parameters: strOrderBy The column(s) to order by.
    ' *             aspParams An unlimited number of SQLParameter pairs.
    ' *             Each pair consists of the column name and the value to
    ' *             compare on.
    ' *
    ' * Returns:    a dsPackage filled with matching rows.
    ' *
    ' ************************************************************************************************

    Try
      Dim strSelect As String
      Dim lstWhere As New List(Of String)

      strSelect = "" & _
          "SELECT [fldPackageCode], [fldPackageDescription], [fldPackageButtonSet], [fldPackageActive], [fldPackageTare] " & _
          "FROM [Package]"


      ' Add the parameters (if any).
      For Each spParam As SqlParameter In aspParams

        ' Parameter name must start with "@".
        ' There must a corresponding field (minus the "@").
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
            "] = " & spParam.ParameterName)
      Next

      ' Did we find any parameters.
      If lstWhere.Count > 0 Then

        ' Yes; add the WHERE clause to the SELECT statement,
        ' separating the parts (if any) with the AND operator.
        strSelect &= " WHERE " & Join(lstWhere.ToArray, " AND ")
      End If


      ' Add the ORDER BY clause to the SELECT statement.
      strSelect &= " ORDER BY " & OrderByTerm(strOrderBy)

      Using scConnection As New SqlConnection(Connection.PcsConnectionString())
        scConnection.Open()
        Using scCommand As New SqlCommand(strSelect, scConnection)
          scCommand.CommandTimeout = 30
          ' Same rule as in GetDataSet: each SqlParameter object may be used in only one call.
          scCommand.Parameters.AddRange(aspParams)

          Using sdaAdapter As New SqlDataAdapter(scCommand)
            ' Initialize the function return value.
            GetDataSetSort = New clsDsPackage()

            ' Fill the result.
            sdaAdapter.Fill(GetDataSetSort, "Package")
          End Using
        End Using
        scConnection.Close()
      End Using
    Catch expThrown As Threading.ThreadAbortException
      Throw
    Catch expThrown As Exception
      Throw New ApplicationException("clsDbPackage.GetDataSet: Error retrieving data from table ""Package"": " & expThrown.Message, expThrown)

    End Try
  End Function


  '*****************************************

  ' Less restrictive comparison (LIKE).

  '*****************************************

  Friend Shared Function GetDataSetLike( _
      ByVal ParamArray aspParams() As SqlParameter) _
      As clsDsPackage

    ' ************************************************************************************************
    ' * Function:   GetDataSetLike
    ' *
    ' * Purpose:    returns a dataset from the database using less restrictive criteria (LIKE).
    ' *
    ' * Parameters: aspParams An unlimited number of SQLParameter pairs.
    ' *             Each pair consists of the column name and the value to
    ' *             compare on.
    ' *
    ' * Returns:    a dsPackage filled with matching rows.
    ' *
    ' ************************************************************************************************

    Try
      Dim strSelect As String
      Dim lstWhere As New List(Of String)

      strSelect = "" & _
          "SELECT [fldPackageCode], [fldPackageDescription], [fldPackageButtonSet], [fldPackageActive], [fldPackageTare] " & _
          "FROM [Package]"

      ' Add the parameters (if any).
      For Each spParam As SqlParameter In aspParams

        ' Parameter name must start with "@".
        ' There must a corresponding field (minus the "@").
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If

        ' Only String values are compared with LIKE, so '%' and '_' in the value act as
        ' wildcards; "BOX%" matches every value starting with BOX. A string without wildcards
        ' behaves like an exact match.
        If TypeOf spParam.Value Is String Then
          lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
              "] LIKE " & spParam.ParameterName)
        Else
          ' Numbers, booleans and DBNull take this branch. A DBNull value gives "= NULL", which
          ' matches no row under the server's default ANSI_NULLS setting.
          lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
              "] = " & spParam.ParameterName)
        End If
      Next

      ' Did we find any parameters.
      If lstWhere.Count > 0 Then

        ' Yes; add the WHERE clause to the SELECT statement,
        ' separating the parts (if any) with the AND operator.
        strSelect &= " WHERE " & Join(lstWhere.ToArray, " AND ")
      End If

      Using scConnection As New SqlConnection(Connection.PcsConnectionString())
        scConnection.Open()
        Using scCommand As New SqlCommand(strSelect, scConnection)
          scCommand.CommandTimeout = 30
          ' Same rule as in GetDataSet: the parameter objects must not already belong to another
          ' command.
          scCommand.Parameters.AddRange(aspParams)

          Using sdaAdapter As New SqlDataAdapter(scCommand)
            ' Initialize the function return value.
            GetDataSetLike = New clsDsPackage()

            ' Fill the result.
            sdaAdapter.Fill(GetDataSetLike, "Package")
          End Using
        End Using
        scConnection.Close()
      End Using
    Catch expThrown As Threading.ThreadAbortException
      Throw
    Catch expThrown As Exception
      Throw New ApplicationException("clsDbPackage.GetDataSet: Error retrieving data from table ""Package"": " & expThrown.Message, expThrown)

    End Try
  End Function


  Friend Shared Function GetDataSetLikeSort( _
      ByVal strOrderBy As String, _
      ByVal ParamArray aspParams() As SqlParameter) _
      As clsDsPackage

    ' ************************************************************************************************
    ' * Function:   GetDataSetLikeSort
    ' *
    ' * Purpose:    returns a sorted dataset from the database using less
    ' *             restrictive criteria (LIKE).
    ' *
    ' * Parameters: strOrderBy The column(s) to order by.
    ' *             aspParams An unlimited number of SQLParameter pairs.
    ' *             Each pair consists of the column name and the value to
    ' *             compare on.
    ' *
    ' * Returns:    a dsPackage filled with matching rows.
    ' *
    ' ************************************************************************************************

    Try
      Dim strSelect As String
      Dim lstWhere As New List(Of String)

      strSelect = "" & _
          "SELECT [fldPackageCode], [fldPackageDescription], [fldPackageButtonSet], [fldPackageActive], [fldPackageTare] " & _
          "FROM [Package]"

      ' Add the parameters (if any).
      For Each spParam As SqlParameter In aspParams

        ' Parameter name must start with "@".
        ' There must a corresponding field (minus the "@").
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If

        ' As in GetDataSetLike, String values use LIKE with wildcards and all other values use
        ' "=".
        If TypeOf spParam.Value Is String Then
          lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
              "] LIKE " & spParam.ParameterName)
        Else
          lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
              "] = " & spParam.ParameterName)
        End If
      Next

      ' Did we find any parameters.
      If lstWhere.Count > 0 Then

        ' Yes; add the WHERE clause to the SELECT statement,
        ' separating the parts (if any) with the AND operator.
        strSelect &= " WHERE " & Join(lstWhere.ToArray, " AND ")
      End If


      ' Add the ORDER BY clause to the SELECT statement.
      strSelect &= " ORDER BY " & OrderByTerm(strOrderBy)

      Using scConnection As New SqlConnection(Connection.PcsConnectionString())
        scConnection.Open()
        Using scCommand As New SqlCommand(strSelect, scConnection)
          scCommand.CommandTimeout = 30
          ' Each SqlParameter object may be used in only one call; strOrderBy above is taken
          ' verbatim.
          scCommand.Parameters.AddRange(aspParams)

          Using sdaAdapter As New SqlDataAdapter(scCommand)
            ' Initialize the function return value.
            GetDataSetLikeSort = New clsDsPackage()

            ' Fill the result.
            sdaAdapter.Fill(GetDataSetLikeSort, "Package")
          End Using
        End Using
        scConnection.Close()
      End Using
    Catch expThrown As Threading.ThreadAbortException
      Throw
    Catch expThrown As Exception
      Throw New ApplicationException("clsDbPackage.GetDataSet: Error retrieving data from table ""Package"": " & expThrown.Message, expThrown)

    End Try
  End Function


  Friend Shared Function GetDataSet( _
      ByVal strfldPackageCode As String) _
      As clsDsPackage

    ' ************************************************************************************************
    ' * Function:   GetDataSet
    ' *
    ' * Purpose:    returns a dataset from the database.
    ' *
    ' * Parameters: Parameters matching the primary key (if any).
    ' *
    ' * Returns:    a dsPackage filled with matching rows.
    ' *
    ' ************************************************************************************************

    Try
      Dim strSelect As String

      strSelect = "" & _
          "SELECT [fldPackageCode], [fldPackageDescription], [fldPackageButtonSet], [fldPackageActive], [fldPackageTare] " & _
          "FROM [Package] WHERE [fldPackageCode] = @fldPackageCode"

      Using scConnection As New SqlConnection(Connection.PcsConnectionString())
        scConnection.Open()
        Using scCommand As New SqlCommand(strSelect, scConnection)
          scCommand.CommandTimeout = 30
          ' AddWithValue takes the parameter type from the string. If strfldPackageCode is
          ' Nothing, the parameter is sent without a value and the server reports it as not
          ' supplied. That arrives as the wrapped ApplicationException.
          scCommand.Parameters.AddWithValue("@fldPackageCode", strfldPackageCode)

          Using sdaAdapter As New SqlDataAdapter(scCommand)
            ' Initialize the function return value.
            GetDataSet = New clsDsPackage()

            ' Fill the result.
            sdaAdapter.Fill(GetDataSet, "Package")
          End Using
        End Using
        scConnection.Close()
      End Using
    Catch expThrown As Threading.ThreadAbortException
      Throw
    Catch expThrown As Exception
      Throw New ApplicationException("clsDbPackage.GetDataSet: Error retrieving data from table ""Package"": " & expThrown.Message, expThrown)

    End Try
  End Function


  '*****************************************

  ' Sorted version.

  '*****************************************

  Friend Shared Function GetDataSetSort( _
      ByVal strOrderBy As String, _
      ByVal strfldPackageCode As String) _
      As clsDsPackage

    ' ************************************************************************************************
    ' * Function:   GetDataSetSort
    ' *
    ' * Purpose:    returns a sorted dataset from the database.
    ' *
    ' * Parameters: strOrderBy The column(s) to order by.
    ' *             Parameters matching the primary key (if any).
    ' *
    ' * Returns:    a dsPackage filled with matching rows.
    ' *
    ' ************************************************************************************************

    Try
      Dim strSelect As String

      ' strOrderBy follows the WHERE clause verbatim, so it must be valid ORDER BY text. A
      ' string argument binds to this overload rather than to the ParamArray one.
      strSelect = "" & _
          "SELECT [fldPackageCode], [fldPackageDescription], [fldPackageButtonSet], [fldPackageActive], [fldPackageTare] " & _
          "FROM [Package] WHERE [fldPackageCode] = @fldPackageCode ORDER BY " & OrderByTerm(strOrderBy)

      Using scConnection As New SqlConnection(Connection.PcsConnectionString())
        scConnection.Open()
        Using scCommand As New SqlCommand(strSelect, scConnection)
          scCommand.CommandTimeout = 30
          scCommand.Parameters.AddWithValue("@fldPackageCode", strfldPackageCode)

          Using sdaAdapter As New SqlDataAdapter(scCommand)
            ' Initialize the function return value.
            GetDataSetSort = New clsDsPackage()

            ' Fill the result.
            sdaAdapter.Fill(GetDataSetSort, "Package")
          End Using
        End Using
        scConnection.Close()
      End Using
    Catch expThrown As Threading.ThreadAbortException
      Throw
    Catch expThrown As Exception
      Throw New ApplicationException("clsDbPackage.GetDataSet: Error retrieving data from table ""Package"": " & expThrown.Message, expThrown)

    End Try
  End Function
  ''' <summary>
  ''' Runs the same key query as GetDataSet(String). The dataset holds the rows whose
  ''' fldPackageCode equals the argument, and is empty when none match.
  ''' </summary>
  Friend Shared Function GetRecord( _
      ByVal strfldPackageCode As String) _
      As clsDsPackage

    ' ************************************************************************************************
    ' * Function:   GetRecord
    ' *
    ' * Purpose:    returns a dataset from the database.
    ' *
    ' * Parameters: Parameters matching the primary key (if any).
    ' *
    ' * Returns:    a dsPackage filled with matching rows.
    ' *
    ' ************************************************************************************************

    Try
      Dim strSelect As String

      strSelect = "" & _
          "SELECT [fldPackageCode], [fldPackageDescription], [fldPackageButtonSet], [fldPackageActive], [fldPackageTare] " & _
          "FROM [Package] WHERE [fldPackageCode] = @fldPackageCode"

      Using scConnection As New SqlConnection(Connection.PcsConnectionString())
        scConnection.Open()
        Using scCommand As New SqlCommand(strSelect, scConnection)
          scCommand.CommandTimeout = 30
          scCommand.Parameters.AddWithValue("@fldPackageCode", strfldPackageCode)

          Using sdaAdapter As New SqlDataAdapter(scCommand)
            ' Initialize the function return value.
            GetRecord = New clsDsPackage()

            ' Fill the result.
            sdaAdapter.Fill(GetRecord, "Package")
          End Using
        End Using
        scConnection.Close()
      End Using
    Catch expThrown As Threading.ThreadAbortException
      Throw
    Catch expThrown As Exception
      Throw New ApplicationException("clsDbPackage.GetRecord: Error retrieving data from table ""Package"": " & expThrown.Message, expThrown)

    End Try
  End Function
  ''' <summary>
  ''' Same query building as GetDataSet with parameters. No parameters returns every row, not a
  ''' single record.
  ''' </summary>
  Friend Shared Function GetRecord( _
      ByVal ParamArray aspParams() As SqlParameter) _
      As clsDsPackage

    ' ************************************************************************************************
    ' * Function:   GetRecord
    ' *
    ' * Purpose:    returns a dataset from the database.
    ' *
    ' * Parameters: aspParams An unlimited number of SQLParameter pairs.
    ' *             Each pair consists of the column name and the value to
    ' *             compare on.
    ' *
    ' * Returns:    a dsPackage filled with matching rows.
    ' *
    ' ************************************************************************************************

    Try
      Dim strSelect As String
      Dim lstWhere As New List(Of String)

      strSelect = "" & _
          "SELECT [fldPackageCode], [fldPackageDescription], [fldPackageButtonSet], [fldPackageActive], [fldPackageTare] " & _
          "FROM [Package]"

      ' Add the parameters (if any).
      For Each spParam As SqlParameter In aspParams

        ' Parameter name must start with "@".
        ' There must a corresponding field (minus the "@").
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
            "] = " & spParam.ParameterName)
      Next

      ' Did we find any parameters.
      If lstWhere.Count > 0 Then

        ' Yes; add the WHERE clause to the SELECT statement,
        ' separating the parts (if any) with the AND operator.
        strSelect &= " WHERE " & Join(lstWhere.ToArray, " AND ")
      End If

      Using scConnection As New SqlConnection(Connection.PcsConnectionString())
        scConnection.Open()
        Using scCommand As New SqlCommand(strSelect, scConnection)
          scCommand.CommandTimeout = 30
          scCommand.Parameters.AddRange(aspParams)

          Using sdaAdapter As New SqlDataAdapter(scCommand)
            ' Initialize the function return value.
            GetRecord = New clsDsPackage()

            ' Fill the result.
            sdaAdapter.Fill(GetRecord, "Package")
          End Using
        End Using
        scConnection.Close()
      End Using
    Catch expThrown As Threading.ThreadAbortException
      Throw
    Catch expThrown As Exception
      Throw New ApplicationException("clsDbPackage.GetRecord: Error retrieving data from table ""Package"": " & expThrown.Message, expThrown)

    End Try
  End Function


  '*****************************************

  ' Less restrictive comparison (LIKE).

  '*****************************************

  Friend Shared Function GetRecordLike( _
      ByVal ParamArray aspParams() As SqlParameter) _
      As clsDsPackage

    ' ************************************************************************************************
    ' * Function:   GetRecordLike
    ' *
    ' * Purpose:    returns a dataset from the database using less restrictive criteria (LIKE).
    ' *
    ' * Parameters: aspParams An unlimited number of SQLParameter pairs.
    ' *             Each pair consists of the column name and the value to
    ' *             compare on.
    ' *
    ' * Returns:    a dsPackage filled with matching rows.
    ' *
    ' ************************************************************************************************

    Try
      Dim strSelect As String
      Dim lstWhere As New List(Of String)

      strSelect = "" & _
          "SELECT [fldPackageCode], [fldPackageDescription], [fldPackageButtonSet], [fldPackageActive], [fldPackageTare] " & _
          "FROM [Package]"

      ' Add the parameters (if any).
      For Each spParam As SqlParameter In aspParams

        ' Parameter name must start with "@".
        ' There must a corresponding field (minus the "@").
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If

        ' String values are matched with LIKE, so '%' and '_' act as wildcards; every other
        ' value type uses "=".
        If TypeOf spParam.Value Is String Then
          lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
              "] LIKE " & spParam.ParameterName)
        Else
          lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
              "] = " & spParam.ParameterName)
        End If
      Next

      ' Did we find any parameters.
      If lstWhere.Count > 0 Then

        ' Yes; add the WHERE clause to the SELECT statement,
        ' separating the parts (if any) with the AND operator.
        strSelect &= " WHERE " & Join(lstWhere.ToArray, " AND ")
      End If

      Using scConnection As New SqlConnection(Connection.PcsConnectionString())
        scConnection.Open()
        Using scCommand As New SqlCommand(strSelect, scConnection)
          scCommand.CommandTimeout = 30
          ' The parameter objects must not already belong to another command.
          scCommand.Parameters.AddRange(aspParams)

          Using sdaAdapter As New SqlDataAdapter(scCommand)
            ' Initialize the function return value.
            GetRecordLike = New clsDsPackage()

            ' Fill the result.
            sdaAdapter.Fill(GetRecordLike, "Package")
          End Using
        End Using
        scConnection.Close()
      End Using
    Catch expThrown As Threading.ThreadAbortException
      Throw
    Catch expThrown As Exception
      Throw New ApplicationException("clsDbPackage.GetRecord: Error retrieving data from table ""Package"": " & expThrown.Message, expThrown)

    End Try
  End Function


  ''' <summary>
  ''' Returns the first row of the whole table, or Nothing when the table is empty.
  ''' </summary>
  Friend Shared Function GetDataRow( _
  ByVal scConnection As SqlConnection) _
  As clsDbPackage.clsDrPackage

    ' ************************************************************************************************
    ' * Function:   GetDataRow
    ' *
    ' * Purpose:    returns the first row that satisfies the selection criteria.
    ' *
    ' * Parameters: scConnection The connection to the SQL Server.
    ' *
    ' * Returns:    the first row (in sortorder) that satisfies the selection criteria.
    ' *
    ' ************************************************************************************************

    Dim drResult As clsDbPackage.clsDrPackage = Nothing

    Try
      Dim strSelect As String

      strSelect = "" & _
          "SELECT [fldPackageCode], [fldPackageDescription], [fldPackageButtonSet], [fldPackageActive], [fldPackageTare] " & _
          "FROM [Package]"

      ' This overload never opens, closes or disposes scConnection. The caller owns the
      ' connection and must pass a usable one.
      Using scCommand As New SqlCommand(strSelect, scConnection)
        scCommand.CommandTimeout = 30

        Using sdaAdapter As New SqlDataAdapter(scCommand)
          Using dtPackage As New clsDbPackage.clsDtPackage()
            ' Fill opens the caller's connection if it is closed and closes it again afterwards,
            ' and leaves an already open connection open. Either way the caller keeps control of
            ' the connection state.
            sdaAdapter.Fill(dtPackage)
            If dtPackage.Rows.Count > 0 Then
              ' The query has no ORDER BY, so SQL Server does not fix the row order, and which
              ' row counts as first is not set by this code. The cast relies on clsDtPackage
              ' creating clsDrPackage rows.
              drResult = CType(dtPackage.Rows(0), clsDbPackage.clsDrPackage)
            End If
          End Using
        End Using
      End Using


    Catch expThrown As Threading.ThreadAbortException
      Throw
    Catch expThrown As Exception
      Throw New ApplicationException("clsDbPackage.GetDataRow: Error retrieving data from table ""Package"": " & expThrown.Message, expThrown)

    End Try

    ' Nothing means no row in Package was returned.
    Return drResult
  End Function



  ''' <summary>
  ''' Same clause building as GetDataSet with parameters. Only the first returned row is kept and
  ''' the rest are discarded.
  ''' </summary>
  Friend Shared Function GetDataRow( _
      ByVal scConnection As SqlConnection, _
      ByVal ParamArray aspParams() As SqlParameter) _
      As clsDbPackage.clsDrPackage

    ' ************************************************************************************************
    ' * Function:   GetDataRow
    ' *
    ' * Purpose:    returns the first row that satisfies the selection criteria.
    ' *
    ' * Parameters: scConnection The connection to the SQL Server.
    ' *             aspParams An unlimited number of SQLParameter pairs.
    ' *             Each pair consists of the column name and the value to
    ' *             compare on.
    ' *
    ' * Returns:    the first row (in sortorder) that satisfies the selection criteria.
    ' *
    ' ************************************************************************************************

    Dim drResult As clsDbPackage.clsDrPackage = Nothing

    Try
      Dim strSelect As String
      Dim lstWhere As New List(Of String)

      strSelect = "" & _
          "SELECT [fldPackageCode], [fldPackageDescription], [fldPackageButtonSet], [fldPackageActive], [fldPackageTare] " & _
          "FROM [Package]"

      ' Add the parameters (if any).
      For Each spParam As SqlParameter In aspParams

        ' Parameter name must start with "@".
        ' There must a corresponding field (minus the "@").
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
            "] = " & spParam.ParameterName)
      Next

      ' Did we find any parameters.
      If lstWhere.Count > 0 Then

        ' Yes; add the WHERE clause to the SELECT statement,
        ' separating the parts (if any) with the AND operator.
        strSelect &= " WHERE " & Join(lstWhere.ToArray, " AND ")
      End If

      Using scCommand As New SqlCommand(strSelect, scConnection)
        scCommand.CommandTimeout = 30
        ' The parameter objects must not already belong to another command, or AddRange throws.
        scCommand.Parameters.AddRange(aspParams)

        Using sdaAdapter As New SqlDataAdapter(scCommand)
          Using dtPackage As New clsDbPackage.clsDtPackage()
            sdaAdapter.Fill(dtPackage)
            If dtPackage.Rows.Count > 0 Then
              ' No ORDER BY is applied, so when several rows match, which one is returned is not
              ' determined here.
              drResult = CType(dtPackage.Rows(0), clsDbPackage.clsDrPackage)
            End If
          End Using
        End Using
      End Using

    Catch expThrown As Threading.ThreadAbortException
      Throw
    Catch expThrown As Exception
      Throw New ApplicationException("clsDbPackage.GetDataRow: Error retrieving data from table ""Package"": " & expThrown.Message, expThrown)

    End Try

    ' Nothing means no row satisfied all the clauses.
    Return drResult
  End Function


  '*****************************************
  ' Less restrictive comparison (LIKE).
  '*****************************************

  Friend Shared Function GetDataRowLike( _
      ByVal scConnection As SqlConnection, _
      ByVal ParamArray aspParams() As SqlParameter) _
      As clsDbPackage.clsDrPackage

    ' ************************************************************************************************
    ' * Function:   GetDataRowLike
    ' *
    ' * Purpose:    returns the first row that satisfies the selection criteria.
    ' *
    ' * Parameters: scConnection The connection to the SQL Server.
    ' *             aspParams An unlimited number of SQLParameter pairs.
    ' *             Each pair consists of the column name and the value to
    ' *             compare on.
    ' *
    ' * Returns:    the first row (in sortorder) that satisfies the selection criteria.
    ' *
    ' ************************************************************************************************

    Dim drResult As clsDbPackage.clsDrPackage = Nothing

    Try
      Dim strSelect As String
      Dim lstWhere As New List(Of String)

      strSelect = "" & _
          "SELECT [fldPackageCode], [fldPackageDescription], [fldPackageButtonSet], [fldPackageActive], [fldPackageTare] " & _
          "FROM [Package]"

      ' Add the parameters (if any).
      For Each spParam As SqlParameter In aspParams

        ' Parameter name must start with "@".
        ' There must a corresponding field (minus the "@").
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If

        ' Same LIKE/"=" split as GetDataSetLike. A wildcard usually matches several rows, and
        ' only one of them is returned.
        If TypeOf spParam.Value Is String Then
          lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
              "] LIKE " & spParam.ParameterName)
        Else
          lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
              "] = " & spParam.ParameterName)
        End If
      Next

      ' Did we find any parameters.
      If lstWhere.Count > 0 Then

        ' Yes; add the WHERE clause to the SELECT statement,
        ' separating the parts (if any) with the AND operator.
        strSelect &= " WHERE " & Join(lstWhere.ToArray, " AND ")
      End If

      Using scCommand As New SqlCommand(strSelect, scConnection)
        scCommand.CommandTimeout = 30
        scCommand.Parameters.AddRange(aspParams)

        Using sdaAdapter As New SqlDataAdapter(scCommand)
          Using dtPackage As New clsDbPackage.clsDtPackage()
            sdaAdapter.Fill(dtPackage)
            If dtPackage.Rows.Count > 0 Then
              ' Without ORDER BY, which of several LIKE matches comes first is not fixed.
              drResult = CType(dtPackage.Rows(0), clsDbPackage.clsDrPackage)
            End If
          End Using
        End Using
      End Using

    Catch expThrown As Threading.ThreadAbortException
      Throw
    Catch expThrown As Exception
      Throw New ApplicationException("clsDbPackage.GetDataRow: Error retrieving data from table ""Package"": " & expThrown.Message, expThrown)

    End Try

    ' Nothing means no row matched.
    Return drResult
  End Function


  ''' <summary>
  ''' A String argument binds here rather than to the ParamArray overload. Nothing as the code
  ''' leaves the parameter unsent, and the server rejects the query.
  ''' </summary>
  Friend Shared Function GetDataRow( _
      ByVal scConnection As SqlConnection, _
      ByVal strfldPackageCode As String) _
      As clsDbPackage.clsDrPackage

    ' ************************************************************************************************
    ' * Function:   GetDataRow
    ' *
    ' * Purpose:    returns the first row that satisfies the selection criteria.
    ' *
    ' * Parameters: scConnection The connection to the SQL Server.
    ' *             Parameters matching the primary key (if any).
    ' *
    ' * Returns:    the first row (in sortorder) that satisfies the selection criteria.
    ' *
    ' ************************************************************************************************

    Dim drResult As clsDbPackage.clsDrPackage = Nothing

    Try
      Dim strSelect As String

      strSelect = "" & _
          "SELECT [fldPackageCode], [fldPackageDescription], [fldPackageButtonSet], [fldPackageActive], [fldPackageTare] " & _
          "FROM [Package] WHERE [fldPackageCode] = @fldPackageCode"

      Using scCommand As New SqlCommand(strSelect, scConnection)
        scCommand.CommandTimeout = 30
        scCommand.Parameters.AddWithValue("@fldPackageCode", strfldPackageCode)

        Using sdaAdapter As New SqlDataAdapter(scCommand)
          Using dtPackage As New clsDbPackage.clsDtPackage()
            sdaAdapter.Fill(dtPackage)
            If dtPackage.Rows.Count > 0 Then
              ' A primary key match yields at most one row, so here the first row is the only
              ' one.
              drResult = CType(dtPackage.Rows(0), clsDbPackage.clsDrPackage)
            End If
          End Using
        End Using
      End Using

    Catch expThrown As Threading.ThreadAbortException
      Throw
    Catch expThrown As Exception
      Throw New ApplicationException("clsDbPackage.GetDataRow: Error retrieving data from table ""Package"": " & expThrown.Message, expThrown)

    End Try

    ' Nothing means no package has this code.
    Return drResult
  End Function

  ''' <summary>
  ''' Fill uses the caller's connection as in GetDataRow and leaves its open or closed state as it
  ''' was.
  ''' </summary>
  Friend Shared Function GetDataTable( _
    ByVal scConnection As SqlConnection) _
    As clsDbPackage.clsDtPackage

    ' ************************************************************************************************
    ' * Function:   GetDataTable
    ' *
    ' * Purpose:    returns a table with the rows that satisfy the selection criteria.
    ' *
    ' * Parameters: scConnection The connection to the SQL Server.
    ' *
    ' * Returns:    a dtPackage filled with matching rows.
    ' *
    ' ************************************************************************************************

    Dim dtResult As clsDbPackage.clsDtPackage = Nothing

    Try
      Dim strSelect As String

      strSelect = "" & _
          "SELECT [fldPackageCode], [fldPackageDescription], [fldPackageButtonSet], [fldPackageActive], [fldPackageTare] " & _
          "FROM [Package]"

      Using scCommand As New SqlCommand(strSelect, scConnection)
        scCommand.CommandTimeout = 30

        Using sdaAdapter As New SqlDataAdapter(scCommand)
          ' The table is created before Fill, so a successful call returns an empty table rather
          ' than Nothing when no rows exist. A failed call throws instead of returning.
          dtResult = New clsDbPackage.clsDtPackage
          sdaAdapter.Fill(dtResult)
        End Using
      End Using


    Catch expThrown As Threading.ThreadAbortException
      Throw
    Catch expThrown As Exception
      Throw New ApplicationException("clsDbPackage.GetDataTable: Error retrieving data from table ""Package"": " & expThrown.Message, expThrown)

    End Try

    Return dtResult
  End Function


  '*****************************************

  ' Sorted version.

  '*****************************************

  Friend Shared Function GetDataTableSort( _
  ByVal strOrderBy As String, _
  ByVal scConnection As SqlConnection) _
  As clsDbPackage.clsDtPackage

    ' ************************************************************************************************
    ' * Function:   GetDataTableSort
    ' *
    ' * Purpose:    returns a sorted table with the rows that satisfy the selection criteria.
    ' *
    ' * Parameters: strOrderBy The column(s) to order by.
    ' *             scConnection The connection to the SQL Server.
    ' *
    ' * Returns:    a dtPackage filled with matching rows.
    ' *
    ' ************************************************************************************************

    Dim dtResult As clsDbPackage.clsDtPackage = Nothing

    Try
      Dim strSelect As String

      strSelect = "" & _
          "SELECT [fldPackageCode], [fldPackageDescription], [fldPackageButtonSet], [fldPackageActive], [fldPackageTare] " & _
          "FROM [Package] ORDER BY " & OrderByTerm(strOrderBy)

      Using scCommand As New SqlCommand(strSelect, scConnection)
        scCommand.CommandTimeout = 30

        Using sdaAdapter As New SqlDataAdapter(scCommand)
          dtResult = New clsDbPackage.clsDtPackage
          sdaAdapter.Fill(dtResult)
        End Using
      End Using


    Catch expThrown As Threading.ThreadAbortException
      Throw
    Catch expThrown As Exception
      Throw New ApplicationException("clsDbPackage.GetDataTable: Error retrieving data from table ""Package"": " & expThrown.Message, expThrown)

    End Try

    Return dtResult
  End Function


  ''' <summary>
  ''' With no parameters this returns the whole table, the same as GetDataTable(scConnection).
  ''' </summary>
  Friend Shared Function GetDataTable( _
      ByVal scConnection As SqlConnection, _
      ByVal ParamArray aspParams() As SqlParameter) _
      As clsDbPackage.clsDtPackage

    ' ************************************************************************************************
    ' * Function:   GetDataTable
    ' *
    ' * Purpose:    returns a table with the rows that satisfy the selection criteria.
    ' *
    ' * Parameters: scConnection The connection to the SQL Server.
    ' *             aspParams An unlimited number of SQLParameter pairs.
    ' *             Each pair consists of the column name and the value to
    ' *             compare on.
    ' *
    ' * Returns:    a dtPackage filled with matching rows.
    ' *
    ' ************************************************************************************************

    Dim dtResult As clsDbPackage.clsDtPackage = Nothing

    Try
      Dim strSelect As String
      Dim lstWhere As New List(Of String)

      strSelect = "" & _
          "SELECT [fldPackageCode], [fldPackageDescription], [fldPackageButtonSet], [fldPackageActive], [fldPackageTare] " & _
          "FROM [Package]"

      ' Add the parameters (if any).
      For Each spParam As SqlParameter In aspParams

        ' Parameter name must start with "@".
        ' There must a corresponding field (minus the "@").
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
            "] = " & spParam.ParameterName)
      Next

      ' Did we find any parameters.
      If lstWhere.Count > 0 Then

        ' Yes; add the WHERE clause to the SELECT statement,
        ' separating the parts (if any) with the AND operator.
        strSelect &= " WHERE " & Join(lstWhere.ToArray, " AND ")
      End If

      Using scCommand As New SqlCommand(strSelect, scConnection)
        scCommand.CommandTimeout = 30
        ' The parameter objects must not already belong to another command, or AddRange throws.
        scCommand.Parameters.AddRange(aspParams)

        Using sdaAdapter As New SqlDataAdapter(scCommand)
          ' Returns an empty table, not Nothing, when no row matches.
          dtResult = New clsDbPackage.clsDtPackage
          sdaAdapter.Fill(dtResult)
        End Using
      End Using

    Catch expThrown As Threading.ThreadAbortException
      Throw
    Catch expThrown As Exception
      Throw New ApplicationException("clsDbPackage.GetDataTable: Error retrieving data from table ""Package"": " & expThrown.Message, expThrown)

    End Try

    Return dtResult
  End Function

End Class
