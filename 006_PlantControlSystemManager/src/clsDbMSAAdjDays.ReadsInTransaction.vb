Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbMSAAdjDays

#Region "Selects"

    ''' <summary>
    ''' Gets a  clsDtMSAAdjDays  object populated with all the records
    ''' </summary>
    ''' <param name="scConnection">Active connection to the database</param>
    ''' <param name="stTransaction">Active transaction on the database or Nothing</param>
    ''' <returns>clsDtMSAAdjDays</returns>
    ''' <remarks>On any errors a run time exception is raised that the user should catch and handle accordingly</remarks>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction _
    ) As clsDtMSAAdjDays

        Try
            'create sql select statement
            Dim stSql As String = "SELECT [fldMSAAdjDay], [fldMSAAdjValue] FROM [MSAAdjDays]"

            'create sql command object
            Using scCommand As New SqlClient.SqlCommand(stSql, scConnection, stTransaction)
                ' Thirty seconds; a query running longer fails with a timeout error, which the
                ' handler below wraps like any other failure.
                scCommand.CommandTimeout = 30

                'create data adapter
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    'create and fill the data set
                    Dim dtTable = New clsDtMSAAdjDays()
                    ' Fill opens a closed connection and closes it again afterwards, but leaves an
                    ' already open connection open. When the connection has a running transaction,
                    ' stTransaction must be that same transaction or the command fails.
                    sdaAdapter.Fill(dtTable)
                    'return the data table
                    Return dtTable

                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            ' Rethrown as is so the abort reaches the caller itself instead of being turned into
            ' an ApplicationException by the handler below.
            Throw
        Catch ex As Exception
            ' The original exception is kept as InnerException; only its message text is copied
            ' into the new message, after the method and table prefix.
            Throw New ApplicationException("clsDbMSAAdjDays.GetDataTable: Error retrieving data from table ""MSAAdjDays"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Gets a clsDtMSAAdjDays object populated with all the records
    ''' </summary>
    ''' <param name="scConnection">Active connection to the database</param>
    ''' <param name="stTransaction">Active transaction on the database or Nothing</param>
    ''' <param name="strOrderBy">Name of the field to sort by</param>
    ''' <returns>clsDtMSAAdjDays</returns>
    ''' <remarks>On any errors a run time exception is raised that the user should catch and handle accordingly</remarks>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection _
        , ByVal stTransaction As SqlTransaction _
    ) As clsDtMSAAdjDays

        ' CheckOrderByClause runs inside the Try, so a rejected sort expression reaches the caller
        ' as an ApplicationException wrapping the one it throws.
        Try
            'create sql select statement
            Dim stSql As String = "SELECT [fldMSAAdjDay], [fldMSAAdjValue] FROM [MSAAdjDays] ORDER BY " & CheckOrderByClause(strOrderBy)

            'create sql command object
            Using scCommand As New SqlClient.SqlCommand(stSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                'create data adapter
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    'create and fill the data set
                    Dim dtTable = New clsDtMSAAdjDays()
                    sdaAdapter.Fill(dtTable)
                    'return the data table
                    Return dtTable

                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbMSAAdjDays.GetDataTable: Error retrieving data from table ""MSAAdjDays"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Gets a clsDtMSAAdjDays object populated with records based on filter parameters
    ''' </summary>
    ''' <param name="scConnection">Active connection to the database</param>
    ''' <param name="stTransaction">Active transaction on the database or Nothing</param>
    ''' <param name="aspParams">Array of sql parameters to use as filter criteria</param>
    ''' <returns>clsDtMSAAdjDays</returns>
    ''' <remarks>On any errors a run time exception is raised that the user should catch and handle accordingly</remarks>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction _
        , ByVal ParamArray aspParams As SqlParameter()) As clsDtMSAAdjDays
        Try
            ' Stays empty when no parameters are passed; then no WHERE is added and every row is
            ' returned. An explicit Nothing in place of the array fails in the loop below and is
            ' wrapped like any other error.
            Dim lstWhere As New List(Of String)
            'create sql select statement
            Dim stSql As String = "SELECT [fldMSAAdjDay], [fldMSAAdjValue] FROM [MSAAdjDays]"

            'set sql where condition based on sql parameters
            For Each spParam As SqlParameter In aspParams
                ' The parameter name is used twice. Trimmed of '@' it becomes the column, and
                ' whole it is the placeholder, so "@fldMSAAdjDay" yields "[fldMSAAdjDay] =
                ' @fldMSAAdjDay". Without the leading '@' the placeholder would be read by the
                ' server as a column name.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            'if where conditions then append to select statmemt
            If lstWhere.Count > 0 Then
                ' Conditions are joined with AND, so every parameter must match. Two parameters
                ' give "WHERE [fldMSAAdjDay] = @fldMSAAdjDay AND [fldMSAAdjValue] =
                ' @fldMSAAdjValue".
                stSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            'create sql command object
            Using scCommand As New SqlClient.SqlCommand(stSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                ' The caller's own SqlParameter objects are attached here. A SqlParameter can
                ' belong to only one command's collection, so the same objects cannot be passed to
                ' a second call.
                scCommand.Parameters.AddRange(aspParams)

                'create data adapter
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    'create and fill the data set
                    Dim dtTable = New clsDtMSAAdjDays()
                    ' Fill places result columns into the typed table by column name, so the names
                    ' in the SELECT list must match the table's columns.
                    sdaAdapter.Fill(dtTable)
                    'return the data table
                    Return dtTable


                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbMSAAdjDays.GetDataTable: Error retrieving data from table ""MSAAdjDays"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Gets a clsDtMSAAdjDays object populated with records based on filter parameters
    ''' </summary>
    ''' <param name="scConnection">Active connection to the database</param>
    ''' <param name="stTransaction">Active transaction on the database or Nothing</param>
    ''' <param name="strOrderBy">Name of the field to sort by</param>
    ''' <param name="aspParams">Array of sql parameters to use as filter criteria</param>
    ''' <returns>clsDtMSAAdjDays</returns>
    ''' <remarks>On any errors a run time exception is raised that the user should catch and handle accordingly</remarks>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction _
        , ByVal ParamArray aspParams As SqlParameter()) As clsDtMSAAdjDays
        Try
            Dim lstWhere As New List(Of String)
            'create sql select statement
            Dim stSql As String = "SELECT [fldMSAAdjDay], [fldMSAAdjValue] FROM [MSAAdjDays]"

            'set sql where condition based on sql parameters
            For Each spParam As SqlParameter In aspParams
                ' Same rule as in the unsorted overload: the trimmed name is the column and the
                ' whole name is the placeholder.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            'if where conditions then append to select statmemt
            If lstWhere.Count > 0 Then
                ' The WHERE part must be in place before ORDER BY is appended below, because SQL
                ' Server requires WHERE to come before ORDER BY.
                stSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If
            'set order by
            stSql &= " ORDER BY " & CheckOrderByClause(strOrderBy)

            'create sql command object
            Using scCommand As New SqlClient.SqlCommand(stSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                ' These parameter objects become attached to this command and cannot be passed to
                ' another call.
                scCommand.Parameters.AddRange(aspParams)

                'create data adapter
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    'create and fill the data set
                    Dim dtTable = New clsDtMSAAdjDays()
                    sdaAdapter.Fill(dtTable)
                    'return the data table
                    Return dtTable

                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbMSAAdjDays.GetDataTable: Error retrieving data from table ""MSAAdjDays"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Gets a clsDtMSAAdjDays object populated with records based on filter parameters using like
    ''' </summary>
    ''' <param name="scConnection">Active connection to the database</param>
    ''' <param name="stTransaction">Active transaction on the database or Nothing</param>
    ''' <param name="aspParams">Array of sql parameters to use as filter criteria</param>
    ''' <returns>clsDtMSAAdjDays</returns>
    ''' <remarks>Only string type parameters should be used for like comparisons. On any errors a run time exception is raised that the user should catch and handle accordingly</remarks>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction _
        , ByVal ParamArray aspParams As SqlParameter()) As clsDtMSAAdjDays
        Try
            Dim lstWhere As New List(Of String)
            'create sql select statement
            Dim stSql As String = "SELECT [fldMSAAdjDay], [fldMSAAdjValue] FROM [MSAAdjDays]"

            'set sql where condition based on sql parameters
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' The choice follows the runtime type of Value, not SqlDbType. So a string value
                ' always gives LIKE, and the caller must put any % or _ wildcards into it; "1%"
                ' matches every value starting with 1. A Nothing or DBNull value falls to the
                ' equality branch.
                If TypeOf spParam.Value Is String Then
                    'if sql parameter is string then use a like condition
                    lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    'if sql parameter is not string then use a equal condition
                    lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            'if where conditions then append to select statmemt
            If lstWhere.Count > 0 Then
                stSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            'create sql command object
            Using scCommand As New SqlClient.SqlCommand(stSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                'create data adapter
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    'create and fill the data set
                    Dim dtTable = New clsDtMSAAdjDays()
                    sdaAdapter.Fill(dtTable)
                    'return the data table
                    Return dtTable

                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbMSAAdjDays.GetDataTable: Error retrieving data from table ""MSAAdjDays"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Gets a clsDtMSAAdjDays object populated with records based on filter parameters using like
    ''' </summary>
    ''' <param name="scConnection">Active connection to the database</param>
    ''' <param name="stTransaction">Active transaction on the database or Nothing</param>
    ''' <param name="strOrderBy">Name of the field to sort by</param>
    ''' <param name="aspParams">Array of sql parameters to use as filter criteria</param>
    ''' <returns>clsDtMSAAdjDays</returns>
    ''' <remarks>Only string type parameters should be used for like comparisons. On any errors a run time exception is raised that the user should catch and handle accordingly</remarks>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction _
        , ByVal ParamArray aspParams As SqlParameter()) As clsDtMSAAdjDays
        Try
            Dim lstWhere As New List(Of String)
            'create sql select statement
            Dim stSql As String = "SELECT [fldMSAAdjDay], [fldMSAAdjValue] FROM [MSAAdjDays]"

            'set sql where condition based on sql parameters
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' As in GetDataTableLike, a string value gives LIKE with the caller's own
                ' wildcards; any other value, including Nothing or DBNull, gives equality.
                If TypeOf spParam.Value Is String Then
                    'if sql parameter is string then use a like condition
                    lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    'if sql parameter is not string then use a equal condition
                    lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            'if where conditions then append to select statmemt
            If lstWhere.Count > 0 Then
                ' The WHERE part must be in place before ORDER BY is appended below.
                stSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If
            'set order by
            stSql &= " ORDER BY " & CheckOrderByClause(strOrderBy)

            'create sql command object
            Using scCommand As New SqlClient.SqlCommand(stSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                ' These parameter objects become attached to this command and cannot be passed to
                ' another call.
                scCommand.Parameters.AddRange(aspParams)

                'create data adapter
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    'create and fill the data set
                    Dim dtTable = New clsDtMSAAdjDays()
                    sdaAdapter.Fill(dtTable)
                    'return the data table
                    Return dtTable

                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbMSAAdjDays.GetDataTable: Error retrieving data from table ""MSAAdjDays"": " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Gets a  clsDtMSAAdjDays  object populated with the specific record
    ''' </summary>
    ''' <param name="scConnection">Active connection to the database</param>
    ''' <param name="stTransaction">Active transaction on the database or Nothing</param>
    ''' <param name="intfldMSAAdjDay">Value of the fldMSAAdjDay record field key</param>
    ''' <returns>clsDtMSAAdjDays</returns>
    ''' <remarks>The expected resultant records from this query are 0 or 1. On any errors a run time exception is raised that the user should catch and handle accordingly</remarks>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction _
         , ByVal intfldMSAAdjDay As Int32) As clsDtMSAAdjDays

        ' A key with no matching row gives an empty table, not an error.
        Try
            'create sql select statement
            Dim stSql As String = "SELECT [fldMSAAdjDay], [fldMSAAdjValue] FROM [MSAAdjDays] WHERE [fldMSAAdjDay] = @fldMSAAdjDay"

            'create sql command object
            Using scCommand As New SqlClient.SqlCommand(stSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                ' AddWithValue takes the SQL type from the Int32 argument, so the key is sent as
                ' an int value.
                scCommand.Parameters.AddWithValue("@fldMSAAdjDay", intfldMSAAdjDay)

                'create data adapter
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    'create and fill the dataset
                    Dim dtTable = New clsDtMSAAdjDays()
                    sdaAdapter.Fill(dtTable)
                    'return the datatable
                    Return dtTable

                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbMSAAdjDays.GetDataTable: Error retrieving data from table ""MSAAdjDays"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Gets a clsDtMSAAdjDays object populated with the specific record
    ''' </summary>
    ''' <param name="scConnection">Active connection to the database</param>
    ''' <param name="stTransaction">Active transaction on the database or Nothing</param>
    ''' <param name="strOrderBy">Name of the field to sort by</param>
    ''' <param name="intfldMSAAdjDay">Value of the fldMSAAdjDay record field key</param>
    ''' <returns>clsDtMSAAdjDays</returns>
    ''' <remarks>The expected resultant records from this query are 0 or 1. On any errors a run time exception is raised that the user should catch and handle accordingly</remarks>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction _
         , ByVal intfldMSAAdjDay As Int32) As clsDtMSAAdjDays

        ' The sort expression is still checked and applied here, even though the key normally
        ' selects one row at most.
        Try
            'create sql select statement
            Dim stSql As String = "SELECT [fldMSAAdjDay], [fldMSAAdjValue] FROM [MSAAdjDays] WHERE [fldMSAAdjDay] = @fldMSAAdjDay ORDER BY " & CheckOrderByClause(strOrderBy)

            'create sql command object
            Using scCommand As New SqlClient.SqlCommand(stSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@fldMSAAdjDay", intfldMSAAdjDay)

                'create data adapter
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    'create and fill the dataset
                    Dim dtTable = New clsDtMSAAdjDays()
                    sdaAdapter.Fill(dtTable)
                    'return the datatable
                    Return dtTable

                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbMSAAdjDays.GetDataTable: Error retrieving data from table ""MSAAdjDays"": " & ex.Message, ex)
        End Try

    End Function
    ''' <summary>
    ''' Gets a  clsDsMSAAdjDays  object populated with all the records
    ''' </summary>
    ''' <param name="scConnection">Active connection to the database</param>
    ''' <param name="stTransaction">Active transaction on the database or Nothing</param>
    ''' <returns>clsDsMSAAdjDays</returns>
    ''' <remarks>On any errors a run time exception is raised that the user should catch and handle accordingly</remarks>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction _
    ) As clsDsMSAAdjDays

        Try
            'create sql select statement
            Dim stSql As String = "SELECT [fldMSAAdjDay], [fldMSAAdjValue] FROM [MSAAdjDays]"

            'create sql command object
            Using scCommand As New SqlClient.SqlCommand(stSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                'create data adapter
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    'create and fill the data set
                    Dim dsDataSet = New clsDsMSAAdjDays()
                    ' Rows go into the data set table named "MSAAdjDays". If the data set has no
                    ' table of that name, Fill adds a new one with that name.
                    sdaAdapter.Fill(dsDataSet, "MSAAdjDays")
                    'return the data set
                    Return dsDataSet

                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbMSAAdjDays.GetDataSet: Error retrieving data from table ""MSAAdjDays"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Gets a clsDsMSAAdjDays object populated with all the records
    ''' </summary>
    ''' <param name="scConnection">Active connection to the database</param>
    ''' <param name="stTransaction">Active transaction on the database or Nothing</param>
    ''' <param name="strOrderBy">Name of the field to sort by</param>
    ''' <returns>clsDsMSAAdjDays</returns>
    ''' <remarks>On any errors a run time exception is raised that the user should catch and handle accordingly</remarks>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection _
        , ByVal stTransaction As SqlTransaction _
    ) As clsDsMSAAdjDays

        ' As in GetDataTableSort, a rejected sort expression is wrapped by the handler below, and
        ' Nothing or an empty string is appended unchanged.
        Try
            'create sql select statement
            Dim stSql As String = "SELECT [fldMSAAdjDay], [fldMSAAdjValue] FROM [MSAAdjDays] ORDER BY " & CheckOrderByClause(strOrderBy)

            'create sql command object
            Using scCommand As New SqlClient.SqlCommand(stSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                'create data adapter
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    'create and fill the data set
                    Dim dsDataSet = New clsDsMSAAdjDays()
                    sdaAdapter.Fill(dsDataSet, "MSAAdjDays")
                    'return the data set
                    Return dsDataSet

                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbMSAAdjDays.GetDataSet: Error retrieving data from table ""MSAAdjDays"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Gets a clsDsMSAAdjDays object populated with records based on filter parameters
    ''' </summary>
    ''' <param name="scConnection">Active connection to the database</param>
    ''' <param name="stTransaction">Active transaction on the database or Nothing</param>
    ''' <param name="aspParams">Array of sql parameters to use as filter criteria</param>
    ''' <returns>clsDsMSAAdjDays</returns>
    ''' <remarks>On any errors a run time exception is raised that the user should catch and handle accordingly</remarks>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction _
        , ByVal ParamArray aspParams As SqlParameter()) As clsDsMSAAdjDays
        Try
            Dim lstWhere As New List(Of String)
            'create sql select statement
            Dim stSql As String = "SELECT [fldMSAAdjDay], [fldMSAAdjValue] FROM [MSAAdjDays]"

            'set sql where condition based on sql parameters
            For Each spParam As SqlParameter In aspParams
                ' The trimmed name is the column and the whole name is the placeholder, so the
                ' leading '@' is required.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            'if where conditions then append to select statmemt
            If lstWhere.Count > 0 Then
                ' Conditions are joined with AND; with no parameters no WHERE is added and all
                ' rows are returned.
                stSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            'create sql command object
            Using scCommand As New SqlClient.SqlCommand(stSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                ' These parameter objects become attached to this command and cannot be passed to
                ' another call.
                scCommand.Parameters.AddRange(aspParams)

                'create data adapter
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    'create and fill the data set
                    Dim dsDataSet = New clsDsMSAAdjDays()
                    ' Rows go into the data set table named "MSAAdjDays"; Fill adds that table if
                    ' the data set lacks it.
                    sdaAdapter.Fill(dsDataSet, "MSAAdjDays")
                    'return the data set
                    Return dsDataSet

                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbMSAAdjDays.GetDataSet: Error retrieving data from table ""MSAAdjDays"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Gets a clsDsMSAAdjDays object populated with records based on filter parameters
    ''' </summary>
    ''' <param name="scConnection">Active connection to the database</param>
    ''' <param name="stTransaction">Active transaction on the database or Nothing</param>
    ''' <param name="strOrderBy">Name of the field to sort by</param>
    ''' <param name="aspParams">Array of sql parameters to use as filter criteria</param>
    ''' <returns>clsDsMSAAdjDays</returns>
    ''' <remarks>On any errors a run time exception is raised that the user should catch and handle accordingly</remarks>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction _
        , ByVal ParamArray aspParams As SqlParameter()) As clsDsMSAAdjDays
        Try
            Dim lstWhere As New List(Of String)
            'create sql select statement
            Dim stSql As String = "SELECT [fldMSAAdjDay], [fldMSAAdjValue] FROM [MSAAdjDays]"

            'set sql where condition based on sql parameters
            For Each spParam As SqlParameter In aspParams
                ' The trimmed name is the column and the whole name is the placeholder, so the
                ' leading '@' is required.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            'if where conditions then append to select statmemt
            If lstWhere.Count > 0 Then
                ' The WHERE part must be in place before ORDER BY is appended below.
                stSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If
            'set order by
            stSql &= " ORDER BY " & CheckOrderByClause(strOrderBy)

            'create sql command object
            Using scCommand As New SqlClient.SqlCommand(stSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                ' These parameter objects become attached to this command and cannot be passed to
                ' another call.
                scCommand.Parameters.AddRange(aspParams)

                'create data adapter
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    'create and fill the data set
                    Dim dsDataSet = New clsDsMSAAdjDays()
                    sdaAdapter.Fill(dsDataSet, "MSAAdjDays")
                    'return the data set
                    Return dsDataSet

                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbMSAAdjDays.GetDataSet: Error retrieving data from table ""MSAAdjDays"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Gets a clsDsMSAAdjDays object populated with records based on filter parameters using like
    ''' </summary>
    ''' <param name="scConnection">Active connection to the database</param>
    ''' <param name="stTransaction">Active transaction on the database or Nothing</param>
    ''' <param name="aspParams">Array of sql parameters to use as filter criteria</param>
    ''' <returns>clsDsMSAAdjDays</returns>
    ''' <remarks>Only string type parameters should be used for like comparisons. On any errors a run time exception is raised that the user should catch and handle accordingly</remarks>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction _
        , ByVal ParamArray aspParams As SqlParameter()) As clsDsMSAAdjDays
        Try
            Dim lstWhere As New List(Of String)
            'create sql select statement
            Dim stSql As String = "SELECT [fldMSAAdjDay], [fldMSAAdjValue] FROM [MSAAdjDays]"

            'set sql where condition based on sql parameters
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' A string value gives LIKE with the caller's own % or _ wildcards; any other
                ' value, including Nothing or DBNull, gives equality.
                If TypeOf spParam.Value Is String Then
                    'if sql parameter is string then use a like condition
                    lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    'if sql parameter is not string then use a equal condition
                    lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            'if where conditions then append to select statmemt
            If lstWhere.Count > 0 Then
                stSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            'create sql command object
            Using scCommand As New SqlClient.SqlCommand(stSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                ' These parameter objects become attached to this command and cannot be passed to
                ' another call.
                scCommand.Parameters.AddRange(aspParams)

                'create data adapter
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    'create and fill the data set
                    Dim dsDataSet = New clsDsMSAAdjDays()
                    sdaAdapter.Fill(dsDataSet, "MSAAdjDays")
                    'return the data set
                    Return dsDataSet

                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbMSAAdjDays.GetDataSet: Error retrieving data from table ""MSAAdjDays"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Gets a clsDsMSAAdjDays object populated with records based on filter parameters using like
    ''' </summary>
    ''' <param name="scConnection">Active connection to the database</param>
    ''' <param name="stTransaction">Active transaction on the database or Nothing</param>
    ''' <param name="strOrderBy">Name of the field to sort by</param>
    ''' <param name="aspParams">Array of sql parameters to use as filter criteria</param>
    ''' <returns>clsDsMSAAdjDays</returns>
    ''' <remarks>Only string type parameters should be used for like comparisons. On any errors a run time exception is raised that the user should catch and handle accordingly</remarks>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction _
        , ByVal ParamArray aspParams As SqlParameter()) As clsDsMSAAdjDays
        Try
            Dim lstWhere As New List(Of String)
            'create sql select statement
            Dim stSql As String = "SELECT [fldMSAAdjDay], [fldMSAAdjValue] FROM [MSAAdjDays]"

            'set sql where condition based on sql parameters
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' A string value gives LIKE with the caller's own % or _ wildcards; any other
                ' value, including Nothing or DBNull, gives equality.
                If TypeOf spParam.Value Is String Then
                    'if sql parameter is string then use a like condition
                    lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    'if sql parameter is not string then use a equal condition
                    lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            'if where conditions then append to select statmemt
            If lstWhere.Count > 0 Then
                ' The WHERE part must be in place before ORDER BY is appended below.
                stSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If
            'set order by
            stSql &= " ORDER BY " & CheckOrderByClause(strOrderBy)

            'create sql command object
            Using scCommand As New SqlClient.SqlCommand(stSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                ' These parameter objects become attached to this command and cannot be passed to
                ' another call.
                scCommand.Parameters.AddRange(aspParams)

                'create data adapter
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    'create and fill the data set
                    Dim dsDataSet = New clsDsMSAAdjDays()
                    sdaAdapter.Fill(dsDataSet, "MSAAdjDays")
                    'return the data set
                    Return dsDataSet

                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbMSAAdjDays.GetDataSet: Error retrieving data from table ""MSAAdjDays"": " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Gets a  clsDsMSAAdjDays  object populated with the specific record
    ''' </summary>
    ''' <param name="scConnection">Active connection to the database</param>
    ''' <param name="stTransaction">Active transaction on the database or Nothing</param>
    ''' <param name="intfldMSAAdjDay">Value of the fldMSAAdjDay record field key</param>
    ''' <returns>clsDsMSAAdjDays</returns>
    ''' <remarks>The expected resultant records from this query are 0 or 1. On any errors a run time exception is raised that the user should catch and handle accordingly</remarks>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction _
         , ByVal intfldMSAAdjDay As Int32) As clsDsMSAAdjDays

        ' A key with no matching row leaves the "MSAAdjDays" table in the data set empty, not an
        ' error.
        Try
            'create sql select statement
            Dim stSql As String = "SELECT [fldMSAAdjDay], [fldMSAAdjValue] FROM [MSAAdjDays] WHERE [fldMSAAdjDay] = @fldMSAAdjDay"

            'create sql command object
            Using scCommand As New SqlClient.SqlCommand(stSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                ' AddWithValue takes the SQL type from the Int32 argument, so the key is sent as
                ' an int value.
                scCommand.Parameters.AddWithValue("@fldMSAAdjDay", intfldMSAAdjDay)

                'create data adapter
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    'create and fill the dataset
                    Dim dsDataSet = New clsDsMSAAdjDays()
                    sdaAdapter.Fill(dsDataSet, "MSAAdjDays")
                    'return the dataset
                    Return dsDataSet

                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbMSAAdjDays.GetDataSet: Error retrieving data from table ""MSAAdjDays"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Gets a clsDsMSAAdjDays object populated with the specific record
    ''' </summary>
    ''' <param name="scConnection">Active connection to the database</param>
    ''' <param name="stTransaction">Active transaction on the database or Nothing</param>
    ''' <param name="intfldMSAAdjDay">Value of the fldMSAAdjDay record field key</param>
    ''' <returns>clsDsMSAAdjDays</returns>
    ''' <remarks>The expected resultant records from this query are 0 or 1. On any errors a run time exception is raised that the user should catch and handle accordingly</remarks>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction _
         , ByVal intfldMSAAdjDay As Int32) As clsDsMSAAdjDays

        ' Runs the same keyed query as the keyed GetDataSet and fills the data set table
        ' "MSAAdjDays"; a missing key leaves that table empty.
        Try
            'create sql select statement
            Dim stSql As String = "SELECT [fldMSAAdjDay], [fldMSAAdjValue] FROM [MSAAdjDays] WHERE [fldMSAAdjDay] = @fldMSAAdjDay"

            'create sql command object
            Using scCommand As New SqlClient.SqlCommand(stSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                ' AddWithValue takes the SQL type from the Int32 argument, so the key is sent as
                ' an int value.
                scCommand.Parameters.AddWithValue("@fldMSAAdjDay", intfldMSAAdjDay)

                'create data adapter
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    'create and fill the dataset
                    Dim dsDataSet = New clsDsMSAAdjDays()
                    sdaAdapter.Fill(dsDataSet, "MSAAdjDays")
                    'return the dataset
                    Return dsDataSet

                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' The original exception is kept as InnerException, with this method's name in the
            ' message prefix.
            Throw New ApplicationException("clsDbMSAAdjDays.GetRecord: Error retrieving data from table ""MSAAdjDays"": " & ex.Message, ex)
        End Try

    End Function
#End Region

End Class
