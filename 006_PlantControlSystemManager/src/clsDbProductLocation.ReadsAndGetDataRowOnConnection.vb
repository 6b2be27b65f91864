Option Strict Off
Option Explicit On

Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Threading
Imports System.Collections.Generic
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbProductLocation

#Region " Public methods"
	
    ''' <summary>
    ''' Returns a standalone typed table rather than a dataset. The ID filter and the sort are both
    ''' applied by SQL Server.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal lngfldProductLocationID As Long) As clsDbProductLocation.clsDtProductLocation
		'# Retrieves all fields from the ProductLocation table for a particular fldProductLocationID constraint,
		'# and returns the results in a typed clsDtProductLocation datatable.
		'# 
		'# Parameters
		'#	strOrderBy
		'#		The column(s) to sort on
		'# Returns
		'#	A clsDtProductLocation containing the Datatable
		'# #

		Dim strSQL As String

		' The ThreadAbortException handler must stay ahead of the generic one, or an aborted
		' thread would surface as an ApplicationException. Every other failure is rethrown as
		' ApplicationException with the original kept as InnerException.
		Try

			' initialise the SQL string
			strSQL = "SELECT [fldProductLocationID], [fldProductLocationDescription], [fldProductLocationActive]"
			strSQL = strSQL & " " & "FROM [ProductLocation]"
			strSQL = strSQL & " " & "WHERE [fldProductLocationID] = @fldProductLocationID"
			' The sort text goes through CheckedOrderBy before it is pasted after the WHERE
			' clause.
			strSQL = strSQL & " " & "ORDER BY " & CheckedOrderBy(strOrderBy)

			' open the connection
			Using cnData As SqlConnection = New SqlConnection(modGlobals.Connection.PcsConnectionString)
				' The connection is closed by End Using even when Fill throws; the explicit Close
				' below runs only on the success path.
				cnData.Open()

				' create the command object and parameter
				Using cmData As SqlCommand = New SqlCommand(strSQL, cnData)
					' Thirty seconds is the same as the SqlCommand default. It limits how long the
					' command runs, not how long opening the connection takes.
					cmData.CommandTimeout = 30
					With cmData.Parameters
						' AddWithValue takes the SQL type from the .NET type, so the Long is sent
						' as bigint.
						.AddWithValue("@fldProductLocationID", lngfldProductLocationID)
					End With

					' read the data using this command into a new table
					Using daData As SqlDataAdapter = New SqlDataAdapter(cmData)
						GetDataTableSort = New clsDbProductLocation.clsDtProductLocation()
						' The filled table comes back empty, never Nothing, when no row has the
						' ID.
						daData.Fill(GetDataTableSort)
					End Using
				End Using

				' close the connection
				cnData.Close()
			End Using

		Catch ex As ThreadAbortException
			'# Ignore but rethrow ThreadAbortExceptions
			Throw
		Catch ex As Exception
			'# Generic catch all
			Throw New ApplicationException("clsDbProductLocation.GetDataTable: Error retrieving data from table ""ProductLocation"": " & ex.Message, ex)
		Finally
			'# House keeping Code for cleanup
		End Try

	End Function

    ''' <summary>
    ''' Neither filtered nor sorted, so row order is whatever SQL Server returns.
    ''' </summary>
    Friend Shared Function GetDataSet() As clsDsProductLocation
        '# Retrieves all fields from the ProductLocation table and returns
        '# the results in a typed clsDsProductLocation Dataset.
        '# 
        '# Returns
        '#	A clsDsProductLocation containing the Datatable
        '# #

        Dim strSQL As String

        Try

            ' initialise the SQL string
            strSQL = "SELECT [fldProductLocationID], [fldProductLocationDescription], [fldProductLocationActive]"
            strSQL = strSQL & " " & "FROM [ProductLocation]"

            ' open the connection
            Using cnData As SqlConnection = New SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnData.Open()

                ' create the command object and parameter
                Using cmData As SqlCommand = New SqlCommand(strSQL, cnData)
                    cmData.CommandTimeout = 30


                    ' read the data using this command into a new table
                    Using daData As SqlDataAdapter = New SqlDataAdapter(cmData)
                        GetDataSet = New clsDsProductLocation()
                        ' Fill puts the result into the table named "ProductLocation". If the
                        ' typed dataset has a table by that name, the rows land in it; otherwise
                        ' Fill adds a new plain DataTable with that name. An empty result still
                        ' returns the dataset, never Nothing.
                        daData.Fill(GetDataSet, "ProductLocation")
                    End Using
                End Using

                ' close the connection
                cnData.Close()
            End Using

        Catch ex As ThreadAbortException
            '# Ignore but rethrow ThreadAbortExceptions
            Throw
        Catch ex As Exception
            '# Generic catch all
            Throw New ApplicationException("clsDbProductLocation.GetDataSet: Error retrieving data from table ""ProductLocation"": " & ex.Message, ex)
        Finally
            '# House keeping Code for cleanup
        End Try

    End Function

    ''' <summary>
    ''' Same query as GetDataSet() with an ORDER BY taken from strOrderBy.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsDsProductLocation
        '# Retrieves all fields from the ProductLocation table and returns
        '# the results in a typed clsDsProductLocation Dataset.
        '# 
        '# Returns
        '#	A clsDsProductLocation containing the Datatable
        '# #

        Dim strSQL As String

        Try

            ' initialise the SQL string
            strSQL = "SELECT [fldProductLocationID], [fldProductLocationDescription], [fldProductLocationActive]"
            strSQL = strSQL & " " & "FROM [ProductLocation]"
            strSQL = strSQL & " " & "ORDER BY " & CheckedOrderBy(strOrderBy)

            ' open the connection
            Using cnData As SqlConnection = New SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnData.Open()

                ' create the command object and parameter
                Using cmData As SqlCommand = New SqlCommand(strSQL, cnData)
                    cmData.CommandTimeout = 30


                    ' read the data using this command into a new table
                    Using daData As SqlDataAdapter = New SqlDataAdapter(cmData)
                        GetDataSetSort = New clsDsProductLocation()
                        daData.Fill(GetDataSetSort, "ProductLocation")
                    End Using
                End Using

                ' close the connection
                cnData.Close()
            End Using

        Catch ex As ThreadAbortException
            '# Ignore but rethrow ThreadAbortExceptions
            Throw
        Catch ex As Exception
            '# Generic catch all
            Throw New ApplicationException("clsDbProductLocation.GetDataSet: Error retrieving data from table ""ProductLocation"": " & ex.Message, ex)
        Finally
            '# House keeping Code for cleanup
        End Try

    End Function

    ''' <summary>
    ''' A call with no arguments resolves to the parameterless GetDataSet rather than this overload,
    ''' because VB prefers the non-ParamArray form.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal ParamArray aspParams() As SqlParameter) As clsDsProductLocation
        '# Retrieves selected fields from the ProductLocation table for the supplied set
        '# of parameterized fields and returns the results in a typed clsDsProductLocation Dataset.
        '# 
        '# Parameters
        '#	aspParams
        '#		Array of System.Data.SqlClient.SqlParameter objects.
        '# Returns
        '#	A clsDsProductLocation containing the Datatable
        '# #

        Dim strCol As String
        Dim colCriteria As New List(Of String)
        Dim strSQL As String
        Dim spParam As SqlParameter

        Try

            ' initialise the SQL string
            strSQL = "SELECT [fldProductLocationID], [fldProductLocationDescription], [fldProductLocationActive]"
            strSQL = strSQL & " " & "FROM [ProductLocation]"

            For Each spParam In aspParams
                ' The parameter name is used twice, once as the column name and once as the
                ' placeholder in the query text. Without a leading '@' the placeholder would not
                ' be a SQL variable. The ApplicationException raised here is caught by the generic
                ' handler below and wrapped again.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The column name is the parameter name with '@' stripped, so every name must
                ' match a ProductLocation column exactly. For example, "@fldProductLocationActive"
                ' gives "[fldProductLocationActive] = @fldProductLocationActive". Trim strips '@'
                ' from both ends of the name.
                strCol = "[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName
                colCriteria.Add(strCol)
            Next
                    ' With no parameters there is no WHERE clause and every row comes back.
                    ' Conditions are always combined with AND, so two parameters give "WHERE [a] =
                    ' @a AND [b] = @b".
                    If colCriteria.Count > 0 Then
                        strSQL &= " " & "WHERE " & Join(colCriteria.ToArray, " AND ")
                    End If
                    ' open the connection
                    Using cnData As SqlConnection = New SqlConnection(modGlobals.Connection.PcsConnectionString)
                        cnData.Open()

                        ' create the command object and parameters
                        Using cmData As SqlCommand = New SqlCommand(strSQL, cnData)
                            cmData.CommandTimeout = 30
                            ' The caller's SqlParameter objects are attached to this command as
                            ' they are. A SqlParameter can belong to only one parameter
                            ' collection, so each call needs parameter objects that have not
                            ' already been added to another command.
                            cmData.Parameters.AddRange(aspParams)

                            ' read the data using this command into a new table
                            Using daData As SqlDataAdapter = New SqlDataAdapter(cmData)
                                GetDataSet = New clsDsProductLocation()
                                daData.Fill(GetDataSet, "ProductLocation")
                            End Using
                        End Using

                        ' close the connection
                        cnData.Close()
                    End Using

                Catch ex As ThreadAbortException
                    '# Ignore but rethrow ThreadAbortExceptions
                    Throw
                Catch ex As Exception
                    '# Generic catch all
                    Throw New ApplicationException("clsDbProductLocation.GetDataSet: Error retrieving data from table ""ProductLocation"": " & ex.Message, ex)
                Finally
                    '# House keeping Code for cleanup
                End Try

            End Function

    ''' <summary>
    ''' Same parameter rules as GetDataSet(ParamArray), and the sort is applied after all
    ''' conditions.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDsProductLocation
		'# Retrieves selected fields from the ProductLocation table for the supplied set
		'# of parameterized fields and returns the results in a typed clsDsProductLocation Dataset.
		'# 
		'# Parameters
		'#	aspParams
		'#		Array of System.Data.SqlClient.SqlParameter objects.
		'# Returns
		'#	A clsDsProductLocation containing the Datatable
		'# #

		Dim strCol As String
        Dim colCriteria As New List(Of String)
		Dim strSQL As String
		Dim spParam As SqlParameter

        Try

			' initialise the SQL string
			strSQL = "SELECT [fldProductLocationID], [fldProductLocationDescription], [fldProductLocationActive]"
			strSQL = strSQL & " " & "FROM [ProductLocation]"

            ' Each name must start with '@', and once stripped of '@' it must match a
            ' ProductLocation column, as in GetDataSet(ParamArray).
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                strCol = "[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName
                colCriteria.Add(strCol)
            Next
                    If colCriteria.Count > 0 Then
                        strSQL &= " " & "WHERE " & Join(colCriteria.ToArray, " AND ")
                    End If
                    ' The WHERE clause must be in place before ORDER BY is appended; SQL Server
                    ' rejects the clauses in the reverse order.
                    strSQL = strSQL & " " & "ORDER BY " & CheckedOrderBy(strOrderBy)

                    ' open the connection
                    Using cnData As SqlConnection = New SqlConnection(modGlobals.Connection.PcsConnectionString)
                        cnData.Open()

                        ' create the command object and parameters
                        Using cmData As SqlCommand = New SqlCommand(strSQL, cnData)
                            cmData.CommandTimeout = 30
                            ' Parameter objects already attached to another command cannot be
                            ' added here.
                            cmData.Parameters.AddRange(aspParams)

                            ' read the data using this command into a new table
                            Using daData As SqlDataAdapter = New SqlDataAdapter(cmData)
                                GetDataSetSort = New clsDsProductLocation()
                                daData.Fill(GetDataSetSort, "ProductLocation")
                            End Using
                        End Using

                        ' close the connection
                        cnData.Close()
                    End Using

                Catch ex As ThreadAbortException
                    '# Ignore but rethrow ThreadAbortExceptions
                    Throw
                Catch ex As Exception
                    '# Generic catch all
                    Throw New ApplicationException("clsDbProductLocation.GetDataSet: Error retrieving data from table ""ProductLocation"": " & ex.Message, ex)
                Finally
                    '# House keeping Code for cleanup
                End Try

            End Function

    ''' <summary>
    ''' Each String-valued parameter becomes a LIKE condition and every other value becomes =. All
    ''' conditions are joined with AND.
    ''' </summary>
    Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams() As SqlParameter) As clsDsProductLocation
        '# Retrieves selected fields from the ProductLocation table for the supplied set
        '# of parameterized fields and returns the results in a typed clsDsProductLocation Dataset.
        '# 
        '# Parameters
        '#	aspParams
        '#		Array of System.Data.SqlClient.SqlParameter objects.
        '# Returns
        '#	A clsDsProductLocation containing the Datatable
        '# #

        Dim strCol As String
        Dim colCriteria As New List(Of String)
        Dim strSQL As String
        Dim spParam As SqlParameter

        Try

            ' initialise the SQL string
            strSQL = "SELECT [fldProductLocationID], [fldProductLocationDescription], [fldProductLocationActive]"
            strSQL = strSQL & " " & "FROM [ProductLocation]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' LIKE or = is chosen from the runtime type of Value, not from the parameter's
                ' SqlDbType. String values are treated as patterns, so the caller supplies the
                ' wildcards: a value of "A%" matches every entry starting with A. In SQL Server
                ' LIKE, %, _ and [ ] are wildcard characters. A string without them matches much
                ' like =.
                If TypeOf spParam.Value Is String Then
                    strCol = "[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName
                Else
                    ' Any non-String value gets =, including DBNull.Value. Under SQL Server's
                    ' default ANSI_NULLS setting, = NULL matches no row.
                    strCol = "[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName
                End If
                colCriteria.Add(strCol)
            Next
            If colCriteria.Count > 0 Then
                strSQL &= " " & "WHERE " & Join(colCriteria.ToArray, " AND ")
            End If

            ' open the connection
            Using cnData As SqlConnection = New SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnData.Open()

                ' create the command object and parameters
                Using cmData As SqlCommand = New SqlCommand(strSQL, cnData)
                    cmData.CommandTimeout = 30
                    cmData.Parameters.AddRange(aspParams)

                    ' read the data using this command into a new table
                    Using daData As SqlDataAdapter = New SqlDataAdapter(cmData)
                        GetDataSetLike = New clsDsProductLocation()
                        daData.Fill(GetDataSetLike, "ProductLocation")
                    End Using
                End Using

                ' close the connection
                cnData.Close()
            End Using

        Catch ex As ThreadAbortException
            '# Ignore but rethrow ThreadAbortExceptions
            Throw
        Catch ex As Exception
            '# Generic catch all
            Throw New ApplicationException("clsDbProductLocation.GetDataSet: Error retrieving data from table ""ProductLocation"": " & ex.Message, ex)
        Finally
            '# House keeping Code for cleanup
        End Try

    End Function

    ''' <summary>
    ''' Same matching rules as GetDataSetLike, then sorted by the checked strOrderBy.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDsProductLocation
        '# Retrieves selected fields from the ProductLocation table for the supplied set
        '# of parameterized fields and returns the results in a typed clsDsProductLocation Dataset.
        '# 
        '# Parameters
        '#	aspParams
        '#		Array of System.Data.SqlClient.SqlParameter objects.
        '# Returns
        '#	A clsDsProductLocation containing the Datatable
        '# #

        Dim strCol As String
        Dim colCriteria As New List(Of String)
        Dim strSQL As String
        Dim spParam As SqlParameter

        Try

            ' initialise the SQL string
            strSQL = "SELECT [fldProductLocationID], [fldProductLocationDescription], [fldProductLocationActive]"
            strSQL = strSQL & " " & "FROM [ProductLocation]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    strCol = "[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName
                Else
                    strCol = "[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName
                End If
                colCriteria.Add(strCol)
            Next
            If colCriteria.Count > 0 Then
                strSQL &= " " & "WHERE " & Join(colCriteria.ToArray, " AND ")
            End If
            ' ORDER BY has to follow the WHERE clause, so it is appended last.
            strSQL = strSQL & " " & "ORDER BY " & CheckedOrderBy(strOrderBy)

            ' open the connection
            Using cnData As SqlConnection = New SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnData.Open()

                ' create the command object and parameters
                Using cmData As SqlCommand = New SqlCommand(strSQL, cnData)
                    cmData.CommandTimeout = 30
                    cmData.Parameters.AddRange(aspParams)

                    ' read the data using this command into a new table
                    Using daData As SqlDataAdapter = New SqlDataAdapter(cmData)
                        GetDataSetLikeSort = New clsDsProductLocation()
                        daData.Fill(GetDataSetLikeSort, "ProductLocation")
                    End Using
                End Using

                ' close the connection
                cnData.Close()
            End Using

        Catch ex As ThreadAbortException
            '# Ignore but rethrow ThreadAbortExceptions
            Throw
        Catch ex As Exception
            '# Generic catch all
            Throw New ApplicationException("clsDbProductLocation.GetDataSet: Error retrieving data from table ""ProductLocation"": " & ex.Message, ex)
        Finally
            '# House keeping Code for cleanup
        End Try
    End Function

    ''' <summary>
    ''' Returns an empty dataset, not Nothing, when no row has the ID.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal lngfldProductLocationID As Long) As clsDsProductLocation
        '# Retrieves all fields from the ProductLocation table for a particular fldProductLocationID constraint,
        '# and returns the results in a typed clsDsProductLocation Dataset.
        '# 
        '# Parameters
        '#	lngfldProductLocationID
        '#		The ID of the record to retrieve
        '# Returns
        '#	A clsDsProductLocation containing the Datatable
        '# #

        Dim strSQL As String

        Try

            ' initialise the SQL string
            strSQL = "SELECT [fldProductLocationID], [fldProductLocationDescription], [fldProductLocationActive]"
            strSQL = strSQL & " " & "FROM [ProductLocation]"
            strSQL = strSQL & " " & "WHERE [fldProductLocationID] = @fldProductLocationID"

            ' open the connection
            Using cnData As SqlConnection = New SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnData.Open()

                ' create the command object and parameter
                Using cmData As SqlCommand = New SqlCommand(strSQL, cnData)
                    cmData.CommandTimeout = 30
                    With cmData.Parameters
                        .AddWithValue("@fldProductLocationID", lngfldProductLocationID)
                    End With

                    ' read the data using this command into a new table
                    Using daData As SqlDataAdapter = New SqlDataAdapter(cmData)
                        GetDataSet = New clsDsProductLocation()
                        daData.Fill(GetDataSet, "ProductLocation")
                    End Using
                End Using

                ' close the connection
                cnData.Close()
            End Using

        Catch ex As ThreadAbortException
            '# Ignore but rethrow ThreadAbortExceptions
            Throw
        Catch ex As Exception
            '# Generic catch all
            Throw New ApplicationException("clsDbProductLocation.GetDataSet: Error retrieving data from table ""ProductLocation"": " & ex.Message, ex)
        Finally
            '# House keeping Code for cleanup
        End Try

    End Function

    ''' <summary>
    ''' Filters on the ID, then sorts by the checked strOrderBy.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal lngfldProductLocationID As Long) As clsDsProductLocation
        '# Retrieves all fields from the ProductLocation table for a particular fldProductLocationID constraint,
        '# and returns the results in a typed clsDsProductLocation Dataset.
        '# 
        '# Parameters
        '#	strOrderBy
        '#		The column(s) to sort on
        '# Returns
        '#	A clsDsProductLocation containing the Datatable
        '# #

        Dim strSQL As String

        Try

            ' initialise the SQL string
            strSQL = "SELECT [fldProductLocationID], [fldProductLocationDescription], [fldProductLocationActive]"
            strSQL = strSQL & " " & "FROM [ProductLocation]"
            strSQL = strSQL & " " & "WHERE [fldProductLocationID] = @fldProductLocationID"
            strSQL = strSQL & " " & "ORDER BY " & CheckedOrderBy(strOrderBy)

            ' open the connection
            Using cnData As SqlConnection = New SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnData.Open()

                ' create the command object and parameter
                Using cmData As SqlCommand = New SqlCommand(strSQL, cnData)
                    cmData.CommandTimeout = 30
                    With cmData.Parameters
                        .AddWithValue("@fldProductLocationID", lngfldProductLocationID)
                    End With

                    ' read the data using this command into a new table
                    Using daData As SqlDataAdapter = New SqlDataAdapter(cmData)
                        GetDataSetSort = New clsDsProductLocation()
                        daData.Fill(GetDataSetSort, "ProductLocation")
                    End Using
                End Using

                ' close the connection
                cnData.Close()
            End Using

        Catch ex As ThreadAbortException
            '# Ignore but rethrow ThreadAbortExceptions
            Throw
        Catch ex As Exception
            '# Generic catch all
            Throw New ApplicationException("clsDbProductLocation.GetDataSet: Error retrieving data from table ""ProductLocation"": " & ex.Message, ex)
        Finally
            '# House keeping Code for cleanup
        End Try

    End Function
    ''' <summary>
    ''' Runs the same query as GetDataSet(Long); only the wording of the error message differs.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal lngfldProductLocationID As Long) As clsDsProductLocation
		'# Retrieves all fields from the ProductLocation table for a particular fldProductLocationID constraint,
		'# and returns the results in a typed clsDsProductLocation Dataset.
		'# 
		'# Parameters
		'#	lngfldProductLocationID
		'#		The ID of the record to retrieve
		'# Returns
		'#	A clsDsProductLocation containing the Datatable
		'# #

		Dim strSQL As String

		Try

			' initialise the SQL string
			strSQL = "SELECT [fldProductLocationID], [fldProductLocationDescription], [fldProductLocationActive]"
			strSQL = strSQL & " " & "FROM [ProductLocation]"
			strSQL = strSQL & " " & "WHERE [fldProductLocationID] = @fldProductLocationID"

			' open the connection
			Using cnData As SqlConnection = New SqlConnection(modGlobals.Connection.PcsConnectionString)
				cnData.Open()

				' create the command object and parameter
				Using cmData As SqlCommand = New SqlCommand(strSQL, cnData)
					cmData.CommandTimeout = 30
					With cmData.Parameters
						.AddWithValue("@fldProductLocationID", lngfldProductLocationID)
					End With

					' read the data using this command into a new table
					Using daData As SqlDataAdapter = New SqlDataAdapter(cmData)
						GetRecord = New clsDsProductLocation()
						daData.Fill(GetRecord, "ProductLocation")
					End Using
				End Using

				' close the connection
				cnData.Close()
			End Using

		Catch ex As ThreadAbortException
			'# Ignore but rethrow ThreadAbortExceptions
			Throw
		Catch ex As Exception
			'# Generic catch all
			Throw New ApplicationException("clsDbProductLocation.GetRecord: Error retrieving data from table ""ProductLocation"": " & ex.Message, ex)
		Finally
			'# House keeping Code for cleanup
		End Try

	End Function

    ''' <summary>
    ''' This overload has no parameterless sibling, so calling GetRecord with no arguments lands
    ''' here with an empty array. The query then has no WHERE clause and returns every row.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal ParamArray aspParams() As SqlParameter) As clsDsProductLocation
		'# Retrieves selected fields from the ProductLocation table for the supplied set
		'# of parameterized fields and returns the results in a typed clsDsProductLocation Dataset.
		'# 
		'# Parameters
		'#	aspParams
		'#		Array of System.Data.SqlClient.SqlParameter objects.
		'# Returns
		'#	A clsDsProductLocation containing the Datatable
		'# #

		Dim strCol As String
        Dim colCriteria As New List(Of String)
		Dim strSQL As String
		Dim spParam As SqlParameter

        Try

			' initialise the SQL string
			strSQL = "SELECT [fldProductLocationID], [fldProductLocationDescription], [fldProductLocationActive]"
			strSQL = strSQL & " " & "FROM [ProductLocation]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                strCol = "[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName
                colCriteria.Add(strCol)
            Next
                    If colCriteria.Count > 0 Then
                        strSQL &= " " & "WHERE " & Join(colCriteria.ToArray, " AND ")
                    End If
                    ' open the connection
                    Using cnData As SqlConnection = New SqlConnection(modGlobals.Connection.PcsConnectionString)
                        cnData.Open()

                        ' create the command object and parameters
                        Using cmData As SqlCommand = New SqlCommand(strSQL, cnData)
                            cmData.CommandTimeout = 30
                            cmData.Parameters.AddRange(aspParams)

                            ' read the data using this command into a new table
                            Using daData As SqlDataAdapter = New SqlDataAdapter(cmData)
                                GetRecord = New clsDsProductLocation()
                                daData.Fill(GetRecord, "ProductLocation")
                            End Using
                        End Using

                        ' close the connection
                        cnData.Close()
                    End Using

                Catch ex As ThreadAbortException
                    '# Ignore but rethrow ThreadAbortExceptions
                    Throw
                Catch ex As Exception
                    '# Generic catch all
                    Throw New ApplicationException("clsDbProductLocation.GetRecord: Error retrieving data from table ""ProductLocation"": " & ex.Message, ex)
                Finally
                    '# House keeping Code for cleanup
                End Try

            End Function

    ''' <summary>
    ''' Same LIKE-or-equals rules as GetDataSetLike. With no arguments it returns every row.
    ''' </summary>
    Friend Shared Function GetRecordLike(ByVal ParamArray aspParams() As SqlParameter) As clsDsProductLocation
        '# Retrieves selected fields from the ProductLocation table for the supplied set
        '# of parameterized fields and returns the results in a typed clsDsProductLocation Dataset.
        '# 
        '# Parameters
        '#	aspParams
        '#		Array of System.Data.SqlClient.SqlParameter objects.
        '# Returns
        '#	A clsDsProductLocation containing the Datatable
        '# #

        Dim strCol As String
        Dim colCriteria As New List(Of String)
        Dim strSQL As String
        Dim spParam As SqlParameter

        Try

            ' initialise the SQL string
            strSQL = "SELECT [fldProductLocationID], [fldProductLocationDescription], [fldProductLocationActive]"
            strSQL = strSQL & " " & "FROM [ProductLocation]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    strCol = "[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName
                Else
                    strCol = "[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName
                End If
                colCriteria.Add(strCol)
            Next
            If colCriteria.Count > 0 Then
                strSQL &= " " & "WHERE " & Join(colCriteria.ToArray, " AND ")
            End If
            ' open the connection
            Using cnData As SqlConnection = New SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnData.Open()

                ' create the command object and parameters
                Using cmData As SqlCommand = New SqlCommand(strSQL, cnData)
                    cmData.CommandTimeout = 30
                    cmData.Parameters.AddRange(aspParams)

                    ' read the data using this command into a new table
                    Using daData As SqlDataAdapter = New SqlDataAdapter(cmData)
                        GetRecordLike = New clsDsProductLocation()
                        daData.Fill(GetRecordLike, "ProductLocation")
                    End Using
                End Using

                ' close the connection
                cnData.Close()
            End Using

        Catch ex As ThreadAbortException
            '# Ignore but rethrow ThreadAbortExceptions
            Throw
        Catch ex As Exception
            '# Generic catch all
            Throw New ApplicationException("clsDbProductLocation.GetRecord: Error retrieving data from table ""ProductLocation"": " & ex.Message, ex)
        Finally
            '# House keeping Code for cleanup
        End Try

    End Function
#End Region

#Region " Public methods returning typed DataTable Row"

    ''' <summary>
    ''' Runs on the caller's connection and never opens or closes it here. SqlDataAdapter.Fill opens
    ''' a closed connection for the call and closes it again, but leaves an already open one open.
    ''' With no WHERE and no ORDER BY, which row comes first is not fixed.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection) As clsDbProductLocation.clsDrProductLocation
        '# Retrieves all fields from the ProductLocation table.
        '# 
        '# Returns
        '#	Populated datarow (if successful) or NULL (otherwise)
        '# #

        Dim strSQL As String
        Dim drData As clsDbProductLocation.clsDrProductLocation = Nothing

        Try

            ' initialise the SQL string
            strSQL = "SELECT [fldProductLocationID], [fldProductLocationDescription], [fldProductLocationActive]"
            strSQL = strSQL & " " & "FROM [ProductLocation]"

            ' create the command object and parameters
            Using cmData As SqlCommand = New SqlCommand(strSQL, scConnection)
                cmData.CommandTimeout = 30

                ' read the data using this command into a new table
                Using daData As SqlDataAdapter = New SqlDataAdapter(cmData)
                    Using dtData As clsDbProductLocation.clsDtProductLocation = New clsDbProductLocation.clsDtProductLocation()
                        daData.Fill(dtData)
                        ' Only the first row is kept. An empty result leaves drData as Nothing,
                        ' and the caller has to check for that.
                        If dtData.Rows.Count > 0 Then drData = CType(dtData.Rows(0), clsDbProductLocation.clsDrProductLocation)
                    End Using
                End Using
            End Using

        Catch ex As ThreadAbortException
            '# Ignore but rethrow ThreadAbortExceptions
            Throw
        Catch ex As Exception
            '# Generic catch all
            Throw New ApplicationException("clsDbProductLocation.GetDataRow: Error retrieving data from table ""ProductLocation"": " & ex.Message, ex)
        Finally
            '# House keeping Code for cleanup
        End Try

        ' This line is reached only when the Try completed, because every failure is rethrown.
        ' Nothing here means the query returned no rows.
        GetDataRow = drData

    End Function

    ''' <summary>
    ''' Same parameter naming and AND-joining rules as GetDataSet(ParamArray), but it runs on the
    ''' caller's connection and returns only the first row, or Nothing. Without ORDER BY, which
    ''' matching row counts as first is not fixed.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDbProductLocation.clsDrProductLocation
        '# Retrieves selected fields from the ProductLocation table for the supplied set
        '# of parameterized fields and returns the first row as a typed clsDrProductLocation.
        '# 
        '# Parameters
        '#	aspParams
        '#		Array of System.Data.SqlClient.SqlParameter objects.
        '# Returns
        '#	Populated datarow (if successful) or NULL (otherwise)
        '# #

        Dim strCol As String
        Dim colCriteria As New List(Of String)
        Dim strSQL As String
        Dim spParam As SqlParameter
        Dim drData As clsDbProductLocation.clsDrProductLocation = Nothing

        Try

            ' initialise the SQL string
            strSQL = "SELECT [fldProductLocationID], [fldProductLocationDescription], [fldProductLocationActive]"
            strSQL = strSQL & " " & "FROM [ProductLocation]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                strCol = "[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName
                colCriteria.Add(strCol)
            Next
            If colCriteria.Count > 0 Then
                strSQL &= " " & "WHERE " & Join(colCriteria.ToArray, " AND ")
            End If
            ' create the command object and parameters
            Using cmData As SqlCommand = New SqlCommand(strSQL, scConnection)
                cmData.CommandTimeout = 30
                cmData.Parameters.AddRange(aspParams)

                ' read the data using this command into a new table
                Using daData As SqlDataAdapter = New SqlDataAdapter(cmData)
                    Using dtData As clsDbProductLocation.clsDtProductLocation = New clsDbProductLocation.clsDtProductLocation()
                        daData.Fill(dtData)
                        If dtData.Rows.Count > 0 Then drData = CType(dtData.Rows(0), clsDbProductLocation.clsDrProductLocation)
                    End Using
                End Using
            End Using

        Catch ex As ThreadAbortException
            '# Ignore but rethrow ThreadAbortExceptions
            Throw
        Catch ex As Exception
            '# Generic catch all
            Throw New ApplicationException("clsDbProductLocation.GetDataRow: Error retrieving data from table ""ProductLocation"": " & ex.Message, ex)
        Finally
            '# House keeping Code for cleanup
        End Try

        GetDataRow = drData

    End Function

    ''' <summary>
    ''' String values match with LIKE and all others with =, as in GetDataSetLike. Only the first
    ''' matching row is returned, or Nothing when nothing matches.
    ''' </summary>
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDbProductLocation.clsDrProductLocation
        '# Retrieves selected fields from the ProductLocation table for the supplied set
        '# of parameterized fields and returns the first row as a typed clsDrProductLocation.
        '# 
        '# Parameters
        '#	aspParams
        '#		Array of System.Data.SqlClient.SqlParameter objects.
        '# Returns
        '#	Populated datarow (if successful) or NULL (otherwise)
        '# #

        Dim strCol As String
        Dim colCriteria As New List(Of String)
        Dim strSQL As String
        Dim spParam As SqlParameter
        Dim drData As clsDbProductLocation.clsDrProductLocation = Nothing

        Try

            ' initialise the SQL string
            strSQL = "SELECT [fldProductLocationID], [fldProductLocationDescription], [fldProductLocationActive]"
            strSQL = strSQL & " " & "FROM [ProductLocation]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    strCol = "[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName
                Else
                    strCol = "[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName
                End If
                colCriteria.Add(strCol)
            Next
            If colCriteria.Count > 0 Then
                strSQL &= " " & "WHERE " & Join(colCriteria.ToArray, " AND ")
            End If
            ' create the command object and parameters
            Using cmData As SqlCommand = New SqlCommand(strSQL, scConnection)
                cmData.CommandTimeout = 30
                cmData.Parameters.AddRange(aspParams)

                ' read the data using this command into a new table
                Using daData As SqlDataAdapter = New SqlDataAdapter(cmData)
                    Using dtData As clsDbProductLocation.clsDtProductLocation = New clsDbProductLocation.clsDtProductLocation()
                        daData.Fill(dtData)
                        If dtData.Rows.Count > 0 Then drData = CType(dtData.Rows(0), clsDbProductLocation.clsDrProductLocation)
                    End Using
                End Using
            End Using

        Catch ex As ThreadAbortException
            '# Ignore but rethrow ThreadAbortExceptions
            Throw
        Catch ex As Exception
            '# Generic catch all
            Throw New ApplicationException("clsDbProductLocation.GetDataRow: Error retrieving data from table ""ProductLocation"": " & ex.Message, ex)
        Finally
            '# House keeping Code for cleanup
        End Try

        GetDataRowLike = drData

    End Function


    ''' <summary>
    ''' Returns Nothing when no row has this ID. The connection is used as the caller passes it;
    ''' Fill opens and closes it only if it arrives closed.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal lngfldProductLocationID As Long) As clsDbProductLocation.clsDrProductLocation
        '# Retrieves all fields from the ProductLocation table for a particular fldProductLocationID constraint,
        '# and returns the first row as a typed clsDrProductLocation.
        '# 
        '# Parameters
        '#	lngfldProductLocationID
        '#		The ID of the record to retrieve
        '# Returns
        '#	Populated datarow (if successful) or NULL (otherwise)
        '# #

        Dim strSQL As String
        Dim drData As clsDbProductLocation.clsDrProductLocation = Nothing

        Try

            ' initialise the SQL string
            strSQL = "SELECT [fldProductLocationID], [fldProductLocationDescription], [fldProductLocationActive]"
            strSQL = strSQL & " " & "FROM [ProductLocation]"
            strSQL = strSQL & " " & "WHERE [fldProductLocationID] = @fldProductLocationID"

            ' create the command object and parameter
            Using cmData As SqlCommand = New SqlCommand(strSQL, scConnection)
                cmData.CommandTimeout = 30
                With cmData.Parameters
                    .AddWithValue("@fldProductLocationID", lngfldProductLocationID)
                End With

                ' read the data using this command into a new table
                Using daData As SqlDataAdapter = New SqlDataAdapter(cmData)
                    Using dtData As clsDbProductLocation.clsDtProductLocation = New clsDbProductLocation.clsDtProductLocation()
                        daData.Fill(dtData)
                        If dtData.Rows.Count > 0 Then drData = CType(dtData.Rows(0), clsDbProductLocation.clsDrProductLocation)
                    End Using
                End Using
            End Using

        Catch ex As ThreadAbortException
            '# Ignore but rethrow ThreadAbortExceptions
            Throw
        Catch ex As Exception
            '# Generic catch all
            Throw New ApplicationException("clsDbProductLocation.GetDataRow: Error retrieving data from table ""ProductLocation"": " & ex.Message, ex)
        Finally
            '# House keeping Code for cleanup
        End Try

        GetDataRow = drData

    End Function

#End Region

#Region " Private methods"

#End Region

End Class
