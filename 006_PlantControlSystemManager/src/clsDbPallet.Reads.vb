' Reads rows of the SQL Server table Pallet into typed containers: the clsDsPallet dataset, the
' clsDtPallet table, or a single clsDrPallet row. Each query selects the same eighteen columns.
' The filtered overloads turn each SqlParameter into a WHERE condition named after that parameter.
' The Like variants compare String values with LIKE, and the Sort variants append an ORDER BY
' built from a checked sort text. The GetRecord functions open their own connection from
' Connection.PcsConnectionString, while the GetDataRow and GetDataTable functions run on a
' connection the caller passes in. Any failure other than a thread abort reaches the caller as an
' ApplicationException, with the original error kept as InnerException.
Option Explicit On
Option Strict On

Imports System.Data.SqlClient
Imports System.Text.RegularExpressions


Partial Friend NotInheritable Class clsDbPallet
#Region " Retrieve records (Function)"
	''' <summary>
	''' Looks up one pallet by key on a connection of its own. The result is always a new
	''' clsDsPallet, so a key that matches no row still gives back a dataset rather than Nothing,
	''' and the caller has to check for rows rather than for Nothing.
	''' </summary>
	Friend Overloads Shared Function GetRecord(ByVal lngfldPalletID As Long) As clsDsPallet
		Try
            ' The key travels as the parameter @fldPalletID, so its value is never spliced into
            ' the SQL text.
            Const strSql As String = _
             "SELECT [fldPalletID], [fldPalletQuantity], [fldPalletWeight], [fldPalletState], [fldPalletDateTime], [fldOperatorCode], [fldPalletProductCode], [fldPalletBatchNo], [fldPalletUsedBy], [fldPalletBayCode], [fldPalletLocationID], [fldPalletNote], [fldPalletCompleted], [fldPalletProductDescription], [PalletTotalQty], [PalletTotalWgt], [BrandID], [PalletIsStocktake] FROM [Pallet] WHERE [fldPalletID] = @fldPalletID"
            ' Each call opens and disposes its own connection, so the caller needs no connection
            ' of its own; SqlClient connection pooling normally keeps this repeated open and close
            ' cheap.
            Using Conn As New SqlConnection(Connection.PcsConnectionString)
				Conn.Open()
				Using cmd As New SqlCommand(strSql, Conn)
					' Thirty seconds is the same as the SqlCommand default; a slower query fails
					' with a timeout SqlException, which the handler below wraps.
					cmd.CommandTimeout = 30
					' AddWithValue infers the SQL type from the Long argument, so the key is sent
					' as bigint.
					cmd.Parameters.AddWithValue("@fldPalletID", lngfldPalletID)
					Using da As New SqlDataAdapter(cmd)
						GetRecord = New clsDsPallet
						' Fill maps the result set to the table named "Pallet" in the dataset;
						' when nothing matches, it adds no rows and raises no error.
						da.Fill(GetRecord, "Pallet")
					End Using	'	Dim da As SqlDataAdapter...
				End Using	'	Dim cmd As SqlCommand...
				' End Using also disposes and closes the connection, including the case where Fill
				' throws and this line is skipped.
				Conn.Close()
			End Using	'	Dim Conn As SqlConnection...
		Catch ex As Threading.ThreadAbortException
			' A thread abort is rethrown unchanged, so it is not wrapped into an
			' ApplicationException the way every other error is.
			Throw
		Catch ex As Exception
            ' The wrapper prefixes the message and keeps the original as InnerException; a
            ' timeout, for example, reaches the caller as "clsDbPallet.GetRecord: Error retrieving
            ' data from table "Pallet": " followed by the SqlException text.
            Throw New ApplicationException("clsDbPallet.GetRecord: Error retrieving data from table ""Pallet"": " & ex.Message, ex)
		End Try
	End Function	'	GetRecord(ByVal lngfldPalletID As Long) As clsDsPallet

	Friend Overloads Shared Function GetRecord(ByVal ParamArray aspParams() As SqlParameter) As clsDsPallet
		Try
			Dim strSql As String
			Dim astrWhere As New List(Of String)
			Dim sp As SqlParameter

            strSql = _
             "SELECT [fldPalletID], [fldPalletQuantity], [fldPalletWeight], [fldPalletState], [fldPalletDateTime], [fldOperatorCode], [fldPalletProductCode], [fldPalletBatchNo], [fldPalletUsedBy], [fldPalletBayCode], [fldPalletLocationID], [fldPalletNote], [fldPalletCompleted], [fldPalletProductDescription], [PalletTotalQty], [PalletTotalWgt], [BrandID], [PalletIsStocktake] FROM [Pallet]"

            ' Every name is checked before any SQL runs. A name without "@" raises an
            ' ApplicationException inside the Try, which the handler wraps again, so the caller
            ' reads "clsDbPallet.GetRecord: Error retrieving data from table "Pallet": Parameter
            ' name missing leading '@'. Parameter: ..." with the first exception as inner.
            For Each sp In aspParams
                If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                ' Trim strips every "@" from both ends of the name, so "@BrandID" becomes the
                ' column [BrandID], while the right-hand side still names the parameter in full.
                astrWhere.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
            Next
            ' Without this test, an empty parameter list would leave a bare " WHERE " at the end,
            ' and the SQL would not parse.
            If astrWhere.Count > 0 Then
                strSql &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If

			Using Conn As New SqlConnection(Connection.PcsConnectionString)
				Conn.Open()
				Using cmd As New SqlCommand(strSql, Conn)
					cmd.CommandTimeout = 30
					' The caller's SqlParameter objects are attached to this command, so their
					' names match the placeholders built above exactly. A SqlParameter can sit in
					' only one parameter collection, so each call needs parameter objects that are
					' not already attached to another command.
					cmd.Parameters.AddRange(aspParams)
					Using da As New SqlDataAdapter(cmd)
						GetRecord = New clsDsPallet
						da.Fill(GetRecord, "Pallet")
					End Using	'	Dim da As SqlDataAdapter...
				End Using	'	Dim cmd As SqlCommand...
				Conn.Close()
			End Using	'	Dim Conn As SqlConnection...

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
            Throw New ApplicationException("clsDbPallet.GetRecord: Error retrieving data from table ""Pallet"": " & ex.Message, ex)
		End Try
	End Function	'	GetRecord(ByVal ParamArray aspParams() As SqlParameter) As clsDsPallet


    Friend Overloads Shared Function GetRecordLike(ByVal ParamArray aspParams() As SqlParameter) As clsDsPallet
        Try
            Dim strSql As String
            Dim astrWhere As New List(Of String)
            Dim sp As SqlParameter

            strSql = _
             "SELECT [fldPalletID], [fldPalletQuantity], [fldPalletWeight], [fldPalletState], [fldPalletDateTime], [fldOperatorCode], [fldPalletProductCode], [fldPalletBatchNo], [fldPalletUsedBy], [fldPalletBayCode], [fldPalletLocationID], [fldPalletNote], [fldPalletCompleted], [fldPalletProductDescription], [PalletTotalQty], [PalletTotalWgt], [BrandID], [PalletIsStocktake] FROM [Pallet]"

            For Each sp In aspParams
                If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                ' The test looks at the runtime type of Value, not at the column type, so a number
                ' passed as the string "12" is matched with LIKE, and a value of Nothing falls to
                ' the = branch.
                If TypeOf sp.Value Is String Then
                    astrWhere.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & sp.ParameterName)
                Else
                    astrWhere.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
                End If
            Next
            If astrWhere.Count > 0 Then
                strSql &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If

            Using Conn As New SqlConnection(Connection.PcsConnectionString)
                Conn.Open()
                Using cmd As New SqlCommand(strSql, Conn)
                    cmd.CommandTimeout = 30
                    cmd.Parameters.AddRange(aspParams)
                    Using da As New SqlDataAdapter(cmd)
                        GetRecordLike = New clsDsPallet
                        da.Fill(GetRecordLike, "Pallet")
                    End Using    '   Dim da As SqlDataAdapter...
                End Using    '   Dim cmd As SqlCommand...
                Conn.Close()
            End Using    '   Dim Conn As SqlConnection...

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPallet.GetRecord: Error retrieving data from table ""Pallet"": " & ex.Message, ex)
        End Try
    End Function    '   GetRecordLike(ByVal ParamArray aspParams() As SqlParameter) As clsDsPallet


#End Region    '   Retrieve records (Function)

#Region " Retrieve single records (Function)"

    ''' <summary>
    ''' Returns the first row of an unfiltered read of Pallet, or Nothing when the table has no
    ''' rows. There is no ORDER BY, so SQL Server decides which row comes first, and that row can
    ''' differ between calls.
    ''' </summary>
    Friend Overloads Shared Function GetDataRow(ByVal scConnection As SqlConnection) As clsDrPallet
		' Setting the result first lets an empty read fall through to Nothing; on any error the
		' function throws instead of returning.
		GetDataRow = Nothing
		Try
            Const strSql As String = _
             "SELECT [fldPalletID], [fldPalletQuantity], [fldPalletWeight], [fldPalletState], [fldPalletDateTime], [fldOperatorCode], [fldPalletProductCode], [fldPalletBatchNo], [fldPalletUsedBy], [fldPalletBayCode], [fldPalletLocationID], [fldPalletNote], [fldPalletCompleted], [fldPalletProductDescription], [PalletTotalQty], [PalletTotalWgt], [BrandID], [PalletIsStocktake] FROM [Pallet]"
            ' The caller owns scConnection, and this function never opens or closes it itself.
            ' SqlDataAdapter.Fill opens a closed connection for the read and closes it again, and
            ' it leaves an already open connection open.
            Using cmd As New SqlCommand(strSql, scConnection)
                cmd.CommandTimeout = 30
                Using da As New SqlDataAdapter(cmd)
                    ' Every row of Pallet is loaded even though only the first is kept, so the
                    ' cost grows with the size of the table.
                    Using dt As New clsDtPallet
                        da.Fill(dt)
                        If dt.Rows.Count > 0 Then
                            ' The cast relies on clsDtPallet creating its rows as clsDrPallet; any
                            ' other row type raises InvalidCastException, which the handler wraps.
                            GetDataRow = CType(dt.Rows(0), clsDrPallet)
                        End If
                    End Using    '   Dim dt As clsDtPallet...
                End Using    '   Dim da As SqlDataAdapter...
            End Using    '   Dim cmd As SqlCommand...
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
            Throw New ApplicationException("clsDbPallet.GetDataRow: Error retrieving data from table ""Pallet"": " & ex.Message, ex)
		End Try
    End Function	'   GetDataRow(ByVal scConnection As SqlConnection) As clsDrPallet

    ''' <summary>
    ''' Combines the single-row read with the equality WHERE clause built from the parameters, as in
    ''' GetRecord. When several rows match, only one of them is returned, and with no ORDER BY which
    ''' one is not fixed.
    ''' </summary>
    Friend Overloads Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
     ByVal ParamArray aspParams() As SqlParameter) As clsDrPallet
		GetDataRow = Nothing
		Try
			Dim strSql As String
			Dim astrWhere As New List(Of String)
			Dim sp As SqlParameter

            strSql = _
             "SELECT [fldPalletID], [fldPalletQuantity], [fldPalletWeight], [fldPalletState], [fldPalletDateTime], [fldOperatorCode], [fldPalletProductCode], [fldPalletBatchNo], [fldPalletUsedBy], [fldPalletBayCode], [fldPalletLocationID], [fldPalletNote], [fldPalletCompleted], [fldPalletProductDescription], [PalletTotalQty], [PalletTotalWgt], [BrandID], [PalletIsStocktake] FROM [Pallet]"

            For Each sp In aspParams
				If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
				astrWhere.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
			Next
			If astrWhere.Count > 0 Then
                strSql &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If
            Using cmd As New SqlCommand(strSql, scConnection)
                cmd.CommandTimeout = 30
                cmd.Parameters.AddRange(aspParams)
                Using da As New SqlDataAdapter(cmd)
                    Using dt As New clsDtPallet
                        da.Fill(dt)
                        ' Zero matches leave the Nothing assigned at the start; two or more
                        ' matches still yield just the first row that Fill loaded.
                        If dt.Rows.Count > 0 Then
                            GetDataRow = CType(dt.Rows(0), clsDrPallet)
                        End If
                    End Using    '   Dim dt As clsDtPallet...
                End Using    '   Dim da As SqlDataAdapter...
            End Using    '   Dim cmd As SqlCommand...

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
            Throw New ApplicationException("clsDbPallet.GetDataRow: Error retrieving data from table ""Pallet"": " & ex.Message, ex)
		End Try
	End Function	'	GetDataRow(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDrPallet

    Friend Overloads Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, _
     ByVal ParamArray aspParams() As SqlParameter) As clsDrPallet
        GetDataRowLike = Nothing
        Try
            Dim strSql As String
            Dim astrWhere As New List(Of String)
            Dim sp As SqlParameter

            strSql = _
             "SELECT [fldPalletID], [fldPalletQuantity], [fldPalletWeight], [fldPalletState], [fldPalletDateTime], [fldOperatorCode], [fldPalletProductCode], [fldPalletBatchNo], [fldPalletUsedBy], [fldPalletBayCode], [fldPalletLocationID], [fldPalletNote], [fldPalletCompleted], [fldPalletProductDescription], [PalletTotalQty], [PalletTotalWgt], [BrandID], [PalletIsStocktake] FROM [Pallet]"

            For Each sp In aspParams
                If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                ' As in GetRecordLike, only String values switch to LIKE; every other value keeps
                ' =, so mixed filters such as a LIKE on the batch plus an exact BrandID combine
                ' with AND.
                If TypeOf sp.Value Is String Then
                    astrWhere.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & sp.ParameterName)
                Else
                    astrWhere.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
                End If
            Next
            If astrWhere.Count > 0 Then
                strSql &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If
            Using cmd As New SqlCommand(strSql, scConnection)
                cmd.CommandTimeout = 30
                cmd.Parameters.AddRange(aspParams)
                Using da As New SqlDataAdapter(cmd)
                    Using dt As New clsDtPallet
                        da.Fill(dt)
                        If dt.Rows.Count > 0 Then
                            GetDataRowLike = CType(dt.Rows(0), clsDrPallet)
                        End If
                    End Using    '   Dim dt As clsDtPallet...
                End Using    '   Dim da As SqlDataAdapter...
            End Using    '   Dim cmd As SqlCommand...

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPallet.GetDataRow: Error retrieving data from table ""Pallet"": " & ex.Message, ex)
        End Try
    End Function    '   GetDataRowLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDrPallet

	''' <summary>
	''' Key lookup on the caller's connection. When no pallet has that fldPalletID it returns
	''' Nothing, whereas GetRecord returns a dataset even then.
	''' </summary>
	Friend Overloads Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
     ByVal lngfldPalletID As Long) As clsDrPallet
		GetDataRow = Nothing
		Try
            Const strSql As String = _
             "SELECT [fldPalletID], [fldPalletQuantity], [fldPalletWeight], [fldPalletState], [fldPalletDateTime], [fldOperatorCode], [fldPalletProductCode], [fldPalletBatchNo], [fldPalletUsedBy], [fldPalletBayCode], [fldPalletLocationID], [fldPalletNote], [fldPalletCompleted], [fldPalletProductDescription], [PalletTotalQty], [PalletTotalWgt], [BrandID], [PalletIsStocktake] FROM [Pallet] WHERE [fldPalletID] = @fldPalletID"
            Using cmd As New SqlCommand(strSql, scConnection)
                cmd.CommandTimeout = 30
                cmd.Parameters.AddWithValue("@fldPalletID", lngfldPalletID)
                Using da As New SqlDataAdapter(cmd)
                    Using dt As New clsDtPallet
                        da.Fill(dt)
                        ' An empty result leaves Nothing in place; otherwise the first row loaded
                        ' is returned.
                        If dt.Rows.Count > 0 Then
                            GetDataRow = CType(dt.Rows(0), clsDrPallet)
                        End If
                    End Using    '   Dim dt As clsDtPallet...
                End Using    '   Dim da As SqlDataAdapter...
            End Using    '   Dim cmd As SqlCommand...
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
            Throw New ApplicationException("clsDbPallet.GetDataRow: Error retrieving data from table ""Pallet"": " & ex.Message, ex)
		End Try
	End Function	'	GetDataRow(ByVal scConnection As SqlConnection, ByVal lngfldPalletID As Long) As clsDrPallet

#End Region    '   Retrieve single records (Function)

#Region " Retrieve multiple records (Function)"

    ''' <summary>
    ''' Reads every row of Pallet into a new clsDtPallet on the caller's connection; an empty table
    ''' yields an empty clsDtPallet, not Nothing.
    ''' </summary>
    Friend Overloads Shared Function GetDataTable(ByVal scConnection As SqlConnection) As clsDtPallet
        Try
            Const strSql As String = _
             "SELECT [fldPalletID], [fldPalletQuantity], [fldPalletWeight], [fldPalletState], [fldPalletDateTime], [fldOperatorCode], [fldPalletProductCode], [fldPalletBatchNo], [fldPalletUsedBy], [fldPalletBayCode], [fldPalletLocationID], [fldPalletNote], [fldPalletCompleted], [fldPalletProductDescription], [PalletTotalQty], [PalletTotalWgt], [BrandID], [PalletIsStocktake] FROM [Pallet]"
            Using cmd As New SqlCommand(strSql, scConnection)
                cmd.CommandTimeout = 30
                Using da As New SqlDataAdapter(cmd)
                    ' The table is created just before Fill, and a Fill failure propagates as the
                    ' wrapped exception, so no partly filled table reaches the caller.
                    GetDataTable = New clsDtPallet
                    da.Fill(GetDataTable)
                End Using    '   Dim da As SqlDataAdapter...
            End Using    '   Dim cmd As SqlCommand...
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPallet.GetDataTable: Error retrieving data from table ""Pallet"": " & ex.Message, ex)
        End Try
    End Function    '   GetDataTable(ByVal scConnection As SqlConnection) As clsDtPallet

	''' <summary>
	''' Unfiltered read of Pallet, ordered by the caller's sort text. The text is first tested
	''' against SortListOrBlankPattern and then passed through OrderByTerm, and the result is placed
	''' directly after ORDER BY.
	''' </summary>
	Friend Overloads Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsDtPallet
		Try
            ' The pattern admits only column names, each with an optional ASC or DESC, enough
            ' for sort text such as "[fldPalletDateTime] DESC, fldPalletID". Nothing makes
            ' IsMatch throw. In every case, and for text the pattern refuses, the caller
            ' receives an ApplicationException from the handler below.
            If Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then Throw New ArgumentException("Invalid sort expression: " & strOrderBy)
            ' SQL Server cannot take column names as parameters, so the sort has to be joined into
            ' the SQL string itself; that is why the pattern test must run before this line.
            Dim strSql As String = _
             "SELECT [fldPalletID], [fldPalletQuantity], [fldPalletWeight], [fldPalletState], [fldPalletDateTime], [fldOperatorCode], [fldPalletProductCode], [fldPalletBatchNo], [fldPalletUsedBy], [fldPalletBayCode], [fldPalletLocationID], [fldPalletNote], [fldPalletCompleted], [fldPalletProductDescription], [PalletTotalQty], [PalletTotalWgt], [BrandID], [PalletIsStocktake] FROM [Pallet] ORDER BY " & OrderByTerm(strOrderBy)
            Using cmd As New SqlCommand(strSql, scConnection)
                cmd.CommandTimeout = 30
                Using da As New SqlDataAdapter(cmd)
                    GetDataTableSort = New clsDtPallet
                    da.Fill(GetDataTableSort)
                End Using	'	Dim da As SqlDataAdapter...
            End Using	'	Dim cmd As SqlCommand...
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPallet.GetDataTable: Error retrieving data from table ""Pallet"": " & ex.Message, ex)
        End Try
    End Function    '   GetDataTableSort(ByVal strOrderBy as String, ByVal scConnection As SqlConnection) As clsDtPallet

    ''' <summary>
    ''' Multi-row form of the equality filter: every matching row is returned, and with no
    ''' parameters it returns the whole table, just as GetDataTable(scConnection) does.
    ''' </summary>
    Friend Overloads Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
     ByVal ParamArray aspParams() As SqlParameter) As clsDtPallet
        Try
            Dim strSql As String
            Dim astrWhere As New List(Of String)
            Dim sp As SqlParameter

            strSql = _
             "SELECT [fldPalletID], [fldPalletQuantity], [fldPalletWeight], [fldPalletState], [fldPalletDateTime], [fldOperatorCode], [fldPalletProductCode], [fldPalletBatchNo], [fldPalletUsedBy], [fldPalletBayCode], [fldPalletLocationID], [fldPalletNote], [fldPalletCompleted], [fldPalletProductDescription], [PalletTotalQty], [PalletTotalWgt], [BrandID], [PalletIsStocktake] FROM [Pallet]"

            For Each sp In aspParams
                If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                ' With "@BrandID" = 3 and "@fldPalletState" = 1, the list joins into " WHERE
                ' [BrandID] = @BrandID AND [fldPalletState] = @fldPalletState".
                astrWhere.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
            Next
            If astrWhere.Count > 0 Then
                strSql &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If
            Using cmd As New SqlCommand(strSql, scConnection)
                cmd.CommandTimeout = 30
                cmd.Parameters.AddRange(aspParams)
                Using da As New SqlDataAdapter(cmd)
                    GetDataTable = New clsDtPallet
                    da.Fill(GetDataTable)
                End Using    '   Dim da As SqlDataAdapter...
            End Using    '   Dim cmd As SqlCommand...

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPallet.GetDataTable: Error retrieving data from table ""Pallet"": " & ex.Message, ex)
        End Try
    End Function    '   GetDataTable(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDtPallet

	''' <summary>
	''' Combines the equality filter with a sort. The two parts are appended in the order SQL
	''' requires, WHERE first and ORDER BY second.
	''' </summary>
	Friend Overloads Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
	 ByVal ParamArray aspParams() As SqlParameter) As clsDtPallet
		Try
			Dim strSql As String
			Dim astrWhere As New List(Of String)
			Dim sp As SqlParameter

            strSql = _
             "SELECT [fldPalletID], [fldPalletQuantity], [fldPalletWeight], [fldPalletState], [fldPalletDateTime], [fldOperatorCode], [fldPalletProductCode], [fldPalletBatchNo], [fldPalletUsedBy], [fldPalletBayCode], [fldPalletLocationID], [fldPalletNote], [fldPalletCompleted], [fldPalletProductDescription], [PalletTotalQty], [PalletTotalWgt], [BrandID], [PalletIsStocktake] FROM [Pallet]"

            For Each sp In aspParams
				If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
				astrWhere.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
			Next
			If astrWhere.Count > 0 Then
                strSql &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If
            ' The sort text is tested only after the WHERE list is built, so if a parameter name
            ' lacks "@" and the sort text is also refused, the caller sees the "@" error.
            If Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then Throw New ArgumentException("Invalid sort expression: " & strOrderBy)
            ' With one parameter "@BrandID" and an accepted sort, the SQL ends "... FROM [Pallet]
            ' WHERE [BrandID] = @BrandID ORDER BY " followed by whatever OrderByTerm returns.
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using cmd As New SqlCommand(strSql, scConnection)
                cmd.CommandTimeout = 30
                cmd.Parameters.AddRange(aspParams)
                Using da As New SqlDataAdapter(cmd)
                    GetDataTableSort = New clsDtPallet
                    da.Fill(GetDataTableSort)
                End Using    '   Dim da As SqlDataAdapter...
            End Using    '   Dim cmd As SqlCommand...

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
            Throw New ApplicationException("clsDbPallet.GetDataTable: Error retrieving data from table ""Pallet"": " & ex.Message, ex)
		End Try
	End Function	'	GetDataTableSort(ByVal strOrderBy as String, ByVal scConnection As SqlConnection, ByVal aspParams() As SqlParameter) As clsDtPallet

    Friend Overloads Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, _
     ByVal ParamArray aspParams() As SqlParameter) As clsDtPallet
        Try
            Dim strSql As String
            Dim astrWhere As New List(Of String)
            Dim sp As SqlParameter

            strSql = _
             "SELECT [fldPalletID], [fldPalletQuantity], [fldPalletWeight], [fldPalletState], [fldPalletDateTime], [fldOperatorCode], [fldPalletProductCode], [fldPalletBatchNo], [fldPalletUsedBy], [fldPalletBayCode], [fldPalletLocationID], [fldPalletNote], [fldPalletCompleted], [fldPalletProductDescription], [PalletTotalQty], [PalletTotalWgt], [BrandID], [PalletIsStocktake] FROM [Pallet]"

            For Each sp In aspParams
                If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                If TypeOf sp.Value Is String Then
                    astrWhere.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & sp.ParameterName)
                Else
                    astrWhere.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
                End If
            Next
            If astrWhere.Count > 0 Then
                strSql &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If

            Using cmd As New SqlCommand(strSql, scConnection)
                cmd.CommandTimeout = 30
                cmd.Parameters.AddRange(aspParams)
                Using da As New SqlDataAdapter(cmd)
                    GetDataTableLike = New clsDtPallet
                    ' With no parameters the SQL has no WHERE clause, so this returns the same
                    ' rows as GetDataTable(scConnection).
                    da.Fill(GetDataTableLike)
                End Using    '   Dim da As SqlDataAdapter...
            End Using    '   Dim cmd As SqlCommand...

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPallet.GetDataTable: Error retrieving data from table ""Pallet"": " & ex.Message, ex)
        End Try
    End Function    '   GetDataTableLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDtPallet

    ''' <summary>
    ''' Applies the LIKE filter of GetDataTableLike and then the checked ORDER BY of
    ''' GetDataTableSort, in that order within the SQL string.
    ''' </summary>
    Friend Overloads Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
     ByVal ParamArray aspParams() As SqlParameter) As clsDtPallet
        Try
            Dim strSql As String
            Dim astrWhere As New List(Of String)
            Dim sp As SqlParameter

            strSql = _
             "SELECT [fldPalletID], [fldPalletQuantity], [fldPalletWeight], [fldPalletState], [fldPalletDateTime], [fldOperatorCode], [fldPalletProductCode], [fldPalletBatchNo], [fldPalletUsedBy], [fldPalletBayCode], [fldPalletLocationID], [fldPalletNote], [fldPalletCompleted], [fldPalletProductDescription], [PalletTotalQty], [PalletTotalWgt], [BrandID], [PalletIsStocktake] FROM [Pallet]"

            For Each sp In aspParams
                If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                If TypeOf sp.Value Is String Then
                    astrWhere.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & sp.ParameterName)
                Else
                    astrWhere.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
                End If
            Next
            If astrWhere.Count > 0 Then
                strSql &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If
            ' As in the other sort functions, this test must stay ahead of the concatenation on
            ' the next line, because the sort text becomes part of the SQL itself.
            If Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then Throw New ArgumentException("Invalid sort expression: " & strOrderBy)
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using cmd As New SqlCommand(strSql, scConnection)
                cmd.CommandTimeout = 30
                cmd.Parameters.AddRange(aspParams)
                Using da As New SqlDataAdapter(cmd)
                    GetDataTableLikeSort = New clsDtPallet
                    ' Fill adds the rows in the order the server returns them under that ORDER BY,
                    ' so the table's row order follows the requested sort.
                    da.Fill(GetDataTableLikeSort)
                End Using    '   Dim da As SqlDataAdapter...
            End Using    '   Dim cmd As SqlCommand...

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPallet.GetDataTable: Error retrieving data from table ""Pallet"": " & ex.Message, ex)
        End Try
    End Function    '   GetDataTableLikeSort(ByVal strOrderBy as String, ByVal scConnection As SqlConnection, _
    '                                                      ByVal aspParams() as SqlParameter) As clsDtPallet

#End Region    '   Retrieve multiple records (Function)

End Class	'	clsDbPallet
