' Reads rows of the ServiceTasksType table (ID, description and active flag) into typed DataTable
' and DataSet objects. All methods except Fill and FillSort use the caller's SqlConnection and
' SqlTransaction, so the read joins the caller's unit of work; Fill and FillSort open their own
' connection from the global connection string. The filtered overloads build a WHERE clause from
' SqlParameter names: each "@name" maps to column [name] and the conditions are joined with AND.
' The Like variants use LIKE for string values and = for all others, while the plain variants use
' = for every value. The Sort variants add ORDER BY using the result of OrderByTerm, and every
' method rethrows failures other than ThreadAbortException as an ApplicationException that carries
' its own label and holds the original as the inner exception.
Partial Friend NotInheritable Class clsDbServiceTasksType

#Region "Methods"

#Region "GetDataTableLike"


    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtServiceTasksType
        Dim strSQLStatement As String
        Dim spParam As SqlClient.SqlParameter
        Dim asWhere As New List(Of String)

        Try
            ' The same column list appears in every query of this class, so a schema change to
            ' ServiceTasksType has to be made in each of them to keep the filled tables
            ' consistent.
            strSQLStatement = "SELECT [fldServiceTasksTypeID], [fldServiceTasksTypeDescription], [fldServiceTasksTypeActive] FROM [ServiceTasksType]"

            ' The loop only builds SQL text. The values are not spliced into the statement; they
            ' travel as the parameters attached to the command below.
            For Each spParam In aspParams
                ' A name without '@' is rejected before any SQL runs. The ApplicationException
                ' thrown here is caught by the general Catch below and wrapped again, so callers
                ' see it as the inner exception of the method's own ApplicationException.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Only a value whose runtime type is String gets LIKE; Nothing, DBNull, numbers
                ' and Booleans take the equality branch. For example,
                ' "@fldServiceTasksTypeDescription" = "Pump%" gives
                ' "[fldServiceTasksTypeDescription] LIKE @fldServiceTasksTypeDescription", and
                ' "@fldServiceTasksTypeActive" = True gives "[fldServiceTasksTypeActive] =
                ' @fldServiceTasksTypeActive".
                If TypeOf spParam.Value Is String Then
                    ' Trim removes '@' from both ends of the name, so the bracketed text is the
                    ' bare column name and the untouched name serves as the placeholder. A name
                    ' that is not a real column makes the query fail when it runs.
                    asWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] LIKE " & spParam.ParameterName)
                Else
                    asWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] = " & spParam.ParameterName)
                End If
            Next

            ' When there are no conditions, the WHERE keyword is left out, because an empty WHERE
            ' is invalid SQL. Two conditions join as "[A] LIKE @A AND [B] = @B", so a row must
            ' satisfy all of them.
            If asWhere.Count > 0 Then
                strSQLStatement &= " WHERE " & Join(asWhere.ToArray, " AND ")
            End If

            ' SqlCommand requires stTransaction to be the transaction pending on scConnection, or
            ' Nothing when that connection has none pending.
            Using scWeldetraMasterDB As New SqlClient.SqlCommand(strSQLStatement, scConnection, stTransaction)
                ' The timeout is in seconds. A slower read raises a SqlException, which the
                ' general Catch wraps like any other failure.
                scWeldetraMasterDB.CommandTimeout = 30

                ' The parameter objects that produced the WHERE text are the ones attached, so the
                ' placeholder names always match. SqlParameterCollection refuses a parameter that
                ' another command's collection already holds, so each call needs parameter objects
                ' that no earlier command has used.
                scWeldetraMasterDB.Parameters.AddRange(aspParams)
                Using sdaWeldetraMasterDB As New SqlClient.SqlDataAdapter(scWeldetraMasterDB)
                    ' Fill with a DataTable argument loads the rows into that table. A query that
                    ' matches nothing still returns an empty table rather than Nothing.
                    GetDataTableLike = New clsDtServiceTasksType
                    ' SqlDataAdapter.Fill opens the connection if it is closed and closes it again
                    ' afterwards; an already open connection is left open.
                    sdaWeldetraMasterDB.Fill(GetDataTableLike)
                End Using
            End Using
        Catch tex As System.Threading.ThreadAbortException
            ' ThreadAbortException is rethrown as it is, so a thread abort keeps its own type and
            ' is not reported as a data error.
            Throw
        Catch ex As Exception

            ' Every other failure, including the '@' check above, becomes an ApplicationException
            ' that names the table in its message and keeps the original as InnerException.
            Throw New ApplicationException("clsDbServiceTasksType.GetDataTable: Error retrieving data from table ""ServiceTasksType"": " & ex.Message, ex)

        End Try
    End Function

#End Region

#Region "GetDataTableLikeSort"


    ''' <summary>
    ''' Filters exactly as GetDataTableLike does and orders the rows by the term that OrderByTerm
    ''' builds from strOrderBy. strOrderBy comes first because VB requires the ParamArray to be the
    ''' last parameter.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtServiceTasksType
        Dim strSQLStatement As String
        Dim spParam As SqlClient.SqlParameter
        Dim asWhere As New List(Of String)

        Try
            strSQLStatement = "SELECT [fldServiceTasksTypeID], [fldServiceTasksTypeDescription], [fldServiceTasksTypeActive] FROM [ServiceTasksType]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                If TypeOf spParam.Value Is String Then
                    asWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] LIKE " & spParam.ParameterName)
                Else
                    asWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] = " & spParam.ParameterName)
                End If
            Next

            If asWhere.Count > 0 Then
                strSQLStatement &= " WHERE " & Join(asWhere.ToArray, " AND ")
            End If
            ' strOrderBy is appended verbatim after the WHERE clause, because SQL requires ORDER
            ' BY last. It must be a valid ORDER BY list such as "[fldServiceTasksTypeDescription]
            ' DESC".
            strSQLStatement &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' The ORDER BY text is part of the command string; only the filter values reach SQL
            ' Server as parameters.
            Using scWeldetraMasterDB As New SqlClient.SqlCommand(strSQLStatement, scConnection, stTransaction)
                scWeldetraMasterDB.CommandTimeout = 30

                scWeldetraMasterDB.Parameters.AddRange(aspParams)
                Using sdaWeldetraMasterDB As New SqlClient.SqlDataAdapter(scWeldetraMasterDB)
                    GetDataTableLikeSort = New clsDtServiceTasksType
                    sdaWeldetraMasterDB.Fill(GetDataTableLikeSort)
                End Using
            End Using
        Catch tex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception

            Throw New ApplicationException("clsDbServiceTasksType.GetDataTable: Error retrieving data from table ""ServiceTasksType"": " & ex.Message, ex)

        End Try
    End Function

#End Region

#Region "GetDataTable"


    ''' <summary>
    ''' Reads the rows whose ID equals lngfldServiceTasksTypeID into a new typed table. The result
    ''' has at most one row only if the ID column is unique, and an unmatched ID gives an empty
    ''' table rather than an error.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal lngfldServiceTasksTypeID As Long) As clsDtServiceTasksType
        Dim strSQLStatement As String
        Try
            strSQLStatement = "SELECT [fldServiceTasksTypeID], [fldServiceTasksTypeDescription], [fldServiceTasksTypeActive] FROM [ServiceTasksType] WHERE [fldServiceTasksTypeID] = @fldServiceTasksTypeID"
            Using scWeldetraMasterDB As New SqlClient.SqlCommand(strSQLStatement, scConnection, stTransaction)
                scWeldetraMasterDB.CommandTimeout = 30

                ' AddWithValue infers the SQL type from the Long argument, so the ID is sent as
                ' bigint.
                scWeldetraMasterDB.Parameters.AddWithValue("@fldServiceTasksTypeID", lngfldServiceTasksTypeID)
                Using sdaWeldetraMasterDB As New SqlClient.SqlDataAdapter(scWeldetraMasterDB)
                    GetDataTable = New clsDtServiceTasksType
                    sdaWeldetraMasterDB.Fill(GetDataTable)
                End Using
            End Using
        Catch tex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception

            Throw New ApplicationException("clsDbServiceTasksType.GetDataTable: Error retrieving data from table ""ServiceTasksType"": " & ex.Message, ex)

        End Try
    End Function

#End Region

#Region "GetDataTableSort"


    ''' <summary>
    ''' Reads by a single ID as GetDataTable does, with an ORDER BY term from OrderByTerm. The
    ''' ordering only has an effect when more than one row shares the ID.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal lngfldServiceTasksTypeID As Long) As clsDtServiceTasksType
        Dim strSQLStatement As String
        Try
            ' strOrderBy follows the fixed WHERE clause verbatim.
            strSQLStatement = "SELECT [fldServiceTasksTypeID], [fldServiceTasksTypeDescription], [fldServiceTasksTypeActive] FROM [ServiceTasksType] WHERE [fldServiceTasksTypeID] = @fldServiceTasksTypeID ORDER BY " & OrderByTerm(strOrderBy)
            Using scWeldetraMasterDB As New SqlClient.SqlCommand(strSQLStatement, scConnection, stTransaction)
                scWeldetraMasterDB.CommandTimeout = 30

                scWeldetraMasterDB.Parameters.AddWithValue("@fldServiceTasksTypeID", lngfldServiceTasksTypeID)
                Using sdaWeldetraMasterDB As New SqlClient.SqlDataAdapter(scWeldetraMasterDB)
                    GetDataTableSort = New clsDtServiceTasksType
                    sdaWeldetraMasterDB.Fill(GetDataTableSort)
                End Using
            End Using
        Catch tex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception

            Throw New ApplicationException("clsDbServiceTasksType.GetDataTable: Error retrieving data from table ""ServiceTasksType"": " & ex.Message, ex)

        End Try
    End Function

#End Region

#Region "GetDataSet"


    ''' <summary>
    ''' Loads the whole ServiceTasksType table, unfiltered and unsorted, into a new typed DataSet
    ''' within the caller's transaction.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsDsServiceTasksType
        Dim strSQLStatement As String
        Try
            strSQLStatement = "SELECT [fldServiceTasksTypeID], [fldServiceTasksTypeDescription], [fldServiceTasksTypeActive] FROM [ServiceTasksType]"

            Using scWeldetraMasterDB As New SqlClient.SqlCommand(strSQLStatement, scConnection, stTransaction)
                scWeldetraMasterDB.CommandTimeout = 30

                Using sdaWeldetraMasterDB As New SqlClient.SqlDataAdapter(scWeldetraMasterDB)
                    GetDataSet = New clsDsServiceTasksType
                    ' The table name maps the result to the DataSet table of that name. If the
                    ' typed DataSet already defines that table, the rows land in it; otherwise
                    ' Fill creates a table under that name.
                    sdaWeldetraMasterDB.Fill(GetDataSet, "ServiceTasksType")
                End Using
            End Using
        Catch tex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception

            Throw New ApplicationException("clsDbServiceTasksType.GetDataSet: Error retrieving data from table ""ServiceTasksType"": " & ex.Message, ex)

        End Try
    End Function

#End Region

#Region "GetDataSetSort"


    ''' <summary>
    ''' Reads the whole table into a new typed DataSet, ordered by the term that OrderByTerm returns
    ''' for strOrderBy.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsDsServiceTasksType
        Dim strSQLStatement As String
        Try
            ' With no filter, ORDER BY follows the FROM clause directly.
            strSQLStatement = "SELECT [fldServiceTasksTypeID], [fldServiceTasksTypeDescription], [fldServiceTasksTypeActive] FROM [ServiceTasksType] ORDER BY " & OrderByTerm(strOrderBy)

            Using scWeldetraMasterDB As New SqlClient.SqlCommand(strSQLStatement, scConnection, stTransaction)
                scWeldetraMasterDB.CommandTimeout = 30

                Using sdaWeldetraMasterDB As New SqlClient.SqlDataAdapter(scWeldetraMasterDB)
                    GetDataSetSort = New clsDsServiceTasksType
                    sdaWeldetraMasterDB.Fill(GetDataSetSort, "ServiceTasksType")
                End Using
            End Using
        Catch tex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception

            Throw New ApplicationException("clsDbServiceTasksType.GetDataSet: Error retrieving data from table ""ServiceTasksType"": " & ex.Message, ex)

        End Try
    End Function

#End Region

#Region "GetDataSet"


    ''' <summary>
    ''' Exact-match overload. Every parameter becomes an equality condition whatever its value type,
    ''' so a string is compared with = and any '%' in it has no wildcard meaning. Passing no
    ''' parameters returns every row.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsServiceTasksType
        Dim strSQLStatement As String
        Dim spParam As SqlClient.SqlParameter
        Dim asWhere As New List(Of String)

        Try
            strSQLStatement = "SELECT [fldServiceTasksTypeID], [fldServiceTasksTypeDescription], [fldServiceTasksTypeActive] FROM [ServiceTasksType]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' For example, "@fldServiceTasksTypeID" with value 7 yields
                ' "[fldServiceTasksTypeID] = @fldServiceTasksTypeID".
                asWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] = " & spParam.ParameterName)
            Next

            If asWhere.Count > 0 Then
                strSQLStatement &= " WHERE " & Join(asWhere.ToArray, " AND ")
            End If

            Using scWeldetraMasterDB As New SqlClient.SqlCommand(strSQLStatement, scConnection, stTransaction)
                scWeldetraMasterDB.CommandTimeout = 30

                ' The parameters are attached only after the text is built. As in the other
                ' ParamArray overloads, they must not belong to another command's collection.
                scWeldetraMasterDB.Parameters.AddRange(aspParams)
                Using sdaWeldetraMasterDB As New SqlClient.SqlDataAdapter(scWeldetraMasterDB)
                    GetDataSet = New clsDsServiceTasksType
                    sdaWeldetraMasterDB.Fill(GetDataSet, "ServiceTasksType")
                End Using
            End Using
        Catch tex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception

            Throw New ApplicationException("clsDbServiceTasksType.GetDataSet: Error retrieving data from table ""ServiceTasksType"": " & ex.Message, ex)

        End Try
    End Function

#End Region

#Region "GetDataSetSort"


    ''' <summary>
    ''' Filters for exact matches as the ParamArray GetDataSet does, then adds ORDER BY from
    ''' OrderByTerm.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsServiceTasksType
        Dim strSQLStatement As String
        Dim spParam As SqlClient.SqlParameter
        Dim asWhere As New List(Of String)

        Try
            strSQLStatement = "SELECT [fldServiceTasksTypeID], [fldServiceTasksTypeDescription], [fldServiceTasksTypeActive] FROM [ServiceTasksType]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Equality is used even for string values, which separates this method from
                ' GetDataSetLikeSort.
                asWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] = " & spParam.ParameterName)
            Next

            If asWhere.Count > 0 Then
                strSQLStatement &= " WHERE " & Join(asWhere.ToArray, " AND ")
            End If
            ' This runs even when no parameters were given, producing "SELECT ... FROM
            ' [ServiceTasksType] ORDER BY ..." with no WHERE.
            strSQLStatement &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scWeldetraMasterDB As New SqlClient.SqlCommand(strSQLStatement, scConnection, stTransaction)
                scWeldetraMasterDB.CommandTimeout = 30

                scWeldetraMasterDB.Parameters.AddRange(aspParams)
                Using sdaWeldetraMasterDB As New SqlClient.SqlDataAdapter(scWeldetraMasterDB)
                    GetDataSetSort = New clsDsServiceTasksType
                    sdaWeldetraMasterDB.Fill(GetDataSetSort, "ServiceTasksType")
                End Using
            End Using
        Catch tex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception

            Throw New ApplicationException("clsDbServiceTasksType.GetDataSet: Error retrieving data from table ""ServiceTasksType"": " & ex.Message, ex)

        End Try
    End Function

#End Region

#Region "GetDataSetLike"


    ''' <summary>
    ''' DataSet counterpart of GetDataTableLike. String values filter with LIKE, all others with =,
    ''' and the rows go into the DataSet's ServiceTasksType table.
    ''' </summary>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsServiceTasksType
        Dim strSQLStatement As String
        Dim spParam As SqlClient.SqlParameter
        Dim asWhere As New List(Of String)

        Try
            strSQLStatement = "SELECT [fldServiceTasksTypeID], [fldServiceTasksTypeDescription], [fldServiceTasksTypeActive] FROM [ServiceTasksType]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' A string without wildcards, such as "Pump", acts like equality under LIKE, apart
                ' from any '%', '_' or '[' characters the value contains.
                If TypeOf spParam.Value Is String Then
                    asWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] LIKE " & spParam.ParameterName)
                Else
                    asWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] = " & spParam.ParameterName)
                End If
            Next

            If asWhere.Count > 0 Then
                strSQLStatement &= " WHERE " & Join(asWhere.ToArray, " AND ")
            End If

            Using scWeldetraMasterDB As New SqlClient.SqlCommand(strSQLStatement, scConnection, stTransaction)
                scWeldetraMasterDB.CommandTimeout = 30

                scWeldetraMasterDB.Parameters.AddRange(aspParams)
                Using sdaWeldetraMasterDB As New SqlClient.SqlDataAdapter(scWeldetraMasterDB)
                    GetDataSetLike = New clsDsServiceTasksType
                    ' A query that matches nothing returns the DataSet with no rows rather than
                    ' Nothing.
                    sdaWeldetraMasterDB.Fill(GetDataSetLike, "ServiceTasksType")
                End Using
            End Using
        Catch tex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception

            Throw New ApplicationException("clsDbServiceTasksType.GetDataSet: Error retrieving data from table ""ServiceTasksType"": " & ex.Message, ex)

        End Try
    End Function

#End Region

#Region "GetDataSetLikeSort"


    ''' <summary>
    ''' Reads into a DataSet with LIKE filtering, sorted by the OrderByTerm output for strOrderBy.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsServiceTasksType
        Dim strSQLStatement As String
        Dim spParam As SqlClient.SqlParameter
        Dim asWhere As New List(Of String)

        Try
            strSQLStatement = "SELECT [fldServiceTasksTypeID], [fldServiceTasksTypeDescription], [fldServiceTasksTypeActive] FROM [ServiceTasksType]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' The type test is made for each parameter, so one call can combine a LIKE on the
                ' description with an equality on the active flag.
                If TypeOf spParam.Value Is String Then
                    asWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] LIKE " & spParam.ParameterName)
                Else
                    asWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] = " & spParam.ParameterName)
                End If
            Next

            If asWhere.Count > 0 Then
                strSQLStatement &= " WHERE " & Join(asWhere.ToArray, " AND ")
            End If
            ' The ORDER BY goes after the WHERE clause built above, and its term is not
            ' parameterized.
            strSQLStatement &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scWeldetraMasterDB As New SqlClient.SqlCommand(strSQLStatement, scConnection, stTransaction)
                scWeldetraMasterDB.CommandTimeout = 30

                scWeldetraMasterDB.Parameters.AddRange(aspParams)
                Using sdaWeldetraMasterDB As New SqlClient.SqlDataAdapter(scWeldetraMasterDB)
                    GetDataSetLikeSort = New clsDsServiceTasksType
                    sdaWeldetraMasterDB.Fill(GetDataSetLikeSort, "ServiceTasksType")
                End Using
            End Using
        Catch tex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception

            Throw New ApplicationException("clsDbServiceTasksType.GetDataSet: Error retrieving data from table ""ServiceTasksType"": " & ex.Message, ex)

        End Try
    End Function

#End Region

#Region "GetDataSet"


    ''' <summary>
    ''' Reads by a single ID into a new typed DataSet. The query and behaviour match GetRecord with
    ''' an ID; only the error label differs.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal lngfldServiceTasksTypeID As Long) As clsDsServiceTasksType
        Dim strSQLStatement As String

        Try
            strSQLStatement = "SELECT [fldServiceTasksTypeID], [fldServiceTasksTypeDescription], [fldServiceTasksTypeActive] FROM [ServiceTasksType] WHERE [fldServiceTasksTypeID] = @fldServiceTasksTypeID"
            Using scWeldetraMasterDB As New SqlClient.SqlCommand(strSQLStatement, scConnection, stTransaction)
                scWeldetraMasterDB.CommandTimeout = 30

                ' This name must match the placeholder in the statement text above; a mismatch
                ' makes SQL Server report an undeclared variable.
                scWeldetraMasterDB.Parameters.AddWithValue("@fldServiceTasksTypeID", lngfldServiceTasksTypeID)
                Using sdaWeldetraMasterDB As New SqlClient.SqlDataAdapter(scWeldetraMasterDB)
                    GetDataSet = New clsDsServiceTasksType
                    sdaWeldetraMasterDB.Fill(GetDataSet, "ServiceTasksType")
                End Using
            End Using
        Catch tex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception

            Throw New ApplicationException("clsDbServiceTasksType.GetDataSet: Error retrieving data from table ""ServiceTasksType"": " & ex.Message, ex)

        End Try
    End Function

#End Region

#Region "GetRecord"


    ''' <summary>
    ''' Loads the rows with the given ID into a new typed DataSet. Only the ID filter limits the
    ''' result, so a "not found" case shows up as an empty ServiceTasksType table, not as an
    ''' exception.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal lngfldServiceTasksTypeID As Long) As clsDsServiceTasksType
        Dim strSQLStatement As String

        Try
            strSQLStatement = "SELECT [fldServiceTasksTypeID], [fldServiceTasksTypeDescription], [fldServiceTasksTypeActive] FROM [ServiceTasksType] WHERE [fldServiceTasksTypeID] = @fldServiceTasksTypeID"
            Using scWeldetraMasterDB As New SqlClient.SqlCommand(strSQLStatement, scConnection, stTransaction)
                scWeldetraMasterDB.CommandTimeout = 30

                scWeldetraMasterDB.Parameters.AddWithValue("@fldServiceTasksTypeID", lngfldServiceTasksTypeID)
                Using sdaWeldetraMasterDB As New SqlClient.SqlDataAdapter(scWeldetraMasterDB)
                    GetRecord = New clsDsServiceTasksType
                    ' The rows go into the DataSet's ServiceTasksType table, which is where
                    ' callers read the record from.
                    sdaWeldetraMasterDB.Fill(GetRecord, "ServiceTasksType")
                End Using
            End Using
        Catch tex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception

            Throw New ApplicationException("clsDbServiceTasksType.GetRecord: Error retrieving data from table ""ServiceTasksType"": " & ex.Message, ex)

        End Try
    End Function

#End Region

#Region "GetRecord"


    Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsServiceTasksType
        Dim strSQLStatement As String
        Dim spParam As SqlClient.SqlParameter
        Dim asWhere As New List(Of String)

        Try
            strSQLStatement = "SELECT [fldServiceTasksTypeID], [fldServiceTasksTypeDescription], [fldServiceTasksTypeActive] FROM [ServiceTasksType]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Uses equality only, unlike GetRecordLike, so string values are matched
                ' literally.
                asWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] = " & spParam.ParameterName)
            Next

            If asWhere.Count > 0 Then
                strSQLStatement &= " WHERE " & Join(asWhere.ToArray, " AND ")
            End If

            Using scWeldetraMasterDB As New SqlClient.SqlCommand(strSQLStatement, scConnection, stTransaction)
                scWeldetraMasterDB.CommandTimeout = 30

                scWeldetraMasterDB.Parameters.AddRange(aspParams)
                Using sdaWeldetraMasterDB As New SqlClient.SqlDataAdapter(scWeldetraMasterDB)
                    GetRecord = New clsDsServiceTasksType
                    sdaWeldetraMasterDB.Fill(GetRecord, "ServiceTasksType")
                End Using
            End Using
        Catch tex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception

            Throw New ApplicationException("clsDbServiceTasksType.GetRecord: Error retrieving data from table ""ServiceTasksType"": " & ex.Message, ex)

        End Try
    End Function

#End Region

#Region "GetRecordLike"


    ''' <summary>
    ''' Looks up records with the Like rule: string-valued parameters filter with LIKE, all others
    ''' with =, and the conditions are joined by AND.
    ''' </summary>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsServiceTasksType
        Dim strSQLStatement As String
        Dim spParam As SqlClient.SqlParameter
        Dim asWhere As New List(Of String)

        Try
            strSQLStatement = "SELECT [fldServiceTasksTypeID], [fldServiceTasksTypeDescription], [fldServiceTasksTypeActive] FROM [ServiceTasksType]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' A string value of "%" matches every non-NULL value in that column, so a broad
                ' pattern can return many rows.
                If TypeOf spParam.Value Is String Then
                    asWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] LIKE " & spParam.ParameterName)
                Else
                    asWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] = " & spParam.ParameterName)
                End If
            Next

            If asWhere.Count > 0 Then
                strSQLStatement &= " WHERE " & Join(asWhere.ToArray, " AND ")
            End If

            Using scWeldetraMasterDB As New SqlClient.SqlCommand(strSQLStatement, scConnection, stTransaction)
                scWeldetraMasterDB.CommandTimeout = 30

                scWeldetraMasterDB.Parameters.AddRange(aspParams)
                Using sdaWeldetraMasterDB As New SqlClient.SqlDataAdapter(scWeldetraMasterDB)
                    GetRecordLike = New clsDsServiceTasksType
                    sdaWeldetraMasterDB.Fill(GetRecordLike, "ServiceTasksType")
                End Using
            End Using
        Catch tex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception

            Throw New ApplicationException("clsDbServiceTasksType.GetRecord: Error retrieving data from table ""ServiceTasksType"": " & ex.Message, ex)

        End Try
    End Function

#End Region

#Region "Fill"


    ''' <summary>
    ''' Adds all ServiceTasksType rows to a DataSet that the caller owns. It uses a connection of
    ''' its own and no transaction, so it cannot take part in a caller's transaction.
    ''' </summary>
    Friend Shared Overloads Sub Fill(ByVal dsDataSet As DataSet)
        Dim strSQLStatement As String

        Try
            strSQLStatement = "SELECT [fldServiceTasksTypeID], [fldServiceTasksTypeDescription], [fldServiceTasksTypeActive] FROM [ServiceTasksType]"

            ' The connection string comes from the program's global settings, and the Using block
            ' disposes the connection even when the read throws.
            Using scDb As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                ' The connection is opened explicitly so it stays open across the command and the
                ' adapter; otherwise the adapter's Fill would open and close it itself.
                scDb.Open()

                Using scWeldetraMasterDB As New SqlClient.SqlCommand(strSQLStatement, scDb)
                    scWeldetraMasterDB.CommandTimeout = 30

                    Using sdaWeldetraMasterDB As New SqlClient.SqlDataAdapter(scWeldetraMasterDB)
                        ' Fill adds rows to any existing ServiceTasksType table in dsDataSet. If a
                        ' primary key is defined, rows with a matching key are refreshed instead
                        ' of duplicated; without one, calling Fill twice doubles the rows.
                        sdaWeldetraMasterDB.Fill(dsDataSet, "ServiceTasksType")
                    End Using
                End Using

                ' Close runs only when the read succeeds; after an exception, the Using block's
                ' dispose closes the connection.
                scDb.Close()
            End Using
        Catch tex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception

            Throw New ApplicationException("clsDbServiceTasksType.Fill: Error retrieving data from table ""ServiceTasksType"": " & ex.Message, ex)

        End Try
    End Sub

#End Region

#Region "FillSort"


    ''' <summary>
    ''' Works like Fill but sorts by the OrderByTerm output for strOrderBy. The DataSet comes first
    ''' here, whereas in the other Sort methods strOrderBy leads.
    ''' </summary>
    Friend Shared Overloads Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String)
        Dim strSQLStatement As String

        Try
            ' Sorting happens in SQL, and new rows are added to the table in the order SQL Server
            ' returns them.
            strSQLStatement = "SELECT [fldServiceTasksTypeID], [fldServiceTasksTypeDescription], [fldServiceTasksTypeActive] FROM [ServiceTasksType] ORDER BY " & OrderByTerm(strOrderBy)

            Using scDb As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                scDb.Open()

                Using scWeldetraMasterDB As New SqlClient.SqlCommand(strSQLStatement, scDb)
                    scWeldetraMasterDB.CommandTimeout = 30

                    Using sdaWeldetraMasterDB As New SqlClient.SqlDataAdapter(scWeldetraMasterDB)
                        ' The same add-or-refresh rules as in Fill apply to rows already in the
                        ' ServiceTasksType table.
                        sdaWeldetraMasterDB.Fill(dsDataSet, "ServiceTasksType")
                    End Using
                End Using

                scDb.Close()
            End Using
        Catch tex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception

            Throw New ApplicationException("clsDbServiceTasksType.Fill: Error retrieving data from table ""ServiceTasksType"": " & ex.Message, ex)

        End Try
    End Sub

#End Region

#End Region

End Class
