Partial Friend NotInheritable Class clsDbKillDamage

	''' <summary>
	''' Each comma-separated ORDER BY term must be one of three things: a column ordinal, a bare
	''' name, or a bracketed name. Names may be joined into a dotted chain, and the term may end
	''' with ASC or DESC in any letter case. Inside brackets "]]" stands for one "]". For example
	''' "[fldKillDamageDescription] desc" and "2" pass, but "LEN(fldKillDamageDescription)" fails
	''' because parentheses are not in the pattern.
	''' </summary>
	Private Shared ReadOnly rxOrderByTerm As New System.Text.RegularExpressions.Regex( _
		"^\s*(?:\d+|(?:\[(?:[^\]]|\]\])+\]|[A-Za-z_][A-Za-z0-9_@#$]*)(?:\s*\.\s*(?:\[(?:[^\]]|\]\])+\]|[A-Za-z_][A-Za-z0-9_@#$]*))*)(?:\s+(?:ASC|DESC))?\s*$", _
		System.Text.RegularExpressions.RegexOptions.IgnoreCase)

	''' <summary>
	''' Throws ApplicationException for Nothing or for any term that fails the pattern. An empty
	''' string or a trailing comma leaves an empty term, which the pattern rejects, so "" and
	''' "fldKillDamageID," both throw.
	''' </summary>
	Private Shared Sub ValidateOrderBy(ByVal strOrderBy As String)
		If strOrderBy Is Nothing Then Throw New ApplicationException("ORDER BY clause missing.")
		' The split is on every comma, so a bracketed name that itself contains a comma is cut in
		' two and rejected.
		For Each strTerm As String In strOrderBy.Split(","c)
			' The message quotes the whole clause, not only the term that failed.
			If Not rxOrderByTerm.IsMatch(strTerm) Then Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
		Next
	End Sub

#Region " GetDataTable "

	''' -------------------------------------------------------------------------------------
	''' <summary>
	''' Fills and returns a Data Table object filled with records
	''' </summary>
	''' <param name="scConnection">Ms Sql Connection Object containing connection to the database</param>
	''' <returns>Data Table of records from table "KillDamage"</returns>
	''' -------------------------------------------------------------------------------------
	Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection) As clsDtKillDamage
		Try
			Dim strSql As String
			strSql = "SELECT [fldKillDamageID], [fldKillDamageDescription], [fldKillDamageActive] FROM [KillDamage]"
			Using sqlCmd As New SqlClient.SqlCommand(strSql, scConnection)
				' A query running longer than 30 seconds ends with a SqlException, which the catch
				' below wraps.
				sqlCmd.CommandTimeout = 30
				Using sqlDataAdapter As New SqlClient.SqlDataAdapter(sqlCmd)
					Dim dt As New clsDtKillDamage()
					' Fill opens a closed connection and closes it again afterwards, but leaves an
					' already open connection open. A query that matches nothing yields an empty
					' table, not Nothing.
					sqlDataAdapter.Fill(dt)
					' Returning inside the Using blocks disposes the adapter and the command. The
					' filled table does not depend on either and stays usable.
					Return dt
				End Using ' sqlDataAdapter
			End Using ' sqlCmd
		Catch tex As Threading.ThreadAbortException
			' A thread abort is rethrown unchanged so it is not hidden inside an
			' ApplicationException.
			Throw
		Catch ex As Exception
			' Every other failure, such as a closed server, a timeout or an unknown column, is
			' wrapped with the method name, and the original is kept as InnerException.
			Throw New ApplicationException("clsDbKillDamage.GetDataTable: Error retrieving data from table ""KillDamage"": " & ex.Message, ex)
		End Try
	End Function

    ''' -------------------------------------------------------------------------------------
    ''' <summary>
    ''' Fills and returns a Data Table object filled with records
    ''' </summary>
    ''' <param name="strOrderBy">String that specifies multiple order by constraints using a fully qualified name this field only</param>
    ''' <param name="scConnection">Ms Sql Connection Object containing connection to the database</param>
    ''' <returns>Data Table of records from table "KillDamage"</returns>
    ''' -------------------------------------------------------------------------------------
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection) As clsDtKillDamage
        Try
            ' This check runs inside the Try, so its ApplicationException is caught below and
            ' wrapped again with the retrieval message. The invalid-clause text survives in
            ' InnerException. No SQL is sent when the check fails.
            ValidateOrderBy(strOrderBy)
            Dim strSql As String
            ' The sort text is joined into the statement as written, not passed as a parameter, so
            ' it reaches the server exactly as ValidateOrderBy accepted it.
            strSql = "SELECT [fldKillDamageID], [fldKillDamageDescription], [fldKillDamageActive] FROM [KillDamage] ORDER BY " & strOrderBy
            Using sqlCmd As New SqlClient.SqlCommand(strSql, scConnection)
                sqlCmd.CommandTimeout = 30
                Using sqlDataAdapter As New SqlClient.SqlDataAdapter(sqlCmd)
                    Dim dt As New clsDtKillDamage()
                    sqlDataAdapter.Fill(dt)
                    Return dt
                End Using ' sqlDataAdapter
            End Using ' sqlCmd
        Catch tex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbKillDamage.GetDataTable: Error retrieving data from table ""KillDamage"": " & ex.Message, ex)
        End Try
    End Function

	''' -------------------------------------------------------------------------------------
	''' <summary>
	''' Fills and returns a Data Table object filled with records
	''' </summary>
	''' <param name="scConnection">Ms Sql Connection Object containing connection to the database</param>
	''' <param name="aspParams">Parameters to add to the WHERE clause. Will be appended in "AND" fashion.</param>
	''' <returns>Data Table of records from table "KillDamage"</returns>
	''' -------------------------------------------------------------------------------------
	Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtKillDamage
		' The WHERE clause is built from the parameter names alone. Values stay in the parameters
		' and never enter the SQL text.
		Try
			Dim lststrClauses As New List(Of String)
			Dim strSql As String

			strSql = "SELECT [fldKillDamageID], [fldKillDamageDescription], [fldKillDamageActive] FROM [KillDamage]"

			For Each sp As SqlClient.SqlParameter In aspParams
				' Each name must start with "@" and must be the column name with "@" in front,
				' because the name supplies both the column and the placeholder. For example
				' "@fldKillDamageActive" becomes "[fldKillDamageActive] = @fldKillDamageActive". A
				' name without "@" throws before any SQL runs.
				If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
				' Trim strips every "@" from both ends, so "@@fldKillDamageID" also yields
				' "[fldKillDamageID]".
				lststrClauses.Add("["c & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
			Next
			' With no parameters the WHERE clause is left off and every row is returned.
			If lststrClauses.Count > 0 Then
				' All conditions must hold. Two parameters give "WHERE [fldKillDamageID] =
				' @fldKillDamageID AND [fldKillDamageActive] = @fldKillDamageActive".
				strSql &= " WHERE " & Join(lststrClauses.ToArray, " AND ")
			End If

			Using sqlCmd As New SqlClient.SqlCommand(strSql, scConnection)
				sqlCmd.CommandTimeout = 30
				' The parameters are attached only after the text is built, and the placeholders
				' in the text must match their names exactly. A SqlParameter can belong to only
				' one command's collection at a time, so passing one that is already attached to
				' another command throws.
				sqlCmd.Parameters.AddRange(aspParams)
				Using sqlDataAdapter As New SqlClient.SqlDataAdapter(sqlCmd)
					Dim dt As New clsDtKillDamage()
					sqlDataAdapter.Fill(dt)
					Return dt
				End Using ' sqlDataAdapter
			End Using ' sqlCmd
		Catch tex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbKillDamage.GetDataTable: Error retrieving data from table ""KillDamage"": " & ex.Message, ex)
		End Try
	End Function

    ''' -------------------------------------------------------------------------------------
    ''' <summary>
    ''' Fills and returns a Data Table object filled with records
    ''' </summary>
    ''' <param name="strOrderBy">String that specifies multiple order by constraints using a fully qualified name this field only</param>
    ''' <param name="scConnection">Ms Sql Connection Object containing connection to the database</param>
    ''' <param name="aspParams">Parameters to add to the WHERE clause. Will be appended in "AND" fashion.</param>
    ''' <returns>Data Table of records from table "KillDamage"</returns>
    ''' -------------------------------------------------------------------------------------
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtKillDamage
        ' The same rules as the exact-match overload apply, plus the ORDER BY check, which runs
        ' before any clause is built.
        Try
            ValidateOrderBy(strOrderBy)
            Dim lststrClauses As New List(Of String)
            Dim strSql As String

            strSql = "SELECT [fldKillDamageID], [fldKillDamageDescription], [fldKillDamageActive] FROM [KillDamage]"

            For Each sp As SqlClient.SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                lststrClauses.Add("["c & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
            Next
            If lststrClauses.Count > 0 Then
                strSql &= " WHERE " & Join(lststrClauses.ToArray, " AND ")
            End If

            ' ORDER BY must follow WHERE in the statement, so it is appended only after the filter
            ' loop.
            strSql &= " ORDER BY " & strOrderBy
            Using sqlCmd As New SqlClient.SqlCommand(strSql, scConnection)
                sqlCmd.CommandTimeout = 30
                sqlCmd.Parameters.AddRange(aspParams)
                Using sqlDataAdapter As New SqlClient.SqlDataAdapter(sqlCmd)
                    Dim dt As New clsDtKillDamage()
                    sqlDataAdapter.Fill(dt)
                    Return dt
                End Using ' sqlDataAdapter
            End Using ' sqlCmd
        Catch tex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbKillDamage.GetDataTable: Error retrieving data from table ""KillDamage"": " & ex.Message, ex)
        End Try
    End Function

	''' -------------------------------------------------------------------------------------
	''' <summary>
	''' Fills and returns a Data Table object filled with records
	''' </summary>
	''' <param name="scConnection">Ms Sql Connection Object containing connection to the database</param>
	''' <param name="aspParams">Parameters to add to the WHERE clause. Will be appended in "AND" fashion.</param>
	''' <returns>Data Table of records from table "KillDamage"</returns>
	''' <remarks>A "like" condition will be used if the paramater value is a string.
	''' The percent sign should be embedded in the value by the caller.</remarks>
	''' -------------------------------------------------------------------------------------
	Friend Shared Function GetDataTableLike(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtKillDamage
		' This matches the exact-match overload except that string values are compared with LIKE.
		Try
			Dim lststrClauses As New List(Of String)
			Dim strSql As String

			strSql = "SELECT [fldKillDamageID], [fldKillDamageDescription], [fldKillDamageActive] FROM [KillDamage]"

			For Each sp As SqlClient.SqlParameter In aspParams
				If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
				' Only a value whose runtime type is String gets LIKE. Any other type, including
				' DBNull, gets "=". Under the default ANSI_NULLS setting "= NULL" matches no row,
				' so a DBNull value returns an empty table.
				If TypeOf sp.Value Is String Then
					' Wildcards come from the value itself. "%wing%" matches any description
					' containing "wing", and a value without "%" or "_" behaves like equality. The
					' characters "_" and "[" in the value also act as pattern characters.
					lststrClauses.Add("["c & sp.ParameterName.Trim("@"c) & "] LIKE " & sp.ParameterName)
				Else
					lststrClauses.Add("["c & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
				End If
			Next
			If lststrClauses.Count > 0 Then
				strSql &= " WHERE " & Join(lststrClauses.ToArray, " AND ")
			End If

			Using sqlCmd As New SqlClient.SqlCommand(strSql, scConnection)
				sqlCmd.CommandTimeout = 30
				sqlCmd.Parameters.AddRange(aspParams)
				Using sqlDataAdapter As New SqlClient.SqlDataAdapter(sqlCmd)
					Dim dt As New clsDtKillDamage()
					sqlDataAdapter.Fill(dt)
					Return dt
				End Using ' sqlDataAdapter
			End Using ' sqlCmd
		Catch tex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbKillDamage.GetDataTable: Error retrieving data from table ""KillDamage"": " & ex.Message, ex)
		End Try
	End Function

    ''' -------------------------------------------------------------------------------------
    ''' <summary>
    ''' Fills and returns a Data Table object filled with records
    ''' </summary>
    ''' <param name="strOrderBy">String that specifies multiple order by constraints using a fully qualified name this field only</param>
    ''' <param name="scConnection">Ms Sql Connection Object containing connection to the database</param>
    ''' <param name="aspParams">Parameters to add to the WHERE clause. Will be appended in "AND" fashion.</param>
    ''' <returns>Data Table of records from table "KillDamage"</returns>
    ''' <remarks>A "like" condition will be used if the paramater value is a string.
    ''' The percent sign should be embedded in the value by the caller.</remarks>
    ''' -------------------------------------------------------------------------------------
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtKillDamage
        Try
            ValidateOrderBy(strOrderBy)
            Dim lststrClauses As New List(Of String)
            Dim strSql As String

            strSql = "SELECT [fldKillDamageID], [fldKillDamageDescription], [fldKillDamageActive] FROM [KillDamage]"

            For Each sp As SqlClient.SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                ' The choice between LIKE and "=" is made per parameter, so one call can mix
                ' pattern and exact conditions.
                If TypeOf sp.Value Is String Then
                    lststrClauses.Add("["c & sp.ParameterName.Trim("@"c) & "] LIKE " & sp.ParameterName)
                Else
                    lststrClauses.Add("["c & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
                End If
            Next
            If lststrClauses.Count > 0 Then
                strSql &= " WHERE " & Join(lststrClauses.ToArray, " AND ")
            End If

            strSql &= " ORDER BY " & strOrderBy
            Using sqlCmd As New SqlClient.SqlCommand(strSql, scConnection)
                sqlCmd.CommandTimeout = 30
                sqlCmd.Parameters.AddRange(aspParams)
                Using sqlDataAdapter As New SqlClient.SqlDataAdapter(sqlCmd)
                    Dim dt As New clsDtKillDamage()
                    sqlDataAdapter.Fill(dt)
                    Return dt
                End Using ' sqlDataAdapter
            End Using ' sqlCmd
        Catch tex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbKillDamage.GetDataTable: Error retrieving data from table ""KillDamage"": " & ex.Message, ex)
        End Try
    End Function

	''' -------------------------------------------------------------------------------------
	''' <summary>
	''' Fills and returns a Data Table object filled with record
	''' </summary>
	''' <param name="scConnection">Ms Sql Connection Object containing connection to the database</param>
	''' <param name="lngfldKillDamageID">Key field of the record to return.</param>
	''' <returns>Data Table of records from table "KillDamage"</returns>
	''' -------------------------------------------------------------------------------------
	Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal lngfldKillDamageID As Long) As clsDtKillDamage
		Try
			Dim strSql As String
			' The key travels as a parameter, so no text from the caller enters this statement.
			strSql = "SELECT [fldKillDamageID], [fldKillDamageDescription], [fldKillDamageActive] FROM [KillDamage] WHERE [fldKillDamageID] = @fldKillDamageID"
			Using sqlCmd As New SqlClient.SqlCommand(strSql, scConnection)
				sqlCmd.CommandTimeout = 30
				' AddWithValue infers bigint from the Long argument.
				sqlCmd.Parameters.AddWithValue("@fldKillDamageID", lngfldKillDamageID)
				Using sqlDataAdapter As New SqlClient.SqlDataAdapter(sqlCmd)
					Dim dt As New clsDtKillDamage()
					sqlDataAdapter.Fill(dt)
					Return dt
				End Using ' sqlDataAdapter
			End Using ' sqlCmd
		Catch tex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbKillDamage.GetDataTable: Error retrieving data from table ""KillDamage"": " & ex.Message, ex)
		End Try
	End Function

    ''' -------------------------------------------------------------------------------------
    ''' <summary>
    ''' Fills and returns a Data Table object filled with record
    ''' </summary>
    ''' <param name="strOrderBy">String that specifies multiple order by constraints using a fully qualified name this field only</param>
    ''' <param name="scConnection">Ms Sql Connection Object containing connection to the database</param>
    ''' <param name="lngfldKillDamageID">Key field of the record to return.</param>
    ''' <returns>Data Table of records from table "KillDamage"</returns>
    ''' -------------------------------------------------------------------------------------
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal lngfldKillDamageID As Long) As clsDtKillDamage
        Try
            ValidateOrderBy(strOrderBy)
            Dim strSql As String
            ' The key filter limits the rows to that id, so the sort only orders rows sharing it.
            ' An invalid clause still throws.
            strSql = "SELECT [fldKillDamageID], [fldKillDamageDescription], [fldKillDamageActive] FROM [KillDamage] WHERE [fldKillDamageID] = @fldKillDamageID" & " ORDER BY " & strOrderBy
            Using sqlCmd As New SqlClient.SqlCommand(strSql, scConnection)
                sqlCmd.CommandTimeout = 30
                sqlCmd.Parameters.AddWithValue("@fldKillDamageID", lngfldKillDamageID)
                Using sqlDataAdapter As New SqlClient.SqlDataAdapter(sqlCmd)
                    Dim dt As New clsDtKillDamage()
                    sqlDataAdapter.Fill(dt)
                    Return dt
                End Using ' sqlDataAdapter
            End Using ' sqlCmd
        Catch tex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbKillDamage.GetDataTable: Error retrieving data from table ""KillDamage"": " & ex.Message, ex)
        End Try
    End Function

#End Region

#Region " GetDataSet "
	''' -------------------------------------------------------------------------------------
	''' <summary>
	''' Fills and returns a Data Set object filled with record
	''' </summary>
	''' <param name="scConnection">Ms Sql Connection Object containing connection to the database</param>
	''' <returns>DataSet object containing any number of records from table "KillDamage"</returns>
	''' -------------------------------------------------------------------------------------
	Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection) As clsDsKillDamage
		Try
			Dim strSql As String
			strSql = "SELECT [fldKillDamageID], [fldKillDamageDescription], [fldKillDamageActive] FROM [KillDamage]"
			Using sqlCmd As New SqlClient.SqlCommand(strSql, scConnection)
				sqlCmd.CommandTimeout = 30
				Using sqlDataAdapter As New SqlClient.SqlDataAdapter(sqlCmd)
					Dim ds As New clsDsKillDamage()
					' Rows go into the data set table named "KillDamage". Fill uses a table of
					' that name if the set already has one and creates it otherwise.
					sqlDataAdapter.Fill(ds, "KillDamage")
					Return ds
				End Using ' sqlDataAdapter
			End Using ' sqlCmd
		Catch tex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbKillDamage.GetDataSet: Error retrieving data from table ""KillDamage"": " & ex.Message, ex)
		End Try
	End Function

    ''' -------------------------------------------------------------------------------------
    ''' <summary>
    ''' Fills and returns a Data Set object filled with record
    ''' </summary>
    ''' <param name="strOrderBy">String that specifies multiple order by constraints using a fully qualified name this field only</param>
    ''' <param name="scConnection">Ms Sql Connection Object containing connection to the database</param>
    ''' <returns>DataSet object containing any number of records from table "KillDamage"</returns>
    ''' -------------------------------------------------------------------------------------
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection) As clsDsKillDamage
        Try
            ValidateOrderBy(strOrderBy)
            Dim strSql As String
            strSql = "SELECT [fldKillDamageID], [fldKillDamageDescription], [fldKillDamageActive] FROM [KillDamage] ORDER BY " & strOrderBy
            Using sqlCmd As New SqlClient.SqlCommand(strSql, scConnection)
                sqlCmd.CommandTimeout = 30
                Using sqlDataAdapter As New SqlClient.SqlDataAdapter(sqlCmd)
                    Dim ds As New clsDsKillDamage()
                    ' The same table name is used here, so sorted and unsorted sets hold their
                    ' rows in the same table.
                    sqlDataAdapter.Fill(ds, "KillDamage")
                    Return ds
                End Using ' sqlDataAdapter
            End Using ' sqlCmd
        Catch tex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbKillDamage.GetDataSet: Error retrieving data from table ""KillDamage"": " & ex.Message, ex)
        End Try
    End Function

	''' -------------------------------------------------------------------------------------
	''' <summary>
	''' Fills and returns a Data Set object filled with record
	''' </summary>
	''' <param name="scConnection">Ms Sql Connection Object containing connection to the database</param>
	''' <param name="aspParams">Parameters to add to the WHERE clause. Will be appended in "AND" fashion.</param>
	''' <returns>DataSet object containing any number of records from table "KillDamage"</returns>
	''' -------------------------------------------------------------------------------------
	Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsKillDamage
		Try
			Dim lststrClauses As New List(Of String)
			Dim strSql As String

			strSql = "SELECT [fldKillDamageID], [fldKillDamageDescription], [fldKillDamageActive] FROM [KillDamage]"

			For Each sp As SqlClient.SqlParameter In aspParams
				' Here too the parameter names must match column names, and each must start with
				' "@".
				If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
				lststrClauses.Add("["c & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
			Next
			If lststrClauses.Count > 0 Then
				strSql &= " WHERE " & Join(lststrClauses.ToArray, " AND ")
			End If

			Using sqlCmd As New SqlClient.SqlCommand(strSql, scConnection)
				sqlCmd.CommandTimeout = 30
				sqlCmd.Parameters.AddRange(aspParams)
				Using sqlDataAdapter As New SqlClient.SqlDataAdapter(sqlCmd)
					Dim ds As New clsDsKillDamage()
					sqlDataAdapter.Fill(ds, "KillDamage")
					Return ds
				End Using ' sqlDataAdapter
			End Using ' sqlCmd
		Catch tex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbKillDamage.GetDataSet: Error retrieving data from table ""KillDamage"": " & ex.Message, ex)
		End Try
	End Function

    ''' -------------------------------------------------------------------------------------
    ''' <summary>
    ''' Fills and returns a Data Set object filled with record
    ''' </summary>
    ''' <param name="strOrderBy">String that specifies multiple order by constraints using a fully qualified name this field only</param>
    ''' <param name="scConnection">Ms Sql Connection Object containing connection to the database</param>
    ''' <param name="aspParams">Parameters to add to the WHERE clause. Will be appended in "AND" fashion.</param>
    ''' <returns>DataSet object containing any number of records from table "KillDamage"</returns>
    ''' -------------------------------------------------------------------------------------
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsKillDamage
        Try
            ValidateOrderBy(strOrderBy)
            Dim lststrClauses As New List(Of String)
            Dim strSql As String

            strSql = "SELECT [fldKillDamageID], [fldKillDamageDescription], [fldKillDamageActive] FROM [KillDamage]"

            For Each sp As SqlClient.SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                lststrClauses.Add("["c & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
            Next
            If lststrClauses.Count > 0 Then
                strSql &= " WHERE " & Join(lststrClauses.ToArray, " AND ")
            End If

            strSql &= " ORDER BY " & strOrderBy
            Using sqlCmd As New SqlClient.SqlCommand(strSql, scConnection)
                sqlCmd.CommandTimeout = 30
                sqlCmd.Parameters.AddRange(aspParams)
                Using sqlDataAdapter As New SqlClient.SqlDataAdapter(sqlCmd)
                    Dim ds As New clsDsKillDamage()
                    sqlDataAdapter.Fill(ds, "KillDamage")
                    Return ds
                End Using ' sqlDataAdapter
            End Using ' sqlCmd
        Catch tex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbKillDamage.GetDataSet: Error retrieving data from table ""KillDamage"": " & ex.Message, ex)
        End Try
    End Function

	''' -------------------------------------------------------------------------------------
	''' <summary>
	''' Fills and returns a Data Set object filled with record
	''' </summary>
	''' <param name="scConnection">Ms Sql Connection Object containing connection to the database</param>
	''' <param name="aspParams">Parameters to add to the WHERE clause. Will be appended in "AND" fashion.</param>
	''' <returns>DataSet object containing any number of records from table "KillDamage"</returns>
	''' <remarks>A "like" condition will be used if the paramater value is a string.
	''' The percent sign should be embedded in the value by the caller.</remarks>
	''' -------------------------------------------------------------------------------------
	Friend Shared Function GetDataSetLike(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsKillDamage
		Try
			Dim lststrClauses As New List(Of String)
			Dim strSql As String

			strSql = "SELECT [fldKillDamageID], [fldKillDamageDescription], [fldKillDamageActive] FROM [KillDamage]"

			For Each sp As SqlClient.SqlParameter In aspParams
				If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
				' A string with no wildcard still uses LIKE here, which matches the same rows as
				' "=" apart from trailing-space handling.
				If TypeOf sp.Value Is String Then
					lststrClauses.Add("["c & sp.ParameterName.Trim("@"c) & "] LIKE " & sp.ParameterName)
				Else
					lststrClauses.Add("["c & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
				End If
			Next
			If lststrClauses.Count > 0 Then
				strSql &= " WHERE " & Join(lststrClauses.ToArray, " AND ")
			End If

			Using sqlCmd As New SqlClient.SqlCommand(strSql, scConnection)
				sqlCmd.CommandTimeout = 30
				sqlCmd.Parameters.AddRange(aspParams)
				Using sqlDataAdapter As New SqlClient.SqlDataAdapter(sqlCmd)
					Dim ds As New clsDsKillDamage()
					sqlDataAdapter.Fill(ds, "KillDamage")
					Return ds
				End Using ' sqlDataAdapter
			End Using ' sqlCmd
		Catch tex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbKillDamage.GetDataSet: Error retrieving data from table ""KillDamage"": " & ex.Message, ex)
		End Try
	End Function

    ''' -------------------------------------------------------------------------------------
    ''' <summary>
    ''' Fills and returns a Data Set object filled with record
    ''' </summary>
    ''' <param name="strOrderBy">String that specifies multiple order by constraints using a fully qualified name this field only</param>
    ''' <param name="scConnection">Ms Sql Connection Object containing connection to the database</param>
    ''' <param name="aspParams">Parameters to add to the WHERE clause. Will be appended in "AND" fashion.</param>
    ''' <returns>DataSet object containing any number of records from table "KillDamage"</returns>
    ''' <remarks>A "like" condition will be used if the paramater value is a string.
    ''' The percent sign should be embedded in the value by the caller.</remarks>
    ''' -------------------------------------------------------------------------------------
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsKillDamage
        Try
            ValidateOrderBy(strOrderBy)
            Dim lststrClauses As New List(Of String)
            Dim strSql As String

            strSql = "SELECT [fldKillDamageID], [fldKillDamageDescription], [fldKillDamageActive] FROM [KillDamage]"

            For Each sp As SqlClient.SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                If TypeOf sp.Value Is String Then
                    lststrClauses.Add("["c & sp.ParameterName.Trim("@"c) & "] LIKE " & sp.ParameterName)
                Else
                    lststrClauses.Add("["c & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
                End If
            Next
            If lststrClauses.Count > 0 Then
                strSql &= " WHERE " & Join(lststrClauses.ToArray, " AND ")
            End If

            strSql &= " ORDER BY " & strOrderBy
            Using sqlCmd As New SqlClient.SqlCommand(strSql, scConnection)
                sqlCmd.CommandTimeout = 30
                sqlCmd.Parameters.AddRange(aspParams)
                Using sqlDataAdapter As New SqlClient.SqlDataAdapter(sqlCmd)
                    Dim ds As New clsDsKillDamage()
                    sqlDataAdapter.Fill(ds, "KillDamage")
                    Return ds
                End Using ' sqlDataAdapter
            End Using ' sqlCmd
        Catch tex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbKillDamage.GetDataSet: Error retrieving data from table ""KillDamage"": " & ex.Message, ex)
        End Try
    End Function

	''' -------------------------------------------------------------------------------------
	''' <summary>
	''' Fills and returns a Data Set object filled with record
	''' </summary>
	''' <param name="scConnection">Ms Sql Connection Object containing connection to the database</param>
	''' <param name="lngfldKillDamageID">Key field of the record to return.</param>
	''' <returns>DataSet object containing any number of records from table "KillDamage"</returns>
	''' -------------------------------------------------------------------------------------
	Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal lngfldKillDamageID As Long) As clsDsKillDamage
		Try
			Dim strSql As String
			strSql = "SELECT [fldKillDamageID], [fldKillDamageDescription], [fldKillDamageActive] FROM [KillDamage] WHERE [fldKillDamageID] = @fldKillDamageID"
			Using sqlCmd As New SqlClient.SqlCommand(strSql, scConnection)
				sqlCmd.CommandTimeout = 30
				sqlCmd.Parameters.AddWithValue("@fldKillDamageID", lngfldKillDamageID)
				Using sqlDataAdapter As New SqlClient.SqlDataAdapter(sqlCmd)
					Dim ds As New clsDsKillDamage()
					sqlDataAdapter.Fill(ds, "KillDamage")
					Return ds
				End Using ' sqlDataAdapter
			End Using ' sqlCmd
		Catch tex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbKillDamage.GetDataSet: Error retrieving data from table ""KillDamage"": " & ex.Message, ex)
		End Try
	End Function

    ''' -------------------------------------------------------------------------------------
    ''' <summary>
    ''' Fills and returns a Data Set object filled with record
    ''' </summary>
    ''' <param name="strOrderBy">String that specifies multiple order by constraints using a fully qualified name this field only</param>
    ''' <param name="scConnection">Ms Sql Connection Object containing connection to the database</param>
    ''' <param name="lngfldKillDamageID">Key field of the record to return.</param>
    ''' <returns>DataSet object containing any number of records from table "KillDamage"</returns>
    ''' -------------------------------------------------------------------------------------
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal lngfldKillDamageID As Long) As clsDsKillDamage
        Try
            ValidateOrderBy(strOrderBy)
            Dim strSql As String
            strSql = "SELECT [fldKillDamageID], [fldKillDamageDescription], [fldKillDamageActive] FROM [KillDamage] WHERE [fldKillDamageID] = @fldKillDamageID" & " ORDER BY " & strOrderBy
            Using sqlCmd As New SqlClient.SqlCommand(strSql, scConnection)
                sqlCmd.CommandTimeout = 30
                sqlCmd.Parameters.AddWithValue("@fldKillDamageID", lngfldKillDamageID)
                Using sqlDataAdapter As New SqlClient.SqlDataAdapter(sqlCmd)
                    Dim ds As New clsDsKillDamage()
                    sqlDataAdapter.Fill(ds, "KillDamage")
                    Return ds
                End Using ' sqlDataAdapter
            End Using ' sqlCmd
        Catch tex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbKillDamage.GetDataSet: Error retrieving data from table ""KillDamage"": " & ex.Message, ex)
        End Try
    End Function

	''' -------------------------------------------------------------------------------------
	''' <summary>
	''' Fills and returns a Data Set object filled with record
	''' </summary>
	''' <param name="scConnection">Ms Sql Connection Object containing connection to the database</param>
	''' <param name="lngfldKillDamageID">Key field of the record to return.</param>
	''' <returns>DataSet object containing any number of records from table "KillDamage"</returns>
	''' -------------------------------------------------------------------------------------
	Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, ByVal lngfldKillDamageID As Long) As clsDsKillDamage
		' This runs the same query and returns the same kind of set as GetDataSet with a key. An
		' id with no record gives a set whose table is empty rather than an exception.
		Try
			Dim strSql As String
			strSql = "SELECT [fldKillDamageID], [fldKillDamageDescription], [fldKillDamageActive] FROM [KillDamage] WHERE [fldKillDamageID] = @fldKillDamageID"
			Using sqlCmd As New SqlClient.SqlCommand(strSql, scConnection)
				sqlCmd.CommandTimeout = 30
				sqlCmd.Parameters.AddWithValue("@fldKillDamageID", lngfldKillDamageID)
				Using sqlDataAdapter As New SqlClient.SqlDataAdapter(sqlCmd)
					Dim ds As New clsDsKillDamage()
					sqlDataAdapter.Fill(ds, "KillDamage")
					Return ds
				End Using ' sqlDataAdapter
			End Using ' sqlCmd
		Catch tex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			' The message names GetRecord, so errors from this path can be told apart from
			' GetDataSet.
			Throw New ApplicationException("clsDbKillDamage.GetRecord: Error retrieving data from table ""KillDamage"": " & ex.Message, ex)
		End Try
	End Function
#End Region

End Class
