' Reads rows of the Producer table through SqlClient and returns them as a clsDsProducer set, a
' clsDtProducer table or a single clsDrProducer row. The parameter-array methods turn each
' SqlParameter name, minus its '@', into a column name and join the resulting tests with AND into
' a WHERE clause. The Like variants test string values with LIKE and other values with '=', and
' the Long methods filter on fldProducerID alone. The DataSet and Record methods open and dispose
' their own connection from Connection.PcsConnectionString, while the DataRow and DataTable
' methods run on a connection the caller supplies and never close or dispose it. Every method
' rethrows ThreadAbortException as it is and wraps any other failure in an ApplicationException
' that keeps the original as its inner exception.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbProducer

#Region "Public Methods"


    Friend Shared Overloads Function GetDataSetSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDsProducer

		Try
			Dim strSql As String
			Dim colSqlFragments As New List(Of String)
			strSql = "SELECT [fldProducerID], [fldProducerCode], [fldProducerName], [fldProducerAddress], [fldProducerCity], [fldProducerState], [fldProducerTel], [fldProducerFax], [fldPRoducerEmail], [fldProducerWeb], [fldProducerContact1], [fldProducerContact2], [fldProducerActive], [fldProducerABN], [fldProducerAttacheCode], [fldProducerMSALicenseNumber], [fldProducerPostcode], [fldProducerPICCode], [fldProducerTaxExempt], [fldProducerFile], [fldProducerLevyBioExempt] FROM [Producer]"
			For Each spParam As SqlParameter In aspParams
				' The column name is taken from the parameter name, so a name without '@' is
				' refused before any connection opens. This ApplicationException is inside the
				' Try, so the handler below wraps it a second time.
				If spParam.ParameterName.StartsWith("@") = False Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' Trim removes '@' from both ends, so @fldProducerCode becomes "[fldProducerCode]
				' = @fldProducerCode". The parameter name must therefore match a Producer column
				' exactly, or the server rejects the statement.
				colSqlFragments.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next
			' With an empty parameter array no fragment is built, no WHERE is added, and the whole
			' table is read.
			If colSqlFragments.Count > 0 Then
				strSql &= " WHERE " & Join(colSqlFragments.ToArray, " AND ")
			End If
			' strOrderBy goes into the SQL text as written, so it must be a valid ORDER BY list
			' such as "[fldProducerName] ASC".
			strSql &= " ORDER BY " & OrderByTerm(strOrderBy)
            'Start prep for database action
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                ' The Using block closes and disposes the connection even when Fill throws, so a
                ' failed read does not keep it open.
                scConnection.Open()
                Using scCommand As New SqlCommand(strSql, scConnection)
                    ' The timeout is in seconds; a slower query raises a SqlException, which
                    ' reaches the wrapping handler below.
                    scCommand.CommandTimeout = 30
                    ' The caller's own SqlParameter objects go into this command's collection.
                    ' SqlClient refuses a parameter that another command's collection still holds,
                    ' so each call needs fresh parameter objects.
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                        ' Assigning to the function name sets the return value. If Fill throws, an
                        ' exception replaces the return, so a half-filled set never reaches the
                        ' caller.
                        GetDataSetSort = New clsDsProducer()
                        ' Rows go into the set's table named "Producer", and Fill creates that
                        ' table if the set has none by that name.
                        sdaDataAdapter.Fill(GetDataSetSort, "Producer")
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch excError As System.Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            ' The original error stays as InnerException. The message prefix says GetDataSet here
            ' too, which matters when searching logs.
            Throw New ApplicationException("clsDbProducer.GetDataSet: Error retrieving data from table ""Producer"": " & excError.Message, excError)
        End Try

    End Function

	Friend Shared Overloads Function GetDataSetLike(ByVal ParamArray aspParams() As SqlParameter) As clsDsProducer

		Try
			Dim strSql As String
			Dim colSqlFragments As New List(Of String)
			strSql = "SELECT [fldProducerID], [fldProducerCode], [fldProducerName], [fldProducerAddress], [fldProducerCity], [fldProducerState], [fldProducerTel], [fldProducerFax], [fldPRoducerEmail], [fldProducerWeb], [fldProducerContact1], [fldProducerContact2], [fldProducerActive], [fldProducerABN], [fldProducerAttacheCode], [fldProducerMSALicenseNumber], [fldProducerPostcode], [fldProducerPICCode], [fldProducerTaxExempt], [fldProducerFile], [fldProducerLevyBioExempt] FROM [Producer]"
			For Each spParam As SqlParameter In aspParams
				If spParam.ParameterName.StartsWith("@") = False Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' The choice depends on the runtime type of Value: only a String gets LIKE. A
				' string without wildcards therefore acts as an equality test, and numbers,
				' booleans, dates and DBNull get '='. Under the default ANSI_NULLS setting, a
				' DBNull compared with '=' matches no rows.
				If TypeOf spParam.Value Is String Then
					colSqlFragments.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					colSqlFragments.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next
			' No parameters means no WHERE clause, so the call returns every producer.
			If colSqlFragments.Count > 0 Then
				strSql &= " WHERE " & Join(colSqlFragments.ToArray, " AND ")
			End If
            'Start prep for database action
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                ' Uses the same connection handling as GetDataSetSort: the method opens its own
                ' connection, and the Using block releases it.
                scConnection.Open()
                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                        GetDataSetLike = New clsDsProducer()
                        sdaDataAdapter.Fill(GetDataSetLike, "Producer")
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch excError As System.Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException("clsDbProducer.GetDataSet: Error retrieving data from table ""Producer"": " & excError.Message, excError)
        End Try

    End Function

	''' <summary>
	''' Combines the LIKE filtering of GetDataSetLike with the ORDER BY of GetDataSetSort.
	''' </summary>
	Friend Shared Overloads Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDsProducer

		Try
			Dim strSql As String
			Dim colSqlFragments As New List(Of String)
			strSql = "SELECT [fldProducerID], [fldProducerCode], [fldProducerName], [fldProducerAddress], [fldProducerCity], [fldProducerState], [fldProducerTel], [fldProducerFax], [fldPRoducerEmail], [fldProducerWeb], [fldProducerContact1], [fldProducerContact2], [fldProducerActive], [fldProducerABN], [fldProducerAttacheCode], [fldProducerMSALicenseNumber], [fldProducerPostcode], [fldProducerPICCode], [fldProducerTaxExempt], [fldProducerFile], [fldProducerLevyBioExempt] FROM [Producer]"
			For Each spParam As SqlParameter In aspParams
				If spParam.ParameterName.StartsWith("@") = False Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' Makes the same LIKE-or-equal choice as GetDataSetLike, so a numeric
				' fldProducerID passed here is still compared with '='.
				If TypeOf spParam.Value Is String Then
					colSqlFragments.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					colSqlFragments.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next
			If colSqlFragments.Count > 0 Then
				strSql &= " WHERE " & Join(colSqlFragments.ToArray, " AND ")
			End If
			' Appended only after the WHERE clause is built, because SQL requires ORDER BY to come
			' last. Moving this above the parameter loop would place WHERE after ORDER BY and
			' break the statement.
			strSql &= " ORDER BY " & OrderByTerm(strOrderBy)
            'Start prep for database action
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                        GetDataSetLikeSort = New clsDsProducer()
                        sdaDataAdapter.Fill(GetDataSetLikeSort, "Producer")
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch excError As System.Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException("clsDbProducer.GetDataSet: Error retrieving data from table ""Producer"": " & excError.Message, excError)
        End Try

    End Function

	''' <summary>
	''' Returns a set holding the rows whose fldProducerID equals the argument. When nothing
	''' matches, the "Producer" table in the set has no rows; the result is not Nothing.
	''' </summary>
	Friend Shared Overloads Function GetDataSet(ByVal lngfldProducerID As Long) As clsDsProducer

		Try
			Dim strSql As String
			'Prep SQL.
			strSql = "SELECT [fldProducerID], [fldProducerCode], [fldProducerName], [fldProducerAddress], [fldProducerCity], [fldProducerState], [fldProducerTel], [fldProducerFax], [fldPRoducerEmail], [fldProducerWeb], [fldProducerContact1], [fldProducerContact2], [fldProducerActive], [fldProducerABN], [fldProducerAttacheCode], [fldProducerMSALicenseNumber], [fldProducerPostcode], [fldProducerPICCode], [fldProducerTaxExempt], [fldProducerFile], [fldProducerLevyBioExempt] FROM [Producer] WHERE [fldProducerID] = @fldProducerID"

			'Start prep for database action
			Using scConnection As New SqlConnection(Connection.PcsConnectionString)
				scConnection.Open()
				Using scCommand As New SqlCommand(strSql, scConnection)
					scCommand.CommandTimeout = 30
					' AddWithValue infers the SQL type from the Long argument, which is bigint.
					' The ID is bound, never written into the SQL text.
					scCommand.Parameters.AddWithValue("@fldProducerID", lngfldProducerID)
					Using sdaDataAdapter As New SqlDataAdapter(scCommand)
						GetDataSet = New clsDsProducer()
						sdaDataAdapter.Fill(GetDataSet, "Producer")
					End Using
				End Using
				scConnection.Close()
			End Using

		Catch excError As System.Threading.ThreadAbortException
			Throw
		Catch excError As Exception
			Throw New ApplicationException("clsDbProducer.GetDataSet: Error retrieving data from table ""Producer"": " & excError.Message, excError)
		End Try

	End Function

	''' <summary>
	''' Uses the same ID filter as GetDataSet(Long) plus an ORDER BY. A Long second argument selects
	''' this overload over the ParamArray one.
	''' </summary>
	Friend Shared Overloads Function GetDataSetSort(ByVal strOrderBy As String, ByVal lngfldProducerID As Long) As clsDsProducer

		Try
			Dim strSql As String
			'Prep SQL.
			strSql = "SELECT [fldProducerID], [fldProducerCode], [fldProducerName], [fldProducerAddress], [fldProducerCity], [fldProducerState], [fldProducerTel], [fldProducerFax], [fldPRoducerEmail], [fldProducerWeb], [fldProducerContact1], [fldProducerContact2], [fldProducerActive], [fldProducerABN], [fldProducerAttacheCode], [fldProducerMSALicenseNumber], [fldProducerPostcode], [fldProducerPICCode], [fldProducerTaxExempt], [fldProducerFile], [fldProducerLevyBioExempt] FROM [Producer] WHERE [fldProducerID] = @fldProducerID ORDER BY " & OrderByTerm(strOrderBy)
			'Start prep for database action
			Using scConnection As New SqlConnection(Connection.PcsConnectionString)
				scConnection.Open()
				Using scCommand As New SqlCommand(strSql, scConnection)
					scCommand.CommandTimeout = 30
					scCommand.Parameters.AddWithValue("@fldProducerID", lngfldProducerID)
					Using sdaDataAdapter As New SqlDataAdapter(scCommand)
						GetDataSetSort = New clsDsProducer()
						sdaDataAdapter.Fill(GetDataSetSort, "Producer")
					End Using
				End Using
				scConnection.Close()
			End Using

		Catch excError As System.Threading.ThreadAbortException
			Throw
		Catch excError As Exception
			Throw New ApplicationException("clsDbProducer.GetDataSet: Error retrieving data from table ""Producer"": " & excError.Message, excError)
		End Try

	End Function

	''' <summary>
	''' Runs the same query as GetDataSet(Long) and returns the same kind of set; only the GetRecord
	''' prefix in its error message differs.
	''' </summary>
	Friend Shared Overloads Function GetRecord(ByVal lngfldProducerID As Long) As clsDsProducer

		Try
			Dim strSql As String
			'Prep SQL.
			strSql = "SELECT [fldProducerID], [fldProducerCode], [fldProducerName], [fldProducerAddress], [fldProducerCity], [fldProducerState], [fldProducerTel], [fldProducerFax], [fldPRoducerEmail], [fldProducerWeb], [fldProducerContact1], [fldProducerContact2], [fldProducerActive], [fldProducerABN], [fldProducerAttacheCode], [fldProducerMSALicenseNumber], [fldProducerPostcode], [fldProducerPICCode], [fldProducerTaxExempt], [fldProducerFile], [fldProducerLevyBioExempt] FROM [Producer] WHERE [fldProducerID] = @fldProducerID"

			'Start prep for database action
			Using scConnection As New SqlConnection(Connection.PcsConnectionString)
				scConnection.Open()
				Using scCommand As New SqlCommand(strSql, scConnection)
					scCommand.CommandTimeout = 30
					scCommand.Parameters.AddWithValue("@fldProducerID", lngfldProducerID)
					Using sdaDataAdapter As New SqlDataAdapter(scCommand)
						GetRecord = New clsDsProducer()
						sdaDataAdapter.Fill(GetRecord, "Producer")
					End Using
				End Using
				scConnection.Close()
			End Using

		Catch excError As System.Threading.ThreadAbortException
			Throw
		Catch excError As Exception
			Throw New ApplicationException("clsDbProducer.GetRecord: Error retrieving data from table ""Producer"": " & excError.Message, excError)
		End Try

	End Function

    ''' <summary>
    ''' Builds an equality filter over any set of columns and applies no sort. Calling GetRecord()
    ''' with no arguments resolves to this overload and returns every row.
    ''' </summary>
    Friend Shared Overloads Function GetRecord(ByVal ParamArray aspParams() As SqlParameter) As clsDsProducer

        Try
            Dim strSql As String
            Dim colSqlFragments As New List(Of String)
            'Prep SQL.
            strSql = "SELECT [fldProducerID], [fldProducerCode], [fldProducerName], [fldProducerAddress], [fldProducerCity], [fldProducerState], [fldProducerTel], [fldProducerFax], [fldPRoducerEmail], [fldProducerWeb], [fldProducerContact1], [fldProducerContact2], [fldProducerActive], [fldProducerABN], [fldProducerAttacheCode], [fldProducerMSALicenseNumber], [fldProducerPostcode], [fldProducerPICCode], [fldProducerTaxExempt], [fldProducerFile], [fldProducerLevyBioExempt] FROM [Producer]"
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The filter is equality only, so a value such as "Smi%" is compared literally,
                ' percent sign included; GetRecordLike is the form that treats it as a pattern.
                colSqlFragments.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If colSqlFragments.Count > 0 Then
                strSql &= " WHERE " & Join(colSqlFragments.ToArray, " AND ")
            End If
            'Start prep for database action
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                        GetRecord = New clsDsProducer()
                        sdaDataAdapter.Fill(GetRecord, "Producer")
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch excError As System.Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException("clsDbProducer.GetRecord: Error retrieving data from table ""Producer"": " & excError.Message, excError)
        End Try

    End Function

    ''' <summary>
    ''' The parameter form of GetRecord with LIKE for string values, following the same rule as
    ''' GetDataSetLike. Its error message carries the GetRecord prefix.
    ''' </summary>
    Friend Shared Function GetRecordLike(ByVal ParamArray aspParams() As SqlParameter) As clsDsProducer

        Try
            Dim strSql As String
            Dim colSqlFragments As New List(Of String)
            'Prep SQL.
            strSql = "SELECT [fldProducerID], [fldProducerCode], [fldProducerName], [fldProducerAddress], [fldProducerCity], [fldProducerState], [fldProducerTel], [fldProducerFax], [fldPRoducerEmail], [fldProducerWeb], [fldProducerContact1], [fldProducerContact2], [fldProducerActive], [fldProducerABN], [fldProducerAttacheCode], [fldProducerMSALicenseNumber], [fldProducerPostcode], [fldProducerPICCode], [fldProducerTaxExempt], [fldProducerFile], [fldProducerLevyBioExempt] FROM [Producer]"
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    colSqlFragments.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    colSqlFragments.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If colSqlFragments.Count > 0 Then
                strSql &= " WHERE " & Join(colSqlFragments.ToArray, " AND ")
            End If
            'Start prep for database action
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                        GetRecordLike = New clsDsProducer()
                        sdaDataAdapter.Fill(GetRecordLike, "Producer")
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch excError As System.Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException("clsDbProducer.GetRecord: Error retrieving data from table ""Producer"": " & excError.Message, excError)
        End Try

    End Function

	''' <summary>
	''' Reads the whole table on the caller's connection and returns only the first row, or Nothing
	''' when the table is empty. There is no ORDER BY, so the server decides which row comes first.
	''' </summary>
	Friend Shared Overloads Function GetDataRow(ByVal scConnection As SqlConnection) As clsDrProducer

		' Preset so that a fill yielding zero rows leaves Nothing as the result.
		GetDataRow = Nothing

		Try
			Dim strSql As String
			'Prep SQL.
			strSql = "SELECT [fldProducerID], [fldProducerCode], [fldProducerName], [fldProducerAddress], [fldProducerCity], [fldProducerState], [fldProducerTel], [fldProducerFax], [fldPRoducerEmail], [fldProducerWeb], [fldProducerContact1], [fldProducerContact2], [fldProducerActive], [fldProducerABN], [fldProducerAttacheCode], [fldProducerMSALicenseNumber], [fldProducerPostcode], [fldProducerPICCode], [fldProducerTaxExempt], [fldProducerFile], [fldProducerLevyBioExempt] FROM [Producer]"
			'Start prep for database action
			Using scCommand As New SqlCommand(strSql, scConnection)
				scCommand.CommandTimeout = 30
				Using sdaDataAdapter As New SqlDataAdapter(scCommand)
					Using dtTable As New clsDtProducer
						' Every row is loaded, but only the first is kept; the rest go when the
						' table leaves scope.
						sdaDataAdapter.Fill(dtTable)
						' Rows(0) on an empty table would throw, so this count check is what turns
						' "no match" into a Nothing return.
						If dtTable.Rows.Count > 0 Then
							GetDataRow = dtTable.Rows(0)
						End If
					End Using
				End Using
			End Using
		Catch excError As System.Threading.ThreadAbortException
			Throw
		Catch excError As Exception
			Throw New ApplicationException("clsDbProducer.GetDataRow: Error retrieving data from table ""Producer"": " & excError.Message, excError)
		End Try

	End Function

    ''' <summary>
    ''' Reads a single row filtered by equality on the caller's connection. When several rows match,
    ''' only the first returned is kept; with no parameters it behaves like
    ''' GetDataRow(scConnection).
    ''' </summary>
    Friend Shared Overloads Function GetDataRow(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDrProducer

        GetDataRow = Nothing

        Try
            Dim strSql As String
            Dim colSqlFragments As New List(Of String)
            'Prep SQL.
            strSql = "SELECT [fldProducerID], [fldProducerCode], [fldProducerName], [fldProducerAddress], [fldProducerCity], [fldProducerState], [fldProducerTel], [fldProducerFax], [fldPRoducerEmail], [fldProducerWeb], [fldProducerContact1], [fldProducerContact2], [fldProducerActive], [fldProducerABN], [fldProducerAttacheCode], [fldProducerMSALicenseNumber], [fldProducerPostcode], [fldProducerPICCode], [fldProducerTaxExempt], [fldProducerFile], [fldProducerLevyBioExempt] FROM [Producer]"
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                colSqlFragments.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If colSqlFragments.Count > 0 Then
                strSql &= " WHERE " & Join(colSqlFragments.ToArray, " AND ")
            End If
            'Start prep for database action
            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                ' The placeholders in the SQL text refer to these parameters by name, so their
                ' names must stay exactly as used when the fragments were built.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                    Using dtTable As New clsDtProducer
                        sdaDataAdapter.Fill(dtTable)
                        If dtTable.Rows.Count > 0 Then
                            GetDataRow = dtTable.Rows(0)
                        End If
                    End Using
                End Using
            End Using
        Catch excError As System.Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException("clsDbProducer.GetDataRow: Error retrieving data from table ""Producer"": " & excError.Message, excError)
        End Try

    End Function

    ''' <summary>
    ''' The LIKE variant of the previous method. A pattern that matches many producers still yields
    ''' one row; GetDataSetLike returns all the matches.
    ''' </summary>
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDrProducer

        GetDataRowLike = Nothing

        Try
            Dim strSql As String
            Dim colSqlFragments As New List(Of String)
            'Prep SQL.
            strSql = "SELECT [fldProducerID], [fldProducerCode], [fldProducerName], [fldProducerAddress], [fldProducerCity], [fldProducerState], [fldProducerTel], [fldProducerFax], [fldPRoducerEmail], [fldProducerWeb], [fldProducerContact1], [fldProducerContact2], [fldProducerActive], [fldProducerABN], [fldProducerAttacheCode], [fldProducerMSALicenseNumber], [fldProducerPostcode], [fldProducerPICCode], [fldProducerTaxExempt], [fldProducerFile], [fldProducerLevyBioExempt] FROM [Producer]"
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    colSqlFragments.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    colSqlFragments.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If colSqlFragments.Count > 0 Then
                strSql &= " WHERE " & Join(colSqlFragments.ToArray, " AND ")
            End If
            'Start prep for database action
            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                    Using dtTable As New clsDtProducer
                        sdaDataAdapter.Fill(dtTable)
                        If dtTable.Rows.Count > 0 Then
                            ' When the pattern matches several rows, only Rows(0) is returned, and
                            ' which row that is depends on the order the server returns them in.
                            GetDataRowLike = dtTable.Rows(0)
                        End If
                    End Using
                End Using
            End Using
        Catch excError As System.Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException("clsDbProducer.GetDataRow: Error retrieving data from table ""Producer"": " & excError.Message, excError)
        End Try

    End Function

    ''' <summary>
    ''' Looks a producer up by fldProducerID on the caller's connection and returns Nothing when no
    ''' row has that ID. If several rows share the ID, the first one returned is kept.
    ''' </summary>
    Friend Shared Overloads Function GetDataRow(ByVal scConnection As SqlConnection, ByVal lngfldProducerID As Long) As clsDrProducer

		GetDataRow = Nothing

		Try
			Dim strSql As String
			'Prep SQL.
			strSql = "SELECT [fldProducerID], [fldProducerCode], [fldProducerName], [fldProducerAddress], [fldProducerCity], [fldProducerState], [fldProducerTel], [fldProducerFax], [fldPRoducerEmail], [fldProducerWeb], [fldProducerContact1], [fldProducerContact2], [fldProducerActive], [fldProducerABN], [fldProducerAttacheCode], [fldProducerMSALicenseNumber], [fldProducerPostcode], [fldProducerPICCode], [fldProducerTaxExempt], [fldProducerFile], [fldProducerLevyBioExempt] FROM [Producer] WHERE [fldProducerID] = @fldProducerID"
			'Start prep for database action
			Using scCommand As New SqlCommand(strSql, scConnection)
				scCommand.CommandTimeout = 30
				' Bound as a bigint through AddWithValue, the same as in GetDataSet(Long).
				scCommand.Parameters.AddWithValue("@fldProducerID", lngfldProducerID)
				Using sdaDataAdapter As New SqlDataAdapter(scCommand)
					Using dtTable As New clsDtProducer
						sdaDataAdapter.Fill(dtTable)
						If dtTable.Rows.Count > 0 Then
							GetDataRow = dtTable.Rows(0)
						End If
					End Using
				End Using
			End Using
		Catch excError As System.Threading.ThreadAbortException
			Throw
		Catch excError As Exception
			Throw New ApplicationException("clsDbProducer.GetDataRow: Error retrieving data from table ""Producer"": " & excError.Message, excError)
		End Try

	End Function

	''' <summary>
	''' Loads every Producer row, unfiltered and unsorted, into a new clsDtProducer using the
	''' caller's connection. An empty table yields a table with no rows, never Nothing.
	''' </summary>
	Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection) As clsDtProducer

		Try
			Dim strSql As String
			'Prep SQL.
			strSql = "SELECT [fldProducerID], [fldProducerCode], [fldProducerName], [fldProducerAddress], [fldProducerCity], [fldProducerState], [fldProducerTel], [fldProducerFax], [fldPRoducerEmail], [fldProducerWeb], [fldProducerContact1], [fldProducerContact2], [fldProducerActive], [fldProducerABN], [fldProducerAttacheCode], [fldProducerMSALicenseNumber], [fldProducerPostcode], [fldProducerPICCode], [fldProducerTaxExempt], [fldProducerFile], [fldProducerLevyBioExempt] FROM [Producer]"
			'Start prep for database action
			Using scCommand As New SqlCommand(strSql, scConnection)
				scCommand.CommandTimeout = 30
				Using sdaDataAdapter As New SqlDataAdapter(scCommand)
					' The table sits outside any Using block because it is handed to the caller,
					' unlike the temporary table in the DataRow readers.
					GetDataTable = New clsDtProducer
					sdaDataAdapter.Fill(GetDataTable)
				End Using
			End Using

		Catch excError As System.Threading.ThreadAbortException
			Throw
		Catch excError As Exception
			Throw New ApplicationException("clsDbProducer.GetDataTable: Error retrieving data from table ""Producer"": " & excError.Message, excError)
		End Try

    End Function

#End Region

End Class
