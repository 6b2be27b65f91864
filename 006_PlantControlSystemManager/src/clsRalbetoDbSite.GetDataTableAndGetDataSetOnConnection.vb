' Reads the seven columns of the Site table over a connection the caller supplies, and returns
' them either as a typed table or inside a typed data set under the table name "Site". The
' variants differ only in filtering. They can return every row, apply an equality condition per
' SqlParameter (the column named by the parameter name without '@'), use LIKE for string-valued
' parameters, or look up a single SiteID. Each Sort variant appends an ORDER BY clause that
' ValidateSiteOrderBy rebuilds from known column names. Every method builds its SQL text, runs it
' through a SqlDataAdapter with a 15-second timeout, and disposes the command and adapter with
' Using blocks. Failures other than thread aborts reach the caller as an ApplicationException that
' wraps the original.
Option Strict On
Option Explicit On

Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbSite


#Region "GetDataTable"

#Region "no parameters"

	''' <summary>
	''' Returns every Site row with no filter or ordering; when the table has no rows the result is
	''' an empty typed table, not Nothing.
	''' </summary>
	Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection) As clsRalbetoDtSite

		Try

			Dim strSQL As String
			Dim l_dtData As clsRalbetoDtSite

			' The same column list appears in every method below and in the allowed names of
			' ValidateSiteOrderBy, so adding or renaming a column means changing all of them.
			strSQL = "SELECT " & _
					 "[SiteID], " & _
					 "[Name], " & _
					 "[SpotlessOrderUploadEndpoint], " & _
					 "[SpotlessOrderUploadPassword], " & _
					 "[WebOrderUploadEndpoint], " & _
					 "[WebOrderUploadPassword], " & _
					 "[Enabled] " & _
					 "FROM [Site]"

			' The connection is only borrowed: the Using blocks dispose the command and adapter,
			' while the connection stays with the caller.
			Using scmGetData As New SqlCommand(strSQL, scConnection)

				' CommandTimeout is in seconds; a query that runs longer throws a SqlException,
				' which the Catch below wraps.
				scmGetData.CommandTimeout = 15

				Using sdaGetData As New SqlDataAdapter(scmGetData)

					l_dtData = New clsRalbetoDtSite
					' Fill opens the connection if it is closed and closes it again afterwards,
					' but leaves an already open connection open, so a caller can run several of
					' these methods on one open connection.
					sdaGetData.Fill(l_dtData)

				End Using 'sdaGetData

			End Using 'scmGetData

			' Both Using blocks have ended by this point; the filled table keeps its rows after
			' the command and adapter are disposed.
			Return l_dtData

		Catch ex As Threading.ThreadAbortException
			' Thread aborts are rethrown as they are, so they are not turned into an
			' ApplicationException; a bare Throw keeps the original stack trace.
			Throw

		Catch ex As Exception
			' Connection, timeout and SQL errors all surface as one ApplicationException whose
			' message includes the original text and whose InnerException is the original
			' exception.
			Throw New ApplicationException("clsRalbetoDbSite.GetDataTable: Error retrieving data from table ""Site"": " & ex.Message, ex)

		End Try

	End Function

	''' <summary>
	''' Unfiltered query with sorting; strOrderBy is never inserted as given, but replaced by the
	''' text ValidateSiteOrderBy rebuilds, which throws for anything other than Site columns with an
	''' optional ASC or DESC.
	''' </summary>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsRalbetoDtSite

		Try

			Dim strSQL As String
			Dim l_dtData As clsRalbetoDtSite

			' For example, strOrderBy "enabled desc" produces "... FROM [Site] ORDER BY [Enabled]
			' DESC". Validation runs inside the Try, so an invalid sort order reaches the caller
			' wrapped in a second ApplicationException.
			strSQL = "SELECT " & _
					 "[SiteID], " & _
					 "[Name], " & _
					 "[SpotlessOrderUploadEndpoint], " & _
					 "[SpotlessOrderUploadPassword], " & _
					 "[WebOrderUploadEndpoint], " & _
					 "[WebOrderUploadPassword], " & _
					 "[Enabled] " & _
					 "FROM [Site] ORDER BY " & ValidateSiteOrderBy(strOrderBy)

			Using scmGetData As New SqlCommand(strSQL, scConnection)

				scmGetData.CommandTimeout = 15

				Using sdaGetData As New SqlDataAdapter(scmGetData)

					l_dtData = New clsRalbetoDtSite
					sdaGetData.Fill(l_dtData)

				End Using 'sdaGetData

			End Using 'scmGetData

			Return l_dtData

		Catch ex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSite.GetDataTable: Error retrieving data from table ""Site"": " & ex.Message, ex)

		End Try

	End Function

#End Region 'no parameters

#Region "aspParams"

	Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
										ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtSite

		Try

			Dim strSQL As String
			' Holds one condition per parameter, in argument order.
			Dim lst_strCriteria As New List(Of String)
			Dim l_dtData As clsRalbetoDtSite

			'**************************************************************************************************
			strSQL = "SELECT " & _
					 "[SiteID], " & _
					 "[Name], " & _
					 "[SpotlessOrderUploadEndpoint], " & _
					 "[SpotlessOrderUploadPassword], " & _
					 "[WebOrderUploadEndpoint], " & _
					 "[WebOrderUploadPassword], " & _
					 "[Enabled] " & _
					 "FROM [Site]"

			' If the caller passes Nothing in place of the array, this loop throws a
			' NullReferenceException, which the outer Catch wraps.
			For Each spParam As SqlParameter In aspParams

				' A parameter without the leading '@' is rejected before any SQL runs; this
				' exception is thrown inside the Try, so the caller sees it as the InnerException
				' of another ApplicationException.
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If

				' Trim removes '@' from both ends of the name, so "@SiteID" becomes the column
				' "SiteID". The bracketed name must be a real Site column or the server rejects
				' the query.
				lst_strCriteria.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)

			Next 'spParam

			If lst_strCriteria.Count > 0 Then
				' Example: parameters "@Name" and "@Enabled" give " WHERE [Name] = @Name AND
				' [Enabled] = @Enabled". With no conditions the WHERE keyword is left out
				' completely.
				strSQL &= " WHERE " & Join(lst_strCriteria.ToArray, " AND ")
			End If

			Using scmGetData As New SqlCommand(strSQL, scConnection)

				scmGetData.CommandTimeout = 15
				' The same SqlParameter objects name the conditions and carry their values.
				' AddRange attaches them to this command, and throws if a parameter already
				' belongs to another command's collection.
				scmGetData.Parameters.AddRange(aspParams)

				Using sdaGetData As New SqlDataAdapter(scmGetData)

					l_dtData = New clsRalbetoDtSite
					sdaGetData.Fill(l_dtData)

				End Using 'sdaGetData

			End Using 'scmGetData

			Return l_dtData

		Catch ex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSite.GetDataTable: Error retrieving data from table ""Site"": " & ex.Message, ex)

		End Try

	End Function

	''' <summary>
	''' Equality filter plus sorting. The WHERE clause is completed first and ORDER BY is appended
	''' afterwards, which is the clause order SQL requires.
	''' </summary>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
											ByVal scConnection As SqlConnection, _
											ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtSite

		Try

			Dim strSQL As String
			Dim lst_strCriteria As New List(Of String)
			Dim l_dtData As clsRalbetoDtSite

			'**************************************************************************************************
			strSQL = "SELECT " & _
					 "[SiteID], " & _
					 "[Name], " & _
					 "[SpotlessOrderUploadEndpoint], " & _
					 "[SpotlessOrderUploadPassword], " & _
					 "[WebOrderUploadEndpoint], " & _
					 "[WebOrderUploadPassword], " & _
					 "[Enabled] " & _
					 "FROM [Site]"

			For Each spParam As SqlParameter In aspParams

				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If

				lst_strCriteria.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)

			Next 'spParam

			If lst_strCriteria.Count > 0 Then
				strSQL &= " WHERE " & Join(lst_strCriteria.ToArray, " AND ")
			End If

			' This has to follow the WHERE append; in the other order the statement would not
			' parse.
			strSQL &= " ORDER BY " & ValidateSiteOrderBy(strOrderBy)

			Using scmGetData As New SqlCommand(strSQL, scConnection)

				scmGetData.CommandTimeout = 15
				scmGetData.Parameters.AddRange(aspParams)

				Using sdaGetData As New SqlDataAdapter(scmGetData)

					l_dtData = New clsRalbetoDtSite
					sdaGetData.Fill(l_dtData)

				End Using 'sdaGetData

			End Using 'scmGetData

			Return l_dtData

		Catch ex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSite.GetDataTable: Error retrieving data from table ""Site"": " & ex.Message, ex)

		End Try

	End Function


	Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, _
											ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtSite

		Try

			Dim strSQL As String
			Dim lst_strCriteria As New List(Of String)
			Dim l_dtData As clsRalbetoDtSite

			'**************************************************************************************************
			strSQL = "SELECT " & _
					 "[SiteID], " & _
					 "[Name], " & _
					 "[SpotlessOrderUploadEndpoint], " & _
					 "[SpotlessOrderUploadPassword], " & _
					 "[WebOrderUploadEndpoint], " & _
					 "[WebOrderUploadPassword], " & _
					 "[Enabled] " & _
					 "FROM [Site]"

			For Each spParam As SqlParameter In aspParams

				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If

				' The runtime type of Value decides the operator. Strings get LIKE, while Int32,
				' Boolean, DBNull or Nothing all fall through to equality, because TypeOf ... Is
				' String is False for each of them.
				If TypeOf spParam.Value Is String Then
					lst_strCriteria.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					lst_strCriteria.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If

			Next 'spParam

			If lst_strCriteria.Count > 0 Then
				' Mixed example: "@Name" = "A%" and "@Enabled" = True give " WHERE [Name] LIKE
				' @Name AND [Enabled] = @Enabled".
				strSQL &= " WHERE " & Join(lst_strCriteria.ToArray, " AND ")
			End If

			Using scmGetData As New SqlCommand(strSQL, scConnection)

				scmGetData.CommandTimeout = 15
				scmGetData.Parameters.AddRange(aspParams)

				Using sdaGetData As New SqlDataAdapter(scmGetData)

					l_dtData = New clsRalbetoDtSite
					sdaGetData.Fill(l_dtData)

				End Using 'sdaGetData

			End Using 'scmGetData

			Return l_dtData

		Catch ex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSite.GetDataTable: Error retrieving data from table ""Site"": " & ex.Message, ex)

		End Try

	End Function

	Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, _
												ByVal scConnection As SqlConnection, _
												ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtSite

		Try

			Dim strSQL As String
			Dim lst_strCriteria As New List(Of String)
			Dim l_dtData As clsRalbetoDtSite

			'**************************************************************************************************
			strSQL = "SELECT " & _
					 "[SiteID], " & _
					 "[Name], " & _
					 "[SpotlessOrderUploadEndpoint], " & _
					 "[SpotlessOrderUploadPassword], " & _
					 "[WebOrderUploadEndpoint], " & _
					 "[WebOrderUploadPassword], " & _
					 "[Enabled] " & _
					 "FROM [Site]"

			For Each spParam As SqlParameter In aspParams

				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If

				If TypeOf spParam.Value Is String Then
					lst_strCriteria.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					lst_strCriteria.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If

			Next 'spParam

			If lst_strCriteria.Count > 0 Then
				strSQL &= " WHERE " & Join(lst_strCriteria.ToArray, " AND ")
			End If

			' Appended after the LIKE/equality WHERE clause, as in the other sorted filter
			' variants.
			strSQL &= " ORDER BY " & ValidateSiteOrderBy(strOrderBy)

			Using scmGetData As New SqlCommand(strSQL, scConnection)

				scmGetData.CommandTimeout = 15
				scmGetData.Parameters.AddRange(aspParams)

				Using sdaGetData As New SqlDataAdapter(scmGetData)

					l_dtData = New clsRalbetoDtSite
					sdaGetData.Fill(l_dtData)

				End Using 'sdaGetData

			End Using 'scmGetData

			Return l_dtData

		Catch ex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSite.GetDataTable: Error retrieving data from table ""Site"": " & ex.Message, ex)

		End Try

	End Function

#End Region 'aspParams

#Region "fields"

	''' <summary>
	''' Key lookup: returns the rows whose SiteID equals intSiteID, or an empty table if none match.
	''' The parameter name is fixed, so none of the '@' checks are needed.
	''' </summary>
	Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
											   ByVal intSiteID As Int32) As clsRalbetoDtSite

		Try

			Dim strSQL As String
			Dim l_dtData As clsRalbetoDtSite

			strSQL = "SELECT " & _
					 "[SiteID], " & _
					 "[Name], " & _
					 "[SpotlessOrderUploadEndpoint], " & _
					 "[SpotlessOrderUploadPassword], " & _
					 "[WebOrderUploadEndpoint], " & _
					 "[WebOrderUploadPassword], " & _
					 "[Enabled] " & _
					 "FROM [Site] WHERE [SiteID] = @SiteID"

			Using scmGetData As New SqlCommand(strSQL, scConnection)

				scmGetData.CommandTimeout = 15
				' AddWithValue infers the SQL type from the Int32 argument, so the comparison runs
				' as an integer comparison on the server.
				scmGetData.Parameters.AddWithValue("@SiteID", intSiteID)

				Using sdaGetData As New SqlDataAdapter(scmGetData)

					l_dtData = New clsRalbetoDtSite
					sdaGetData.Fill(l_dtData)

				End Using 'sdaGetData

			End Using 'scmGetData

			Return l_dtData

		Catch ex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSite.GetDataTable: Error retrieving data from table ""Site"": " & ex.Message, ex)

		End Try

	End Function


	''' <summary>
	''' The key lookup with ORDER BY appended in the same literal, directly after the WHERE
	''' condition.
	''' </summary>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
											ByVal scConnection As SqlConnection, _
											   ByVal intSiteID As Int32) As clsRalbetoDtSite

		Try

			Dim strSQL As String
			Dim l_dtData As clsRalbetoDtSite

			strSQL = "SELECT " & _
					 "[SiteID], " & _
					 "[Name], " & _
					 "[SpotlessOrderUploadEndpoint], " & _
					 "[SpotlessOrderUploadPassword], " & _
					 "[WebOrderUploadEndpoint], " & _
					 "[WebOrderUploadPassword], " & _
					 "[Enabled] " & _
					 "FROM [Site] WHERE [SiteID] = @SiteID ORDER BY " & ValidateSiteOrderBy(strOrderBy)

			Using scmGetData As New SqlCommand(strSQL, scConnection)

				scmGetData.CommandTimeout = 15
				scmGetData.Parameters.AddWithValue("@SiteID", intSiteID)

				Using sdaGetData As New SqlDataAdapter(scmGetData)

					l_dtData = New clsRalbetoDtSite
					sdaGetData.Fill(l_dtData)

				End Using 'sdaGetData

			End Using 'scmGetData

			Return l_dtData

		Catch ex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSite.GetDataTable: Error retrieving data from table ""Site"": " & ex.Message, ex)

		End Try

	End Function


#End Region 'fields

#End Region 'GetDataTable

#Region "GetDataSet"

#Region "no parameters"

	''' <summary>
	''' Data set counterpart of the unfiltered GetDataTable, giving callers that work with the typed
	''' data set the same rows.
	''' </summary>
	Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection) As clsRalbetoDsSite

		Try

			Dim strSQL As String
			Dim l_objData As clsRalbetoDsSite

			strSQL = "SELECT " & _
					 "[SiteID], " & _
					 "[Name], " & _
					 "[SpotlessOrderUploadEndpoint], " & _
					 "[SpotlessOrderUploadPassword], " & _
					 "[WebOrderUploadEndpoint], " & _
					 "[WebOrderUploadPassword], " & _
					 "[Enabled] " & _
					 "FROM [Site]"

			Using scmGetData As New SqlCommand(strSQL, scConnection)

				scmGetData.CommandTimeout = 15

				Using sdaGetData As New SqlDataAdapter(scmGetData)

					l_objData = New clsRalbetoDsSite
					' Passing "Site" as the source table name puts the rows into the data set
					' table of that name, which Fill creates if the data set does not already have
					' it. The rows only reach the typed table if its name matches.
					sdaGetData.Fill(l_objData, "Site")

				End Using 'sdaGetData

			End Using 'scmGetData

			Return l_objData

		Catch ex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			' Wrapped in the same way as the table variants, but with a "GetDataSet" prefix in the
			' message.
			Throw New ApplicationException("clsRalbetoDbSite.GetDataSet: Error retrieving data from table ""Site"": " & ex.Message, ex)

		End Try

	End Function

	''' <summary>
	''' Unfiltered data set query ordered by the validated sort text.
	''' </summary>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsRalbetoDsSite

		Try

			Dim strSQL As String
			Dim l_objData As clsRalbetoDsSite

			strSQL = "SELECT " & _
					 "[SiteID], " & _
					 "[Name], " & _
					 "[SpotlessOrderUploadEndpoint], " & _
					 "[SpotlessOrderUploadPassword], " & _
					 "[WebOrderUploadEndpoint], " & _
					 "[WebOrderUploadPassword], " & _
					 "[Enabled] " & _
					 "FROM [Site] ORDER BY " & ValidateSiteOrderBy(strOrderBy)

			Using scmGetData As New SqlCommand(strSQL, scConnection)

				scmGetData.CommandTimeout = 15

				Using sdaGetData As New SqlDataAdapter(scmGetData)

					l_objData = New clsRalbetoDsSite
					sdaGetData.Fill(l_objData, "Site")

				End Using 'sdaGetData

			End Using 'scmGetData

			Return l_objData

		Catch ex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSite.GetDataSet: Error retrieving data from table ""Site"": " & ex.Message, ex)

		End Try

	End Function

#End Region 'no parameters

#Region "aspParams"

	''' <summary>
	''' Data set form of the equality-filtered query; it follows the same parameter naming rules and
	''' AND combination as the GetDataTable overload that takes parameters.
	''' </summary>
	Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
									  ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsSite

		Try

			Dim strSQL As String
			Dim lst_strCriteria As New List(Of String)
			Dim l_objData As clsRalbetoDsSite

			'**************************************************************************************************
			strSQL = "SELECT " & _
					 "[SiteID], " & _
					 "[Name], " & _
					 "[SpotlessOrderUploadEndpoint], " & _
					 "[SpotlessOrderUploadPassword], " & _
					 "[WebOrderUploadEndpoint], " & _
					 "[WebOrderUploadPassword], " & _
					 "[Enabled] " & _
					 "FROM [Site]"

			For Each spParam As SqlParameter In aspParams

				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If

				' For example, "@SiteID" = 3 adds the condition "[SiteID] = @SiteID".
				lst_strCriteria.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)

			Next 'spParam

			If lst_strCriteria.Count > 0 Then
				strSQL &= " WHERE " & Join(lst_strCriteria.ToArray, " AND ")
			End If

			Using scmGetData As New SqlCommand(strSQL, scConnection)

				scmGetData.CommandTimeout = 15
				' Parameters are added only after the SQL text is final, so their names match the
				' conditions built above.
				scmGetData.Parameters.AddRange(aspParams)

				Using sdaGetData As New SqlDataAdapter(scmGetData)

					l_objData = New clsRalbetoDsSite
					sdaGetData.Fill(l_objData, "Site")

				End Using 'sdaGetData

			End Using 'scmGetData

			Return l_objData

		Catch ex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSite.GetDataSet: Error retrieving data from table ""Site"": " & ex.Message, ex)

		End Try

	End Function

	''' <summary>
	''' Equality filter, then ORDER BY, with the result placed in the data set's "Site" table.
	''' </summary>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
										  ByVal scConnection As SqlConnection, _
										  ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsSite

		Try

			Dim strSQL As String
			Dim lst_strCriteria As New List(Of String)
			Dim l_objData As clsRalbetoDsSite

			'**************************************************************************************************
			strSQL = "SELECT " & _
					 "[SiteID], " & _
					 "[Name], " & _
					 "[SpotlessOrderUploadEndpoint], " & _
					 "[SpotlessOrderUploadPassword], " & _
					 "[WebOrderUploadEndpoint], " & _
					 "[WebOrderUploadPassword], " & _
					 "[Enabled] " & _
					 "FROM [Site]"

			For Each spParam As SqlParameter In aspParams

				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If

				lst_strCriteria.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)

			Next 'spParam

			If lst_strCriteria.Count > 0 Then
				strSQL &= " WHERE " & Join(lst_strCriteria.ToArray, " AND ")
			End If

			' A sort order such as "Name ASC, SiteID" becomes "[Name] ASC, [SiteID]" before it is
			' appended.
			strSQL &= " ORDER BY " & ValidateSiteOrderBy(strOrderBy)

			Using scmGetData As New SqlCommand(strSQL, scConnection)

				scmGetData.CommandTimeout = 15
				scmGetData.Parameters.AddRange(aspParams)

				Using sdaGetData As New SqlDataAdapter(scmGetData)

					l_objData = New clsRalbetoDsSite
					sdaGetData.Fill(l_objData, "Site")

				End Using 'sdaGetData

			End Using 'scmGetData

			Return l_objData

		Catch ex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSite.GetDataSet: Error retrieving data from table ""Site"": " & ex.Message, ex)

		End Try

	End Function

	''' <summary>
	''' Data set form of the LIKE filter: string values use LIKE and all other values use equality.
	''' </summary>
	Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, _
										   ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsSite

		Try

			Dim strSQL As String
			Dim lst_strCriteria As New List(Of String)
			Dim l_objData As clsRalbetoDsSite

			'**************************************************************************************************
			strSQL = "SELECT " & _
					 "[SiteID], " & _
					 "[Name], " & _
					 "[SpotlessOrderUploadEndpoint], " & _
					 "[SpotlessOrderUploadPassword], " & _
					 "[WebOrderUploadEndpoint], " & _
					 "[WebOrderUploadPassword], " & _
					 "[Enabled] " & _
					 "FROM [Site]"

			For Each spParam As SqlParameter In aspParams

				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If

				' A string value with no wildcard still goes through LIKE, so callers wanting an
				' exact text match can pass the plain value.
				If TypeOf spParam.Value Is String Then
					lst_strCriteria.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					lst_strCriteria.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If

			Next 'spParam

			If lst_strCriteria.Count > 0 Then
				strSQL &= " WHERE " & Join(lst_strCriteria.ToArray, " AND ")
			End If

			Using scmGetData As New SqlCommand(strSQL, scConnection)

				scmGetData.CommandTimeout = 15
				scmGetData.Parameters.AddRange(aspParams)

				Using sdaGetData As New SqlDataAdapter(scmGetData)

					l_objData = New clsRalbetoDsSite
					sdaGetData.Fill(l_objData, "Site")

				End Using 'sdaGetData

			End Using 'scmGetData

			Return l_objData

		Catch ex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSite.GetDataSet: Error retrieving data from table ""Site"": " & ex.Message, ex)

		End Try

	End Function

	''' <summary>
	''' LIKE filter plus validated sorting, with the result filled into a new typed data set.
	''' </summary>
	Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, _
											   ByVal scConnection As SqlConnection, _
											   ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsSite

		Try

			Dim strSQL As String
			Dim lst_strCriteria As New List(Of String)
			Dim l_objData As clsRalbetoDsSite

			'**************************************************************************************************
			strSQL = "SELECT " & _
					 "[SiteID], " & _
					 "[Name], " & _
					 "[SpotlessOrderUploadEndpoint], " & _
					 "[SpotlessOrderUploadPassword], " & _
					 "[WebOrderUploadEndpoint], " & _
					 "[WebOrderUploadPassword], " & _
					 "[Enabled] " & _
					 "FROM [Site]"

			For Each spParam As SqlParameter In aspParams

				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If

				If TypeOf spParam.Value Is String Then
					lst_strCriteria.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					lst_strCriteria.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If

			Next 'spParam

			If lst_strCriteria.Count > 0 Then
				strSQL &= " WHERE " & Join(lst_strCriteria.ToArray, " AND ")
			End If

			' Appended only after the WHERE clause is complete.
			strSQL &= " ORDER BY " & ValidateSiteOrderBy(strOrderBy)

			Using scmGetData As New SqlCommand(strSQL, scConnection)

				scmGetData.CommandTimeout = 15
				scmGetData.Parameters.AddRange(aspParams)

				Using sdaGetData As New SqlDataAdapter(scmGetData)

					l_objData = New clsRalbetoDsSite
					sdaGetData.Fill(l_objData, "Site")

				End Using 'sdaGetData

			End Using 'scmGetData

			Return l_objData

		Catch ex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSite.GetDataSet: Error retrieving data from table ""Site"": " & ex.Message, ex)

		End Try

	End Function

#End Region 'aspParams

#Region "fields"

	''' <summary>
	''' Data set key lookup by SiteID; no match leaves the "Site" table empty.
	''' </summary>
	Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
									  ByVal intSiteID As Int32) As clsRalbetoDsSite

		Try

			Dim strSQL As String
			Dim l_objData As clsRalbetoDsSite

			strSQL = "SELECT " & _
					 "[SiteID], " & _
					 "[Name], " & _
					 "[SpotlessOrderUploadEndpoint], " & _
					 "[SpotlessOrderUploadPassword], " & _
					 "[WebOrderUploadEndpoint], " & _
					 "[WebOrderUploadPassword], " & _
					 "[Enabled] " & _
					 "FROM [Site] WHERE [SiteID] = @SiteID"

			Using scmGetData As New SqlCommand(strSQL, scConnection)

				scmGetData.CommandTimeout = 15
				' The name "@SiteID" must match the placeholder in the SQL literal above.
				scmGetData.Parameters.AddWithValue("@SiteID", intSiteID)

				Using sdaGetData As New SqlDataAdapter(scmGetData)

					l_objData = New clsRalbetoDsSite
					sdaGetData.Fill(l_objData, "Site")

				End Using 'sdaGetData

			End Using 'scmGetData

			Return l_objData

		Catch ex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSite.GetDataSet: Error retrieving data from table ""Site"": " & ex.Message, ex)

		End Try

	End Function


	''' <summary>
	''' Data set key lookup with the validated ORDER BY appended.
	''' </summary>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
										  ByVal scConnection As SqlConnection, _
										  ByVal intSiteID As Int32) As clsRalbetoDsSite

		Try

			Dim strSQL As String
			Dim l_objData As clsRalbetoDsSite

			strSQL = "SELECT " & _
					 "[SiteID], " & _
					 "[Name], " & _
					 "[SpotlessOrderUploadEndpoint], " & _
					 "[SpotlessOrderUploadPassword], " & _
					 "[WebOrderUploadEndpoint], " & _
					 "[WebOrderUploadPassword], " & _
					 "[Enabled] " & _
					 "FROM [Site] WHERE [SiteID] = @SiteID ORDER BY " & ValidateSiteOrderBy(strOrderBy)

			Using scmGetData As New SqlCommand(strSQL, scConnection)

				scmGetData.CommandTimeout = 15
				scmGetData.Parameters.AddWithValue("@SiteID", intSiteID)

				Using sdaGetData As New SqlDataAdapter(scmGetData)

					l_objData = New clsRalbetoDsSite
					sdaGetData.Fill(l_objData, "Site")

				End Using 'sdaGetData

			End Using 'scmGetData

			Return l_objData

		Catch ex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSite.GetDataSet: Error retrieving data from table ""Site"": " & ex.Message, ex)

		End Try

	End Function


#End Region 'fields

#End Region 'GetDataSet

#Region "helpers"

	'Accepts only the table's columns, optionally bracketed, each optionally followed by ASC or DESC
	Private Shared Function ValidateSiteOrderBy(ByVal strOrderBy As String) As String

		' These spellings are the ones written into the output; matching is case-insensitive, so
		' "siteid" is emitted as "[SiteID]".
		Dim astrColumns() As String = {"SiteID", "Name", "SpotlessOrderUploadEndpoint", "SpotlessOrderUploadPassword", _
									   "WebOrderUploadEndpoint", "WebOrderUploadPassword", "Enabled"}
		' Collects the rebuilt terms in the order the caller gave them.
		Dim lst_strTerms As New List(Of String)

		' If() turns Nothing into an empty string, which splits into one empty term and is
		' rejected below, so a sort order is required. A trailing comma, as in "Name,", also
		' produces an empty term and throws.
		For Each strTerm As String In If(strOrderBy, String.Empty).Split(","c)

			' Splits on spaces and tabs and drops empty pieces, so "Name    DESC" gives two words,
			' while "Name DESC X" gives three and fails.
			Dim astrWords() As String = strTerm.Trim.Split(New Char() {" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)

			' Every term must hold exactly one column and at most one direction word.
			If astrWords.Length < 1 OrElse astrWords.Length > 2 Then
				Throw New ApplicationException("Invalid sort order: " & strOrderBy)
			End If

			' All leading '[' and trailing ']' characters are removed, so "[Name]" and "Name" both
			' match the Name column.
			Dim strColumn As String = astrWords(0).TrimStart("["c).TrimEnd("]"c)
			' FindIndex returns -1 when no allowed name matches, ignoring case.
			Dim intIndex As Integer = Array.FindIndex(astrColumns, Function(strName) String.Equals(strName, strColumn, StringComparison.OrdinalIgnoreCase))

			If intIndex < 0 Then
				Throw New ApplicationException("Invalid sort order: " & strOrderBy)
			End If

			' The term is rebuilt from the array entry, not copied from the caller's text, so only
			' listed names reach the SQL.
			Dim strTermSql As String = "[" & astrColumns(intIndex) & "]"

			If astrWords.Length = 2 Then
				If String.Equals(astrWords(1), "ASC", StringComparison.OrdinalIgnoreCase) OrElse _
				   String.Equals(astrWords(1), "DESC", StringComparison.OrdinalIgnoreCase) Then
					' Any casing of the direction is normalised, so "desc" becomes "DESC"; a term
					' with no direction gets none, and the server's ascending default applies.
					strTermSql &= " " & astrWords(1).ToUpperInvariant
				Else
					Throw New ApplicationException("Invalid sort order: " & strOrderBy)
				End If
			End If

			lst_strTerms.Add(strTermSql)

		Next 'strTerm

		' Example: "name desc, [siteid]" returns "[Name] DESC, [SiteID]".
		Return String.Join(", ", lst_strTerms.ToArray)

	End Function

#End Region 'helpers


End Class
