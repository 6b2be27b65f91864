' Reads rows of the PosPriceBreak table into typed ADO.NET containers, with each method sending
' the same twelve-column SELECT and differing only in filter, sort and result shape. The
' GetDataSet and GetRecord families open their own connection from Connection.PcsConnectionString
' and fill a clsDsPosPriceBreak. The GetDataRow and GetDataTable families run on a connection the
' caller supplies and return one row or a table. The ParamArray overloads turn each SqlParameter
' name into a column filter and AND the filters together, and the Like variants switch string
' values to LIKE. Every method rethrows ThreadAbortException unchanged and wraps any other failure
' in an ApplicationException that keeps the cause as InnerException.
Option Strict On
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions
Partial Friend NotInheritable Class clsDbPosPriceBreak

#Region " Public Shared Functions "

  ''' <summary>
  ''' Returns every row whose columns equal the given parameters, with each parameter name doubling
  ''' as its column name. With no parameters there is no WHERE clause, so the whole table comes
  ''' back.
  ''' </summary>
  Friend Shared Function GetDataSet( _
    ByVal ParamArray aspParams() As SqlParameter _
  ) As clsDsPosPriceBreak

    ' Collects one "[column] = @name" condition per parameter; the conditions are joined with AND
    ' below.
    Dim asColumns As New List(Of String)
    Dim strSelect As String = _
    "SELECT " & _
    "[PriceBreakID], " & _
    "[Name], " & _
    "[CategoryID], " & _
    "[TypeID], " & _
    "[LocationID], " & _
    "[Grade], " & _
    "[Package], " & _
    "[ShelfSize], " & _
    "[StartDate], " & _
    "[EndDate], " & _
    "[AvailableDays], " & _
    "[Active]" & _
    " FROM [PosPriceBreak]"

    Try

      ' The placeholder text put into the SQL must match the name the parameter is registered
      ' under, which is why the name itself supplies both the column and the placeholder.
      For Each spParam As SqlParameter In aspParams
        ' A name without "@" could not serve as a SQL Server placeholder, so it fails here before
        ' any SQL is built. The throw lands in the generic catch below and arrives wrapped.
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New _
            ApplicationException("Parameter name missing leading '@'. Parameter: " & _
              spParam.ParameterName)
        Else
          ' Trim removes "@" from both ends, so "@Grade" yields "[Grade] = @Grade". Square
          ' brackets let names such as [Name] or [Active] pass as plain identifiers, but the
          ' column text still comes from the parameter name, so callers must pass real column
          ' names.
          asColumns.Add( _
              "[" & _
              spParam.ParameterName.Trim(New Char() {"@"c}) & _
              "] = " & _
              spParam.ParameterName)
        End If
      Next

      ' For two parameters @Grade and @Active the clause becomes " WHERE [Grade] = @Grade AND
      ' [Active] = @Active". A parameter whose value is DBNull produces "= NULL", which matches no
      ' rows under the SQL standard treatment of NULL.
      If asColumns.Count > 0 Then
        strSelect &= " WHERE " & Join(asColumns.ToArray, " AND ")
      End If

      ' The connection is owned by this method. The Using block disposes it even when Fill throws
      ' and the explicit Close below is skipped.
      Using scConnection As New SqlConnection(Connection.PcsConnectionString)

        scConnection.Open()

        Using cmCommand As SqlCommand = New SqlCommand(strSelect, scConnection)

          ' CommandTimeout is in seconds; a query still running after 30 seconds raises a
          ' SqlException, which the catch below wraps.
          cmCommand.CommandTimeout = 30
          ' The values travel as parameters and never as SQL text; only the names were spliced
          ' into the statement above.
          cmCommand.Parameters.AddRange(aspParams)

          Using daAdapter As New SqlDataAdapter(cmCommand)
            ' The dataset is created only after the connection opened, so on failure the function
            ' returns nothing and only the wrapped exception reaches the caller.
            GetDataSet = New clsDsPosPriceBreak
            ' Rows are loaded into the dataset table named "PosPriceBreak", so callers read the
            ' result through that table of the typed dataset.
            daAdapter.Fill(GetDataSet, "PosPriceBreak")
          End Using

        End Using

        scConnection.Close()

      End Using

    Catch exc As System.Threading.ThreadAbortException
      ' A thread abort is let through unwrapped so that it is not turned into an
      ' ApplicationException that callers might catch and swallow.
      Throw

    Catch exc As Exception
      ' The original exception stays as InnerException, and its message is repeated in the
      ' wrapper's text so it shows up even where only Message is logged.
      Throw New _
        ApplicationException("clsDbPosPriceBreak.GetDataSet: Error retrieving data from " & _
          "table ""PosPriceBreak"": " & exc.Message, exc)

    End Try

  End Function

  ''' <summary>
  ''' Same filtering as the ParamArray GetDataSet, plus an ORDER BY built from strOrderBy. Because
  ''' strOrderBy is the first argument, every later argument is taken as a filter parameter.
  ''' </summary>
  Friend Shared Function GetDataSetSort( _
    ByVal strOrderBy As String, _
    ByVal ParamArray aspParams() As SqlParameter _
  ) As clsDsPosPriceBreak

    Dim asColumns As New List(Of String)
    Dim strSelect As String = _
    "SELECT " & _
    "[PriceBreakID], " & _
    "[Name], " & _
    "[CategoryID], " & _
    "[TypeID], " & _
    "[LocationID], " & _
    "[Grade], " & _
    "[Package], " & _
    "[ShelfSize], " & _
    "[StartDate], " & _
    "[EndDate], " & _
    "[AvailableDays], " & _
    "[Active]" & _
    " FROM [PosPriceBreak]"

    Try

      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New _
            ApplicationException("Parameter name missing leading '@'. Parameter: " & _
              spParam.ParameterName)
        Else
          asColumns.Add( _
              "[" & _
              spParam.ParameterName.Trim(New Char() {"@"c}) & _
              "] = " & _
              spParam.ParameterName)
        End If
      Next

      If asColumns.Count > 0 Then
        strSelect &= " WHERE " & Join(asColumns.ToArray, " AND ")
      End If

      ' strOrderBy is raw SQL text, so only column names, each with an optional ASC or DESC,
      ' pass. "[Name], StartDate DESC" is accepted; "Name;" or "LEN(Name)" is rejected. Empty
      ' text fails the check, and Nothing makes IsMatch throw, which the catch also wraps.
      If Not Regex.IsMatch(strOrderBy, SortListPattern) Then
        Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
      End If

      ' ORDER BY must follow WHERE, so it is appended only after the filter clause is complete and
      ' the sort text has passed the check above.
      strSelect &= " ORDER BY " & strOrderBy

      Using scConnection As New SqlConnection(Connection.PcsConnectionString)

        scConnection.Open()

        Using cmCommand As SqlCommand = New SqlCommand(strSelect, scConnection)

          cmCommand.CommandTimeout = 30
          cmCommand.Parameters.AddRange(aspParams)

          Using daAdapter As New SqlDataAdapter(cmCommand)
            GetDataSetSort = New clsDsPosPriceBreak
            daAdapter.Fill(GetDataSetSort, "PosPriceBreak")
          End Using

        End Using

        scConnection.Close()

      End Using

    Catch exc As System.Threading.ThreadAbortException
      Throw

    Catch exc As Exception
      Throw New _
        ApplicationException("clsDbPosPriceBreak.GetDataSet: Error retrieving data from " & _
          "table ""PosPriceBreak"": " & exc.Message, exc)

    End Try

  End Function

  ''' <summary>
  ''' Like GetDataSet, except that string-valued parameters are matched with LIKE and all other
  ''' values with equality.
  ''' </summary>
  Friend Shared Function GetDataSetLike( _
    ByVal ParamArray aspParams() As SqlParameter _
  ) As clsDsPosPriceBreak

    Dim asColumns As New List(Of String)
    Dim strSelect As String = _
    "SELECT " & _
    "[PriceBreakID], " & _
    "[Name], " & _
    "[CategoryID], " & _
    "[TypeID], " & _
    "[LocationID], " & _
    "[Grade], " & _
    "[Package], " & _
    "[ShelfSize], " & _
    "[StartDate], " & _
    "[EndDate], " & _
    "[AvailableDays], " & _
    "[Active]" & _
    " FROM [PosPriceBreak]"

    Try

      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New _
            ApplicationException("Parameter name missing leading '@'. Parameter: " & _
              spParam.ParameterName)
        Else
          ' The value is used as the pattern exactly as given, so callers add their own wildcards.
          ' A value of "Bulk%" on @Name becomes "[Name] LIKE @Name" and matches names that start
          ' with "Bulk", while "Bulk" alone behaves like an exact match.
          If TypeOf spParam.Value Is String Then
            asColumns.Add( _
                "[" & _
                spParam.ParameterName.Trim(New Char() {"@"c}) & _
                "] LIKE " & _
                spParam.ParameterName)
          Else
            ' Non-string values such as a Guid, Boolean, date or Nothing fail the TypeOf test and
            ' keep equality. LIKE would only make sense for text columns.
            asColumns.Add( _
                "[" & _
                spParam.ParameterName.Trim(New Char() {"@"c}) & _
                "] = " & _
                spParam.ParameterName)
          End If
        End If
      Next

      If asColumns.Count > 0 Then
        strSelect &= " WHERE " & Join(asColumns.ToArray, " AND ")
      End If

      Using scConnection As New SqlConnection(Connection.PcsConnectionString)

        scConnection.Open()

        Using cmCommand As SqlCommand = New SqlCommand(strSelect, scConnection)

          cmCommand.CommandTimeout = 30
          cmCommand.Parameters.AddRange(aspParams)

          Using daAdapter As New SqlDataAdapter(cmCommand)
            GetDataSetLike = New clsDsPosPriceBreak
            daAdapter.Fill(GetDataSetLike, "PosPriceBreak")
          End Using

        End Using

        scConnection.Close()

      End Using

    Catch exc As System.Threading.ThreadAbortException
      Throw

    Catch exc As Exception
      Throw New _
        ApplicationException("clsDbPosPriceBreak.GetDataSet: Error retrieving data from " & _
          "table ""PosPriceBreak"": " & exc.Message, exc)

    End Try

  End Function

  ''' <summary>
  ''' Combines the LIKE/equality filtering of GetDataSetLike with the validated ORDER BY of
  ''' GetDataSetSort, in that order: WHERE first, then ORDER BY.
  ''' </summary>
  Friend Shared Function GetDataSetLikeSort( _
    ByVal strOrderBy As String, _
    ByVal ParamArray aspParams() As SqlParameter _
  ) As clsDsPosPriceBreak

    Dim asColumns As New List(Of String)
    Dim strSelect As String = _
    "SELECT " & _
    "[PriceBreakID], " & _
    "[Name], " & _
    "[CategoryID], " & _
    "[TypeID], " & _
    "[LocationID], " & _
    "[Grade], " & _
    "[Package], " & _
    "[ShelfSize], " & _
    "[StartDate], " & _
    "[EndDate], " & _
    "[AvailableDays], " & _
    "[Active]" & _
    " FROM [PosPriceBreak]"

    Try

      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New _
            ApplicationException("Parameter name missing leading '@'. Parameter: " & _
              spParam.ParameterName)
        Else
          ' Only the runtime type of Value decides the operator; SqlDbType set on the parameter
          ' plays no part in the choice.
          If TypeOf spParam.Value Is String Then
            asColumns.Add( _
                "[" & _
                spParam.ParameterName.Trim(New Char() {"@"c}) & _
                "] LIKE " & _
                spParam.ParameterName)
          Else
            asColumns.Add( _
                "[" & _
                spParam.ParameterName.Trim(New Char() {"@"c}) & _
                "] = " & _
                spParam.ParameterName)
          End If
        End If
      Next

      If asColumns.Count > 0 Then
        strSelect &= " WHERE " & Join(asColumns.ToArray, " AND ")
      End If

      ' The sort check runs after the filters are built but before any connection opens, so a bad
      ' sort text costs no round trip to the server.
      If Not Regex.IsMatch(strOrderBy, SortListPattern) Then
        Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
      End If

      strSelect &= " ORDER BY " & strOrderBy

      Using scConnection As New SqlConnection(Connection.PcsConnectionString)

        scConnection.Open()

        Using cmCommand As SqlCommand = New SqlCommand(strSelect, scConnection)

          cmCommand.CommandTimeout = 30
          cmCommand.Parameters.AddRange(aspParams)

          Using daAdapter As New SqlDataAdapter(cmCommand)
            GetDataSetLikeSort = New clsDsPosPriceBreak
            daAdapter.Fill(GetDataSetLikeSort, "PosPriceBreak")
          End Using

        End Using

        scConnection.Close()

      End Using

    Catch exc As System.Threading.ThreadAbortException
      Throw

    Catch exc As Exception
      Throw New _
        ApplicationException("clsDbPosPriceBreak.GetDataSet: Error retrieving data from " & _
          "table ""PosPriceBreak"": " & exc.Message, exc)

    End Try

  End Function

  ''' <summary>
  ''' Fetches by the PriceBreakID key into a dataset. The result table is empty when no row has that
  ''' ID.
  ''' </summary>
  Friend Shared Function GetDataSet( _
    ByVal guidPriceBreakID As Guid _
  ) As clsDsPosPriceBreak

    Dim strSelect As String = _
    "SELECT " & _
    "[PriceBreakID], " & _
    "[Name], " & _
    "[CategoryID], " & _
    "[TypeID], " & _
    "[LocationID], " & _
    "[Grade], " & _
    "[Package], " & _
    "[ShelfSize], " & _
    "[StartDate], " & _
    "[EndDate], " & _
    "[AvailableDays], " & _
    "[Active]" & _
    " FROM [PosPriceBreak]" & _
    " WHERE " & _
    "[PriceBreakID] = @PriceBreakID"

    Try

      Using scConnection As New SqlConnection(Connection.PcsConnectionString)

        scConnection.Open()

        Using cmCommand As SqlCommand = New SqlCommand(strSelect, scConnection)

          cmCommand.CommandTimeout = 30

          ' AddWithValue infers the parameter's SQL type from the Guid argument, so the value is
          ' sent as a uniqueidentifier.
          cmCommand.Parameters.AddWithValue("@PriceBreakID", guidPriceBreakID)

          Using daAdapter As New SqlDataAdapter(cmCommand)
            GetDataSet = New clsDsPosPriceBreak
            daAdapter.Fill(GetDataSet, "PosPriceBreak")
          End Using

        End Using

        scConnection.Close()

      End Using

    Catch exc As System.Threading.ThreadAbortException
      Throw

    Catch exc As Exception
      Throw New _
        ApplicationException("clsDbPosPriceBreak.GetDataSet: Error retrieving data from " & _
          "table ""PosPriceBreak"": " & exc.Message, exc)

    End Try

  End Function

  ''' <summary>
  ''' Key lookup with a sort applied. The sort only changes the order when several rows share the
  ''' same PriceBreakID.
  ''' </summary>
  Friend Shared Function GetDataSetSort( _
    ByVal strOrderBy As String, _
    ByVal guidPriceBreakID As Guid _
  ) As clsDsPosPriceBreak

    ' The ORDER BY text is joined into the SQL before it is validated. That is harmless only
    ' because nothing is sent to the server until the check below passes.
    Dim strSelect As String = _
    "SELECT " & _
    "[PriceBreakID], " & _
    "[Name], " & _
    "[CategoryID], " & _
    "[TypeID], " & _
    "[LocationID], " & _
    "[Grade], " & _
    "[Package], " & _
    "[ShelfSize], " & _
    "[StartDate], " & _
    "[EndDate], " & _
    "[AvailableDays], " & _
    "[Active]" & _
    " FROM [PosPriceBreak]" & _
    " WHERE " & _
    "[PriceBreakID] = @PriceBreakID" & _
    " ORDER BY " & strOrderBy

    Try

      ' A rejected or Nothing strOrderBy stops the method here, and the exception is wrapped by
      ' the generic catch below.
      If Not Regex.IsMatch(strOrderBy, SortListPattern) Then
        Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
      End If

      Using scConnection As New SqlConnection(Connection.PcsConnectionString)

        scConnection.Open()

        Using cmCommand As SqlCommand = New SqlCommand(strSelect, scConnection)

          cmCommand.CommandTimeout = 30

          cmCommand.Parameters.AddWithValue("@PriceBreakID", guidPriceBreakID)

          Using daAdapter As New SqlDataAdapter(cmCommand)
            GetDataSetSort = New clsDsPosPriceBreak
            daAdapter.Fill(GetDataSetSort, "PosPriceBreak")
          End Using

        End Using

        scConnection.Close()

      End Using

    Catch exc As System.Threading.ThreadAbortException
      Throw

    Catch exc As Exception
      Throw New _
        ApplicationException("clsDbPosPriceBreak.GetDataSet: Error retrieving data from " & _
          "table ""PosPriceBreak"": " & exc.Message, exc)

    End Try

  End Function

  ''' <summary>
  ''' Runs the same query as GetDataSet(Guid) but reports failures under the GetRecord name. It
  ''' returns a whole dataset, so callers must check the row count themselves.
  ''' </summary>
  Friend Shared Function GetRecord( _
    ByVal guidPriceBreakID As Guid _
  ) As clsDsPosPriceBreak

    Dim strSelect As String = _
    "SELECT " & _
    "[PriceBreakID], " & _
    "[Name], " & _
    "[CategoryID], " & _
    "[TypeID], " & _
    "[LocationID], " & _
    "[Grade], " & _
    "[Package], " & _
    "[ShelfSize], " & _
    "[StartDate], " & _
    "[EndDate], " & _
    "[AvailableDays], " & _
    "[Active]" & _
    " FROM [PosPriceBreak]" & _
    " WHERE " & _
    "[PriceBreakID] = @PriceBreakID"

    Try

      Using scConnection As New SqlConnection(Connection.PcsConnectionString)

        scConnection.Open()

        Using cmCommand As SqlCommand = New SqlCommand(strSelect, scConnection)

          cmCommand.CommandTimeout = 30

          cmCommand.Parameters.AddWithValue("@PriceBreakID", guidPriceBreakID)

          Using daAdapter As New SqlDataAdapter(cmCommand)
            GetRecord = New clsDsPosPriceBreak
            daAdapter.Fill(GetRecord, "PosPriceBreak")
          End Using

        End Using

        scConnection.Close()

      End Using

    Catch exc As System.Threading.ThreadAbortException
      Throw

    Catch exc As Exception
      Throw New _
        ApplicationException("clsDbPosPriceBreak.GetRecord: Error retrieving data from " & _
          "table ""PosPriceBreak"": " & exc.Message, exc)

    End Try

  End Function

  ''' <summary>
  ''' Equality-filtered lookup identical to the ParamArray GetDataSet apart from the error text. It
  ''' can return zero, one or many rows.
  ''' </summary>
  Friend Shared Function GetRecord( _
    ByVal ParamArray aspParams() As SqlParameter _
  ) As clsDsPosPriceBreak

    Dim asColumns As New List(Of String)
    Dim strSelect As String = _
    "SELECT " & _
    "[PriceBreakID], " & _
    "[Name], " & _
    "[CategoryID], " & _
    "[TypeID], " & _
    "[LocationID], " & _
    "[Grade], " & _
    "[Package], " & _
    "[ShelfSize], " & _
    "[StartDate], " & _
    "[EndDate], " & _
    "[AvailableDays], " & _
    "[Active]" & _
    " FROM [PosPriceBreak]"

    Try

      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New _
            ApplicationException("Parameter name missing leading '@'. Parameter: " & _
              spParam.ParameterName)
        Else
          asColumns.Add( _
              "[" & _
              spParam.ParameterName.Trim(New Char() {"@"c}) & _
              "] = " & _
              spParam.ParameterName)
        End If
      Next

      If asColumns.Count > 0 Then
        strSelect &= " WHERE " & Join(asColumns.ToArray, " AND ")
      End If

      Using scConnection As New SqlConnection(Connection.PcsConnectionString)

        scConnection.Open()

        Using cmCommand As SqlCommand = New SqlCommand(strSelect, scConnection)

          cmCommand.CommandTimeout = 30
          cmCommand.Parameters.AddRange(aspParams)

          Using daAdapter As New SqlDataAdapter(cmCommand)
            GetRecord = New clsDsPosPriceBreak
            daAdapter.Fill(GetRecord, "PosPriceBreak")
          End Using

        End Using

        scConnection.Close()

      End Using

    Catch exc As System.Threading.ThreadAbortException
      Throw

    Catch exc As Exception
      Throw New _
        ApplicationException("clsDbPosPriceBreak.GetRecord: Error retrieving data from " & _
          "table ""PosPriceBreak"": " & exc.Message, exc)

    End Try

  End Function

  ''' <summary>
  ''' LIKE-capable counterpart of GetRecord, using the same operator choice as GetDataSetLike.
  ''' </summary>
  Friend Shared Function GetRecordLike( _
    ByVal ParamArray aspParams() As SqlParameter _
  ) As clsDsPosPriceBreak

    Dim asColumns As New List(Of String)
    Dim strSelect As String = _
    "SELECT " & _
    "[PriceBreakID], " & _
    "[Name], " & _
    "[CategoryID], " & _
    "[TypeID], " & _
    "[LocationID], " & _
    "[Grade], " & _
    "[Package], " & _
    "[ShelfSize], " & _
    "[StartDate], " & _
    "[EndDate], " & _
    "[AvailableDays], " & _
    "[Active]" & _
    " FROM [PosPriceBreak]"

    Try

      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New _
            ApplicationException("Parameter name missing leading '@'. Parameter: " & _
              spParam.ParameterName)
        Else
          If TypeOf spParam.Value Is String Then
            asColumns.Add( _
                "[" & _
                spParam.ParameterName.Trim(New Char() {"@"c}) & _
                "] LIKE " & _
                spParam.ParameterName)
          Else
            asColumns.Add( _
                "[" & _
                spParam.ParameterName.Trim(New Char() {"@"c}) & _
                "] = " & _
                spParam.ParameterName)
          End If
        End If
      Next

      If asColumns.Count > 0 Then
        strSelect &= " WHERE " & Join(asColumns.ToArray, " AND ")
      End If

      Using scConnection As New SqlConnection(Connection.PcsConnectionString)

        scConnection.Open()

        Using cmCommand As SqlCommand = New SqlCommand(strSelect, scConnection)

          cmCommand.CommandTimeout = 30
          cmCommand.Parameters.AddRange(aspParams)

          Using daAdapter As New SqlDataAdapter(cmCommand)
            GetRecordLike = New clsDsPosPriceBreak
            daAdapter.Fill(GetRecordLike, "PosPriceBreak")
          End Using

        End Using

        scConnection.Close()

      End Using

    Catch exc As System.Threading.ThreadAbortException
      Throw

    Catch exc As Exception
      Throw New _
        ApplicationException("clsDbPosPriceBreak.GetRecord: Error retrieving data from " & _
          "table ""PosPriceBreak"": " & exc.Message, exc)

    End Try

  End Function

  ''' <summary>
  ''' Returns the first row of the unfiltered table, or Nothing when the table is empty. Without
  ''' ORDER BY, which row comes first is up to the server.
  ''' </summary>
  Friend Shared Function GetDataRow( _
    ByVal scConnection As SqlConnection _
  ) As clsDrPosPriceBreak

    ' The result starts as Nothing so the empty-table case needs no separate branch.
    GetDataRow = Nothing

    Dim strSelect As String = _
    "SELECT " & _
    "[PriceBreakID], " & _
    "[Name], " & _
    "[CategoryID], " & _
    "[TypeID], " & _
    "[LocationID], " & _
    "[Grade], " & _
    "[Package], " & _
    "[ShelfSize], " & _
    "[StartDate], " & _
    "[EndDate], " & _
    "[AvailableDays], " & _
    "[Active]" & _
    " FROM [PosPriceBreak]"

    Try

      ' Runs on the caller's connection, which this method neither opens nor disposes.
      ' SqlDataAdapter.Fill opens a closed connection and closes it again afterward, so the
      ' connection may be passed in either state.
      Using cmCommand As SqlCommand = New SqlCommand(strSelect, scConnection)

        cmCommand.CommandTimeout = 30

        Using daAdapter As New SqlDataAdapter(cmCommand)

          Using dtTable As New clsDtPosPriceBreak
            ' Filling the typed table directly makes each row a clsDrPosPriceBreak, which is what
            ' makes the cast below valid.
            daAdapter.Fill(dtTable)
            If dtTable.Rows.Count > 0 Then
              ' Only row 0 is kept; any further rows the query returned are ignored.
              GetDataRow = CType(dtTable.Rows(0), clsDrPosPriceBreak)
            End If
          End Using

        End Using

      End Using

    Catch exc As System.Threading.ThreadAbortException
      Throw

    Catch exc As Exception
      Throw New _
        ApplicationException("clsDbPosPriceBreak.GetDataRow: Error retrieving data from " & _
          "table ""PosPriceBreak"": " & exc.Message, exc)

    End Try

  End Function

  ''' <summary>
  ''' Equality-filtered form of GetDataRow. It returns the first matching row or Nothing, under the
  ''' same parameter-naming rules as GetDataSet.
  ''' </summary>
  Friend Shared Function GetDataRow( _
    ByVal scConnection As SqlConnection, _
    ByVal ParamArray aspParams() As SqlParameter _
  ) As clsDrPosPriceBreak

    GetDataRow = Nothing

    Dim asColumns As New List(Of String)
    Dim strSelect As String = _
    "SELECT " & _
    "[PriceBreakID], " & _
    "[Name], " & _
    "[CategoryID], " & _
    "[TypeID], " & _
    "[LocationID], " & _
    "[Grade], " & _
    "[Package], " & _
    "[ShelfSize], " & _
    "[StartDate], " & _
    "[EndDate], " & _
    "[AvailableDays], " & _
    "[Active]" & _
    " FROM [PosPriceBreak]"

    Try

      ' Parameter names are checked before the command is built, so a bad name throws without
      ' touching the caller's connection.
      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New _
            ApplicationException("Parameter name missing leading '@'. Parameter: " & _
              spParam.ParameterName)
        Else
          asColumns.Add( _
              "[" & _
              spParam.ParameterName.Trim(New Char() {"@"c}) & _
              "] = " & _
              spParam.ParameterName)
        End If
      Next

      If asColumns.Count > 0 Then
        strSelect &= " WHERE " & Join(asColumns.ToArray, " AND ")
      End If

      ' A SqlCommand can be given a connection that belongs to a transaction; if so, the command
      ' needs its Transaction set, and this method does not set it.
      Using cmCommand As SqlCommand = New SqlCommand(strSelect, scConnection)

        cmCommand.CommandTimeout = 30
        cmCommand.Parameters.AddRange(aspParams)

        Using daAdapter As New SqlDataAdapter(cmCommand)

          Using dtTable As New clsDtPosPriceBreak
            daAdapter.Fill(dtTable)
            If dtTable.Rows.Count > 0 Then
              GetDataRow = CType(dtTable.Rows(0), clsDrPosPriceBreak)
            End If
          End Using

        End Using

      End Using

    Catch exc As System.Threading.ThreadAbortException
      Throw

    Catch exc As Exception
      Throw New _
        ApplicationException("clsDbPosPriceBreak.GetDataRow: Error retrieving data from " & _
          "table ""PosPriceBreak"": " & exc.Message, exc)

    End Try

  End Function

  ''' <summary>
  ''' First row that matches the filters, with string parameters compared using LIKE. With a pattern
  ''' such as "A%" several rows may match, and which one comes first is not fixed because there is
  ''' no ORDER BY.
  ''' </summary>
  Friend Shared Function GetDataRowLike( _
    ByVal scConnection As SqlConnection, _
    ByVal ParamArray aspParams() As SqlParameter _
  ) As clsDrPosPriceBreak

    GetDataRowLike = Nothing

    Dim asColumns As New List(Of String)
    Dim strSelect As String = _
    "SELECT " & _
    "[PriceBreakID], " & _
    "[Name], " & _
    "[CategoryID], " & _
    "[TypeID], " & _
    "[LocationID], " & _
    "[Grade], " & _
    "[Package], " & _
    "[ShelfSize], " & _
    "[StartDate], " & _
    "[EndDate], " & _
    "[AvailableDays], " & _
    "[Active]" & _
    " FROM [PosPriceBreak]"

    Try

      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New _
            ApplicationException("Parameter name missing leading '@'. Parameter: " & _
              spParam.ParameterName)
        Else
          ' The operator is chosen per parameter, so string and non-string filters can be mixed:
          ' @Name with "A%" and @Active with True give "[Name] LIKE @Name AND [Active] = @Active".
          If TypeOf spParam.Value Is String Then
            asColumns.Add( _
                "[" & _
                spParam.ParameterName.Trim(New Char() {"@"c}) & _
                "] LIKE " & _
                spParam.ParameterName)
          Else
            asColumns.Add( _
                "[" & _
                spParam.ParameterName.Trim(New Char() {"@"c}) & _
                "] = " & _
                spParam.ParameterName)
          End If
        End If
      Next

      If asColumns.Count > 0 Then
        strSelect &= " WHERE " & Join(asColumns.ToArray, " AND ")
      End If

      Using cmCommand As SqlCommand = New SqlCommand(strSelect, scConnection)

        cmCommand.CommandTimeout = 30
        cmCommand.Parameters.AddRange(aspParams)

        Using daAdapter As New SqlDataAdapter(cmCommand)

          Using dtTable As New clsDtPosPriceBreak
            daAdapter.Fill(dtTable)
            If dtTable.Rows.Count > 0 Then
              GetDataRowLike = CType(dtTable.Rows(0), clsDrPosPriceBreak)
            End If
          End Using

        End Using

      End Using

    Catch exc As System.Threading.ThreadAbortException
      Throw

    Catch exc As Exception
      Throw New _
        ApplicationException("clsDbPosPriceBreak.GetDataRow: Error retrieving data from " & _
          "table ""PosPriceBreak"": " & exc.Message, exc)

    End Try

  End Function

  ''' <summary>
  ''' Key lookup on the caller's connection. It returns the matching row, or Nothing when no row has
  ''' that PriceBreakID.
  ''' </summary>
  Friend Shared Function GetDataRow( _
    ByVal scConnection As SqlConnection, _
    ByVal guidPriceBreakID As Guid _
  ) As clsDrPosPriceBreak

    GetDataRow = Nothing

    Dim strSelect As String = _
    "SELECT " & _
    "[PriceBreakID], " & _
    "[Name], " & _
    "[CategoryID], " & _
    "[TypeID], " & _
    "[LocationID], " & _
    "[Grade], " & _
    "[Package], " & _
    "[ShelfSize], " & _
    "[StartDate], " & _
    "[EndDate], " & _
    "[AvailableDays], " & _
    "[Active]" & _
    " FROM [PosPriceBreak]" & _
    " WHERE " & _
    "[PriceBreakID] = @PriceBreakID"

    Try

      Using cmCommand As SqlCommand = New SqlCommand(strSelect, scConnection)

        cmCommand.CommandTimeout = 30

        ' The key is always sent as a typed parameter, so this overload needs none of the name
        ' checks the ParamArray overloads perform.
        cmCommand.Parameters.AddWithValue("@PriceBreakID", guidPriceBreakID)

        Using daAdapter As New SqlDataAdapter(cmCommand)

          Using dtTable As New clsDtPosPriceBreak
            daAdapter.Fill(dtTable)
            ' A missing key is reported as Nothing, not as an exception, so callers must test for
            ' Nothing before using the row.
            If dtTable.Rows.Count > 0 Then
              GetDataRow = CType(dtTable.Rows(0), clsDrPosPriceBreak)
            End If
          End Using

        End Using

      End Using

    Catch exc As System.Threading.ThreadAbortException
      Throw

    Catch exc As Exception
      Throw New _
        ApplicationException("clsDbPosPriceBreak.GetDataRow: Error retrieving data from " & _
          "table ""PosPriceBreak"": " & exc.Message, exc)

    End Try

  End Function

  ''' <summary>
  ''' Loads the entire PosPriceBreak table, unfiltered and unsorted, through the caller's
  ''' connection.
  ''' </summary>
  Friend Shared Function GetDataTable( _
    ByVal scConnection As SqlConnection _
  ) As clsDtPosPriceBreak

    Dim strSelect As String = _
    "SELECT " & _
    "[PriceBreakID], " & _
    "[Name], " & _
    "[CategoryID], " & _
    "[TypeID], " & _
    "[LocationID], " & _
    "[Grade], " & _
    "[Package], " & _
    "[ShelfSize], " & _
    "[StartDate], " & _
    "[EndDate], " & _
    "[AvailableDays], " & _
    "[Active]" & _
    " FROM [PosPriceBreak]"

    Try

      Using cmCommand As SqlCommand = New SqlCommand(strSelect, scConnection)

        cmCommand.CommandTimeout = 30

        Using daAdapter As New SqlDataAdapter(cmCommand)
          ' The table is created only once the adapter exists. If Fill then fails, the wrapped
          ' exception is thrown and the partly filled table is not returned.
          GetDataTable = New clsDtPosPriceBreak
          ' Fill without a table name fills the given typed table directly, so the result carries
          ' the same columns as the rows returned by GetDataRow.
          daAdapter.Fill(GetDataTable)
        End Using

      End Using

    Catch exc As System.Threading.ThreadAbortException
      Throw

    Catch exc As Exception
      Throw New _
        ApplicationException("clsDbPosPriceBreak.GetDataTable: Error retrieving data from " & _
          "table ""PosPriceBreak"": " & exc.Message, exc)

    End Try

  End Function

#End Region

End Class
