' Reads rows of the PalletLocation table through a caller-supplied SqlConnection and returns them
' as a single typed row, a typed table or a typed dataset. Every method selects the same three
' columns; the variants differ only in how the WHERE and ORDER BY parts are built: a fixed ID
' filter, an equality filter built from the caller's parameter names, LIKE for string-valued
' parameters, and optional sort text passed through CheckOrderBy. Each one builds a command with a
' 30-second timeout and runs it through SqlDataAdapter.Fill. Any failure other than
' ThreadAbortException is rethrown as an ApplicationException with the original as InnerException.
' The methods share no state and can be called in any order.
Option Strict On
Option Explicit On

Imports System.Data
Imports System.Data.OleDb
Imports System.Data.SqlTypes
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbPalletLocation

#Region "GetDataRow Return clsDrPalletLocation"

    ''' <summary>
    ''' Returns the first row whose fldPalletLocationID equals the argument, typed as
    ''' clsDrPalletLocation, or Nothing when no row matches; callers must test for Nothing before
    ''' reading fields.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal lngfldPalletLocationID As Long) As clsDrPalletLocation
        ' Starts as Nothing so that the no-match case falls through to the Return unchanged.
        Dim drPalletLocation As clsDrPalletLocation = Nothing

        Try
            Dim strSql As String _
                = "SELECT [fldPalletLocationID], [fldPalletLocationDescription], [fldPalletLocationActive] FROM [PalletLocation]" _
                & " WHERE [fldPalletLocationID] = @fldPalletLocationID"
            ' The ID is sent as a parameter, so the SQL text is identical for every ID and only
            ' the value varies.
            Using scCommand As SqlCommand = New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                ' AddWithValue infers the SQL type from the Long argument, which maps to bigint.
                scCommand.Parameters.AddWithValue("@fldPalletLocationID", lngfldPalletLocationID)
                Using sdaDataAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
                    ' The table exists only to receive the fill; just the row taken from it leaves
                    ' this method.
                    Using dtPalletLocation As clsDtPalletLocation = New clsDtPalletLocation()
                        ' Fill opens the connection if it is closed and closes it again
                        ' afterwards, while an already open connection is left open, so callers
                        ' may pass it in either state.
                        sdaDataAdapter.Fill(dtPalletLocation)
                        ' Zero rows means no match and leaves the result Nothing; if several rows
                        ' share the ID, only the first is taken.
                        If (dtPalletLocation.Rows.Count > 0) Then
                            ' The cast relies on clsDtPalletLocation producing clsDrPalletLocation
                            ' rows; an InvalidCastException here would be caught and wrapped like
                            ' any other error.
                            drPalletLocation = CType(dtPalletLocation.Rows(0), clsDrPalletLocation)
                        End If
                    End Using
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            'A Response.Redirect command was issued and we can ignore this error.
            Throw

        Catch ex As Exception
            'Dis-allow record due to SQL Error
            Throw New ApplicationException("clsDbPalletLocation.GetDataRow: Error retrieving data from table ""PalletLocation"": " _
                    & ex.Message, ex)
        End Try
        ' Reached only when nothing was thrown, holding either the matching row or Nothing.
        Return drPalletLocation
    End Function

#End Region

#Region "GetDataTable Return clsDtPalletLocation"

    ''' <summary>
    ''' Returns every row of PalletLocation, unfiltered and in whatever order the server yields
    ''' them, as a new typed table that the caller then owns.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection) As clsDtPalletLocation
        ' Left unassigned here; every path that reaches the Return passes through the assignment
        ' inside the Using blocks, because each failure throws instead of falling through.
        Dim dt As clsDtPalletLocation 'Must instantiate instance in Using statement below

        Try
            Dim strSql As String _
                = "SELECT [fldPalletLocationID], [fldPalletLocationDescription], [fldPalletLocationActive] FROM [PalletLocation]" _
                & ""
            Using scCommand As SqlCommand = New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
                    ' Created inside the Using blocks but not in a Using of its own, because it
                    ' must outlive the command and adapter and be handed back to the caller.
                    dt = New clsDtPalletLocation() 'Instantiate table object instance here.
                    ' The table is new and empty, so after Fill it holds exactly the rows returned
                    ' by this query.
                    sdaAdapter.Fill(dt)
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            'A Response.Redirect command was issued and we can ignore this error.
            Throw

        Catch ex As Exception
            ' The ThreadAbortException clause above rethrows that exception unchanged so it is not
            ' wrapped here. Every other failure, such as a SQL error, a timeout or a closed
            ' connection that cannot be opened, becomes an ApplicationException whose message
            ' starts with the method label and whose InnerException is the original.
            Throw New ApplicationException("clsDbPalletLocation.GetDataTable: Error retrieving data from table ""PalletLocation"": " _
                    & ex.Message, ex)

        End Try
        Return dt
    End Function
    ''' <summary>
    ''' Same unfiltered read, but sorted by the caller's text: "[fldPalletLocationDescription] DESC"
    ''' yields "... FROM [PalletLocation] ORDER BY [fldPalletLocationDescription] DESC".
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String _
                      , ByVal scConnection As SqlConnection) As clsDtPalletLocation
        Dim dt As clsDtPalletLocation 'Must instantiate instance in Using statement below

        Try
            ' The sort text is spliced into the SQL as-is rather than sent as a parameter, so it
            ' goes through CheckOrderBy before the string is built; anything CheckOrderBy throws
            ' is wrapped by the general Catch below.
            CheckOrderBy(strOrderBy)
            Dim strSql As String _
                    = "SELECT [fldPalletLocationID], [fldPalletLocationDescription], [fldPalletLocationActive] FROM [PalletLocation]" _
                    & " ORDER BY " & strOrderBy
            ' No parameters are added, because the only variable part, the sort text, is already
            ' inside the SQL string.
            Using scCommand As SqlCommand = New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
                    dt = New clsDtPalletLocation() 'Instantiate table object instance here.
                    sdaAdapter.Fill(dt)
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            'A Response.Redirect command was issued and we can ignore this error.
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPalletLocation.GetDataTable: Error retrieving data from table ""PalletLocation"": " _
                    & ex.Message, ex)
        End Try
        Return dt
    End Function
    ''' <summary>
    ''' Filters on any set of columns, one SqlParameter per column, joined with AND and compared by
    ''' equality; each parameter's name also serves as its column name.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection _
                                    , ByVal ParamArray aspParams As SqlParameter()) As clsDtPalletLocation
        Dim dt As clsDtPalletLocation 'Must instantiate instance in Using statement below

        Try
            ' Collects one condition per parameter; the conditions are joined only after every
            ' name has been checked.
            Dim listWhere As New List(Of String)
            Dim strSql As String _
                = "SELECT [fldPalletLocationID], [fldPalletLocationDescription], [fldPalletLocationActive] FROM [PalletLocation]"
            ' Example: parameters @fldPalletLocationActive = True and @fldPalletLocationID = 7
            ' yield "WHERE [fldPalletLocationActive] = @fldPalletLocationActive AND
            ' [fldPalletLocationID] = @fldPalletLocationID".
            For Each parameter As SqlParameter In aspParams
                ' The check throws inside the Try, so the caller receives it wrapped again by the
                ' general Catch, with this message nested in the outer one. No SQL runs when any
                ' name fails the check.
                If Not parameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & parameter.ParameterName)
                ' Trim strips '@' from both ends, so "@fldPalletLocationID" becomes the column
                ' "fldPalletLocationID". The name itself is written into the SQL text, and only
                ' the value travels as a parameter.
                listWhere.Add("[" & parameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & parameter.ParameterName)
            Next
            ' With an empty ParamArray the list stays empty and no WHERE is added, so the call
            ' returns the whole table, just like the single-argument overload.
            If listWhere.Count > 0 Then strSql &= " WHERE " & Join(listWhere.ToArray, " AND ")

            Using scCommand As SqlCommand = New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                ' The caller's own SqlParameter objects are attached. Their names always match the
                ' placeholders written above, because those placeholders were built from the same
                ' names.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
                    dt = New clsDtPalletLocation() 'Instantiate table object instance here.
                    ' A fresh table receives the rows, so none of the earlier calls' results are
                    ' mixed in.
                    sdaAdapter.Fill(dt)
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            'A Response.Redirect command was issued and we can ignore this error.
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPalletLocation.GetDataTable: Error retrieving data from table ""PalletLocation"": " _
                    & ex.Message, ex)
        End Try
        Return dt
    End Function
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String _
                      , ByVal scConnection As SqlConnection _
                      , ByVal ParamArray aspParams As SqlParameter()) As clsDtPalletLocation
        Dim dt As clsDtPalletLocation 'Must instantiate instance in Using statement below

        Try
            Dim listWhere As New List(Of String)
            Dim strSql As String _
                = "SELECT [fldPalletLocationID], [fldPalletLocationDescription], [fldPalletLocationActive] FROM [PalletLocation]"
            ' Same name check and equality condition as the unsorted overload, so a missing '@'
            ' fails before the sort text is looked at.
            For Each parameter As SqlParameter In aspParams
                If Not parameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & parameter.ParameterName)
                listWhere.Add("[" & parameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & parameter.ParameterName)
            Next
            If listWhere.Count > 0 Then strSql &= " WHERE " & Join(listWhere.ToArray, " AND ")
            ' Checked after the parameter names but before any SQL runs, so a rejected sort text
            ' means the command is never created.
            CheckOrderBy(strOrderBy)
            ' Appended last, because ORDER BY must follow the WHERE clause in the statement.
            strSql &= " ORDER BY " & strOrderBy

            Using scCommand As SqlCommand = New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
                    dt = New clsDtPalletLocation() 'Instantiate table object instance here.
                    sdaAdapter.Fill(dt)
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            'A Response.Redirect command was issued and we can ignore this error.
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPalletLocation.GetDataTable: Error retrieving data from table ""PalletLocation"": " _
                    & ex.Message, ex)
        End Try
        Return dt
    End Function
    ''' <summary>
    ''' Works like the parameter filter, except that string values are compared with LIKE, so the
    ''' caller puts wildcards such as '%' inside the value itself; all other values keep equality.
    ''' </summary>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection _
                                    , ByVal ParamArray aspParams As SqlParameter()) As clsDtPalletLocation
        Dim dt As clsDtPalletLocation 'Must instantiate instance in Using statement below

        Try
            Dim listWhere As New List(Of String)
            Dim strSql As String _
                = "SELECT [fldPalletLocationID], [fldPalletLocationDescription], [fldPalletLocationActive] FROM [PalletLocation]"
            For Each parameter As SqlParameter In aspParams
                If Not parameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & parameter.ParameterName)
                ' The choice depends on the runtime type of Value. "Bay%" gives
                ' "[fldPalletLocationDescription] LIKE @fldPalletLocationDescription", while a
                ' Long, a Boolean, Nothing or DBNull is not a String and gets "=". A string with
                ' no wildcard characters still matches only equal text under LIKE.
                If TypeOf (parameter.Value) Is String Then
                    listWhere.Add("[" & parameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & parameter.ParameterName)
                Else
                    listWhere.Add("[" & parameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & parameter.ParameterName)
                End If
            Next
            ' With no parameters, as in the other overloads, no WHERE is added and every row is
            ' returned.
            If listWhere.Count > 0 Then strSql &= " WHERE " & Join(listWhere.ToArray, " AND ")

            Using scCommand As SqlCommand = New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                ' The parameter values go to the server unchanged; no wildcards are added here, so
                ' a search for "contains" must be passed as "%text%".
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
                    dt = New clsDtPalletLocation() 'Instantiate table object instance here.
                    sdaAdapter.Fill(dt)
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            'A Response.Redirect command was issued and we can ignore this error.
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPalletLocation.GetDataTable: Error retrieving data from table ""PalletLocation"": " _
                    & ex.Message, ex)
        End Try
        Return dt
    End Function
    ''' <summary>
    ''' LIKE-or-equality filter followed by a sort, built in the same order as the sorted equality
    ''' overload: the conditions first, then the checked sort text.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String _
                      , ByVal scConnection As SqlConnection _
                      , ByVal ParamArray aspParams As SqlParameter()) As clsDtPalletLocation
        Dim dt As clsDtPalletLocation 'Must instantiate instance in Using statement below

        Try
            Dim listWhere As New List(Of String)
            Dim strSql As String _
                = "SELECT [fldPalletLocationID], [fldPalletLocationDescription], [fldPalletLocationActive] FROM [PalletLocation]"
            ' Each parameter gets LIKE or "=" by the same String test as GetDataTableLike.
            For Each parameter As SqlParameter In aspParams
                If Not parameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & parameter.ParameterName)
                If TypeOf (parameter.Value) Is String Then
                    listWhere.Add("[" & parameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & parameter.ParameterName)
                Else
                    listWhere.Add("[" & parameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & parameter.ParameterName)
                End If
            Next
            If listWhere.Count > 0 Then strSql &= " WHERE " & Join(listWhere.ToArray, " AND ")
            ' Runs after the name checks and before the command is created, so an invalid sort
            ' text or a bad parameter name both stop the method before any SQL runs.
            CheckOrderBy(strOrderBy)
            strSql &= " ORDER BY " & strOrderBy

            Using scCommand As SqlCommand = New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
                    dt = New clsDtPalletLocation() 'Instantiate table object instance here.
                    sdaAdapter.Fill(dt)
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            'A Response.Redirect command was issued and we can ignore this error.
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPalletLocation.GetDataTable: Error retrieving data from table ""PalletLocation"": " _
                    & ex.Message, ex)
        End Try
        Return dt
    End Function

    ''' <summary>
    ''' Returns a typed table of the rows whose ID equals the argument. Unlike GetDataRow, a missing
    ''' ID yields an empty table instead of Nothing, so callers check Rows.Count.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal lngfldPalletLocationID As Long) As clsDtPalletLocation
        Dim dt As clsDtPalletLocation 'Must instantiate instance in Using statement below

        Try
            Dim strSql As String _
                = "SELECT [fldPalletLocationID], [fldPalletLocationDescription], [fldPalletLocationActive] FROM [PalletLocation]" _
                & " WHERE [fldPalletLocationID] = @fldPalletLocationID"
            Using scCommand As SqlCommand = New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                ' Bound as bigint from the Long, exactly as in GetDataRow.
                scCommand.Parameters.AddWithValue("@fldPalletLocationID", lngfldPalletLocationID)
                Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
                    dt = New clsDtPalletLocation() 'Instantiate table object instance here.
                    sdaAdapter.Fill(dt)
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            'A Response.Redirect command was issued and we can ignore this error.
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPalletLocation.GetDataTable: Error retrieving data from table ""PalletLocation"": " _
                    & ex.Message, ex)
        End Try
        Return dt
    End Function
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String _
                      , ByVal scConnection As SqlConnection, ByVal lngfldPalletLocationID As Long) As clsDtPalletLocation
        Dim dt As clsDtPalletLocation 'Must instantiate instance in Using statement below

        Try
            ' Validated before the string is assembled, because the text becomes part of the SQL
            ' itself.
            CheckOrderBy(strOrderBy)
            Dim strSql As String _
                    = "SELECT [fldPalletLocationID], [fldPalletLocationDescription], [fldPalletLocationActive] FROM [PalletLocation]" _
                    & " WHERE [fldPalletLocationID] = @fldPalletLocationID ORDER BY " & strOrderBy
            Using scCommand As SqlCommand = New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                ' Only the ID is a parameter; the sort text is already in the SQL string.
                scCommand.Parameters.AddWithValue("@fldPalletLocationID", lngfldPalletLocationID)
                Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
                    dt = New clsDtPalletLocation() 'Instantiate table object instance here.
                    sdaAdapter.Fill(dt)
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            'A Response.Redirect command was issued and we can ignore this error.
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPalletLocation.GetDataTable: Error retrieving data from table ""PalletLocation"": " _
                    & ex.Message, ex)
        End Try
        Return dt
    End Function

#End Region

#Region "GetDataSet Return clsDsPalletLocation"

    ''' <summary>
    ''' Returns the entire table loaded into a new typed dataset rather than a standalone table, for
    ''' callers that need a DataSet container.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection) As clsDsPalletLocation
        Dim ds As clsDsPalletLocation

        Try
            Dim strSql As String _
                = "SELECT [fldPalletLocationID], [fldPalletLocationDescription], [fldPalletLocationActive] FROM [PalletLocation]" _
                & ""
            Using scCommand As SqlCommand = New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
                    ds = New clsDsPalletLocation()
                    ' Fill with a table name loads rows into the dataset table named
                    ' "PalletLocation", using an existing table of that name if the dataset
                    ' defines one and creating one otherwise; callers read the rows through that
                    ' name.
                    sdaAdapter.Fill(ds, "PalletLocation")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            'A Response.Redirect command was issued and we can ignore this error.
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPalletLocation.GetDataSet: Error retrieving data from table ""PalletLocation"": " _
                    & ex.Message, ex)
        End Try
        Return ds
    End Function
    ''' <summary>
    ''' Sorted read of all rows into a dataset; the sort text is checked first and then appended, as
    ''' in GetDataTableSort.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String _
                      , ByVal scConnection As SqlConnection) As clsDsPalletLocation
        Dim ds As clsDsPalletLocation 'Must instantiate instance in Using statement below

        Try
            CheckOrderBy(strOrderBy)
            Dim strSql As String _
                    = "SELECT [fldPalletLocationID], [fldPalletLocationDescription], [fldPalletLocationActive] FROM [PalletLocation]" _
                    & " ORDER BY " & strOrderBy
            Using scCommand As SqlCommand = New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
                    ds = New clsDsPalletLocation() 'Instantiate DataSet object instance here.
                    ' Rows arrive in the server's ORDER BY order and keep that order in the
                    ' "PalletLocation" table.
                    sdaAdapter.Fill(ds, "PalletLocation")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            'A Response.Redirect command was issued and we can ignore this error.
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPalletLocation.GetDataSet: Error retrieving data from table ""PalletLocation"": " _
                    & ex.Message, ex)
        End Try
        Return ds
    End Function
    ''' <summary>
    ''' Equality-filtered read into a dataset, with the same rules as the table version: every name
    ''' needs a leading '@', each name doubles as its column, and no parameters means no WHERE.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection _
                                    , ByVal ParamArray aspParams As SqlParameter()) As clsDsPalletLocation
        Dim ds As clsDsPalletLocation 'Must instantiate instance in Using statement below

        Try
            Dim listWhere As New List(Of String)
            Dim strSql As String _
                = "SELECT [fldPalletLocationID], [fldPalletLocationDescription], [fldPalletLocationActive] FROM [PalletLocation]"
            For Each parameter As SqlParameter In aspParams
                If Not parameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & parameter.ParameterName)
                listWhere.Add("[" & parameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & parameter.ParameterName)
            Next
            If listWhere.Count > 0 Then strSql &= " WHERE " & Join(listWhere.ToArray, " AND ")

            Using scCommand As SqlCommand = New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
                    ds = New clsDsPalletLocation() 'Instantiate DataSet object instance here.
                    ' A dataset is returned even when nothing matches; its "PalletLocation" table
                    ' then holds no rows.
                    sdaAdapter.Fill(ds, "PalletLocation")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            'A Response.Redirect command was issued and we can ignore this error.
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPalletLocation.GetDataSet: Error retrieving data from table ""PalletLocation"": " _
                    & ex.Message, ex)
        End Try
        Return ds
    End Function
    ''' <summary>
    ''' Equality filter and sort into a dataset, assembled as WHERE conditions first and the checked
    ''' ORDER BY text second.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String _
                      , ByVal scConnection As SqlConnection _
                      , ByVal ParamArray aspParams As SqlParameter()) As clsDsPalletLocation
        Dim ds As clsDsPalletLocation 'Must instantiate instance in Using statement below

        Try
            Dim listWhere As New List(Of String)
            Dim strSql As String _
                = "SELECT [fldPalletLocationID], [fldPalletLocationDescription], [fldPalletLocationActive] FROM [PalletLocation]"
            For Each parameter As SqlParameter In aspParams
                If Not parameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & parameter.ParameterName)
                listWhere.Add("[" & parameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & parameter.ParameterName)
            Next
            If listWhere.Count > 0 Then strSql &= " WHERE " & Join(listWhere.ToArray, " AND ")
            ' A rejected sort text throws before the command is created, and the error comes back
            ' wrapped with the "GetDataSet" label.
            CheckOrderBy(strOrderBy)
            strSql &= " ORDER BY " & strOrderBy

            Using scCommand As SqlCommand = New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
                    ds = New clsDsPalletLocation() 'Instantiate DataSet object instance here.
                    sdaAdapter.Fill(ds, "PalletLocation")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            'A Response.Redirect command was issued and we can ignore this error.
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPalletLocation.GetDataSet: Error retrieving data from table ""PalletLocation"": " _
                    & ex.Message, ex)
        End Try
        Return ds
    End Function
    ''' <summary>
    ''' LIKE-or-equality filter into a dataset: String values use LIKE with caller-supplied
    ''' wildcards, and all other values use "=".
    ''' </summary>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection _
                                    , ByVal ParamArray aspParams As SqlParameter()) As clsDsPalletLocation
        Dim ds As clsDsPalletLocation 'Must instantiate instance in Using statement below

        Try
            Dim listWhere As New List(Of String)
            Dim strSql As String _
                = "SELECT [fldPalletLocationID], [fldPalletLocationDescription], [fldPalletLocationActive] FROM [PalletLocation]"
            For Each parameter As SqlParameter In aspParams
                If Not parameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & parameter.ParameterName)
                ' As in GetDataTableLike, the decision rests on Value's runtime type, not on the
                ' parameter's declared SqlDbType.
                If TypeOf (parameter.Value) Is String Then
                    listWhere.Add("[" & parameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & parameter.ParameterName)
                Else
                    listWhere.Add("[" & parameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & parameter.ParameterName)
                End If
            Next
            If listWhere.Count > 0 Then strSql &= " WHERE " & Join(listWhere.ToArray, " AND ")

            Using scCommand As SqlCommand = New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
                    ds = New clsDsPalletLocation() 'Instantiate DataSet object instance here.
                    sdaAdapter.Fill(ds, "PalletLocation")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            'A Response.Redirect command was issued and we can ignore this error.
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPalletLocation.GetDataSet: Error retrieving data from table ""PalletLocation"": " _
                    & ex.Message, ex)
        End Try
        Return ds
    End Function
    ''' <summary>
    ''' LIKE-or-equality filter and sort into a dataset, assembled in the same order as
    ''' GetDataTableLikeSort.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String _
                      , ByVal scConnection As SqlConnection _
                      , ByVal ParamArray aspParams As SqlParameter()) As clsDsPalletLocation
        Dim ds As clsDsPalletLocation 'Must instantiate instance in Using statement below

        Try
            Dim listWhere As New List(Of String)
            Dim strSql As String _
                = "SELECT [fldPalletLocationID], [fldPalletLocationDescription], [fldPalletLocationActive] FROM [PalletLocation]"
            For Each parameter As SqlParameter In aspParams
                If Not parameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & parameter.ParameterName)
                If TypeOf (parameter.Value) Is String Then
                    listWhere.Add("[" & parameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & parameter.ParameterName)
                Else
                    listWhere.Add("[" & parameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & parameter.ParameterName)
                End If
            Next
            If listWhere.Count > 0 Then strSql &= " WHERE " & Join(listWhere.ToArray, " AND ")
            ' The sort text is checked only after every parameter name has passed, so a missing
            ' '@' is reported first.
            CheckOrderBy(strOrderBy)
            strSql &= " ORDER BY " & strOrderBy

            Using scCommand As SqlCommand = New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
                    ds = New clsDsPalletLocation() 'Instantiate DataSet object instance here.
                    sdaAdapter.Fill(ds, "PalletLocation")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            'A Response.Redirect command was issued and we can ignore this error.
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPalletLocation.GetDataSet: Error retrieving data from table ""PalletLocation"": " _
                    & ex.Message, ex)
        End Try
        Return ds
    End Function

#Region "Overload GetDataSet"

    ''' <summary>
    ''' ID filter into a dataset; when no row has the ID, the dataset still comes back with an empty
    ''' "PalletLocation" table, never Nothing.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal lngfldPalletLocationID As Long) As clsDsPalletLocation
        Dim ds As clsDsPalletLocation 'Must instantiate instance in Using statement below

        Try
            Dim strSql As String _
                = "SELECT [fldPalletLocationID], [fldPalletLocationDescription], [fldPalletLocationActive] FROM [PalletLocation]" _
                & " WHERE [fldPalletLocationID] = @fldPalletLocationID"
            Using scCommand As SqlCommand = New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                ' The ID is bound as bigint, matching the other ID overloads.
                scCommand.Parameters.AddWithValue("@fldPalletLocationID", lngfldPalletLocationID)
                Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
                    ds = New clsDsPalletLocation() 'Instantiate DataSet object instance here.
                    sdaAdapter.Fill(ds, "PalletLocation")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            'A Response.Redirect command was issued and we can ignore this error.
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPalletLocation.GetDataSet: Error retrieving data from table ""PalletLocation"": " _
                    & ex.Message, ex)
        End Try
        Return ds
    End Function
    ''' <summary>
    ''' ID filter and sort into a dataset, with the sort text validated before the SQL is assembled.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String _
                      , ByVal scConnection As SqlConnection, ByVal lngfldPalletLocationID As Long) As clsDsPalletLocation
        Dim ds As clsDsPalletLocation 'Must instantiate instance in Using statement below

        Try
            CheckOrderBy(strOrderBy)
            Dim strSql As String _
                    = "SELECT [fldPalletLocationID], [fldPalletLocationDescription], [fldPalletLocationActive] FROM [PalletLocation]" _
                    & " WHERE [fldPalletLocationID] = @fldPalletLocationID ORDER BY " & strOrderBy
            Using scCommand As SqlCommand = New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                ' Only the ID is bound; the ORDER BY text is already part of the command text.
                scCommand.Parameters.AddWithValue("@fldPalletLocationID", lngfldPalletLocationID)
                Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
                    ds = New clsDsPalletLocation() 'Instantiate DataSet object instance here.
                    sdaAdapter.Fill(ds, "PalletLocation")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            'A Response.Redirect command was issued and we can ignore this error.
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPalletLocation.GetDataSet: Error retrieving data from table ""PalletLocation"": " _
                    & ex.Message, ex)
        End Try
        ' Returned only after a successful Fill, because every failure above leaves this method by
        ' throwing.
        Return ds
    End Function

#End Region

#End Region

End Class
