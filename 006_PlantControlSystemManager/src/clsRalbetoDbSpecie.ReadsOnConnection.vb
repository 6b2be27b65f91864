' Reads rows of the Specie table (code, description and active flag) through a caller-supplied
' SqlConnection into typed DataTable or DataSet objects. Some readers use a fixed query keyed by
' one Int16 code. The others build a WHERE clause from the names of the SqlParameter objects
' passed in, joining one equality or LIKE test per parameter with AND. Sort variants append an
' ORDER BY clause whose text first passes through CheckSpecieOrderBy. Every reader runs with a
' 15-second timeout, lets a thread abort pass through unchanged, and wraps any other failure in an
' ApplicationException naming the Specie table.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsRalbetoDbSpecie
#Region " Get Methods "

#Region " DataTable Methods "

    ''' <summary>
    ''' Returns the Specie rows whose columns equal the given parameter values. Each parameter's
    ''' name, minus its '@', is taken as the column to test. With no parameters the query has no
    ''' WHERE and returns all rows.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter()) As clsRalbetoDtSpecie
        Try
            Const cstrSqlSelect As String = "SELECT [SpecieCode], [SpecieDescription], [SpecieActive] FROM [Specie]"
            Dim lstrSql As String
            Dim liParams As New List(Of String)

            lstrSql = cstrSqlSelect
            For Each spParam As SqlParameter In aspParams
                ' The '@' is required because the same name serves both as the SQL placeholder
                ' and, once stripped, as the column name. Without it, "SpecieCode" would produce
                ' "[SpecieCode] = SpecieCode", which compares the column with itself instead of
                ' with a value.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                End If
                ' For "@SpecieActive" this adds "[SpecieActive] = @SpecieActive". Trim removes '@'
                ' only from the ends of the name, so any '@' inside it stays.
                liParams.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
            Next
            ' The WHERE keyword is added only when there is at least one condition, since an empty
            ' join would leave a bare WHERE and invalid SQL.
            If liParams.Count > 0 Then
                ' Two parameters @SpecieCode and @SpecieActive give "... FROM [Specie] WHERE
                ' [SpecieCode] = @SpecieCode AND [SpecieActive] = @SpecieActive", so a row must
                ' satisfy every condition.
                lstrSql = lstrSql & " WHERE " & String.Join(" AND ", liParams.ToArray)
            End If

            Using scmdCommand As New SqlCommand(lstrSql, scConnection)
                ' The value is in seconds. A longer-running query fails with a SqlException, which
                ' the catch below wraps.
                scmdCommand.CommandTimeout = 15
                ' The placeholders written into the text above are bound here by name, so the text
                ' and the parameter list stay in step. A SqlParameter can belong to only one
                ' command's collection, so the same instances cannot be passed to a second call.
                scmdCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                    ' SqlDataAdapter.Fill opens the connection if it is closed and closes it again
                    ' afterwards, but leaves an already open connection open, so the caller keeps
                    ' control of its lifetime. The result is assigned to the function name and
                    ' becomes the return value after the Using blocks dispose the adapter and
                    ' command.
                    GetDataTable = New clsRalbetoDtSpecie
                    sdaAdapter.Fill(GetDataTable)
                End Using
            End Using
        Catch eTh As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' The original exception is kept as InnerException, and its message is also copied
            ' into the new one, so callers that log only Message still see the database error.
            Throw New ApplicationException("clsRalbetoDbSpecie.GetDataTable: Error retrieving data from table ""Specie"": " + ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Applies the same equality filter as GetDataTable with parameters, then sorts by strOrderBy.
    ''' The ORDER BY is placed after the WHERE clause, as SQL requires.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter()) As clsRalbetoDtSpecie
        Try
            Const cstrSqlSelect As String = "SELECT [SpecieCode], [SpecieDescription], [SpecieActive] FROM [Specie]"
            Dim lstrSql As String
            Dim liParams As New List(Of String)

            lstrSql = cstrSqlSelect
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                End If
                liParams.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
            Next
            If liParams.Count > 0 Then
                lstrSql = lstrSql & " WHERE " & String.Join(" AND ", liParams.ToArray)
            End If
            ' A null or blank strOrderBy becomes "ORDER BY (SELECT NULL)". A rejected one throws
            ' before any command is created, and the catch below wraps that exception like any
            ' other failure.
            lstrSql &= " ORDER BY " & CheckSpecieOrderBy(strOrderBy)

            Using scmdCommand As New SqlCommand(lstrSql, scConnection)
                scmdCommand.CommandTimeout = 15
                scmdCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                    GetDataTableSort = New clsRalbetoDtSpecie
                    sdaAdapter.Fill(GetDataTableSort)
                End Using
            End Using
        Catch eTh As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecie.GetDataTable: Error retrieving data from table ""Specie"": " + ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Works like GetDataTable with parameters, but string values are matched with LIKE and all
    ''' other values with equality.
    ''' </summary>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter()) As clsRalbetoDtSpecie
        Try
            Const cstrSqlSelect As String = "SELECT [SpecieCode], [SpecieDescription], [SpecieActive] FROM [Specie]"
            Dim lstrSql As String
            Dim liParams As New List(Of String)

            lstrSql = cstrSqlSelect
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                End If
                ' The test uses the runtime type of Value, so a Nothing value is not a String and
                ' falls to the equality branch. No wildcards are added: "Oak%" matches
                ' descriptions starting with Oak, while "Oak" matches only that exact text,
                ' subject to the column collation.
                If TypeOf (spParam.Value) Is String Then 'String used - must do a Like
                    liParams.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & spParam.ParameterName)
                Else
                    liParams.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
                End If
            Next
            If liParams.Count > 0 Then
                lstrSql = lstrSql & " WHERE " & String.Join(" AND ", liParams.ToArray)
            End If

            Using scmdCommand As New SqlCommand(lstrSql, scConnection)
                scmdCommand.CommandTimeout = 15
                scmdCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                    GetDataTableLike = New clsRalbetoDtSpecie
                    sdaAdapter.Fill(GetDataTableLike)
                End Using
            End Using
        Catch eTh As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecie.GetDataTable: Error retrieving data from table ""Specie"": " + ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Combines the LIKE filtering of GetDataTableLike with the validated ORDER BY of the sort
    ''' variants.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter()) As clsRalbetoDtSpecie
        Try
            Const cstrSqlSelect As String = "SELECT [SpecieCode], [SpecieDescription], [SpecieActive] FROM [Specie]"
            Dim lstrSql As String
            Dim liParams As New List(Of String)

            lstrSql = cstrSqlSelect
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                End If
                If TypeOf (spParam.Value) Is String Then 'String used - must do a Like
                    liParams.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & spParam.ParameterName)
                Else
                    liParams.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
                End If
            Next
            If liParams.Count > 0 Then
                lstrSql = lstrSql & " WHERE " & String.Join(" AND ", liParams.ToArray)
            End If
            ' Appended after the WHERE clause. With strOrderBy "SpecieDescription DESC" and one
            ' string parameter @SpecieDescription, the text ends "WHERE [SpecieDescription] LIKE
            ' @SpecieDescription ORDER BY SpecieDescription DESC".
            lstrSql &= " ORDER BY " & CheckSpecieOrderBy(strOrderBy)

            Using scmdCommand As New SqlCommand(lstrSql, scConnection)
                scmdCommand.CommandTimeout = 15
                scmdCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                    GetDataTableLikeSort = New clsRalbetoDtSpecie
                    sdaAdapter.Fill(GetDataTableLikeSort)
                End Using
            End Using
        Catch eTh As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecie.GetDataTable: Error retrieving data from table ""Specie"": " + ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Fetches rows by a single Int16 code using a fixed query, so no parameter names need
    ''' checking. The returned table is empty when no row has that code.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal shtSpecieCode As Int16) As clsRalbetoDtSpecie
        Try
            Const cstrSql As String = "SELECT [SpecieCode], [SpecieDescription], [SpecieActive] FROM [Specie] WHERE [SpecieCode] = @SpecieCode"

            Using scmdCommand As New SqlCommand(cstrSql, scConnection)
                scmdCommand.CommandTimeout = 15
                ' AddWithValue infers the SQL type from the Int16 argument, which gives a smallint
                ' parameter.
                scmdCommand.Parameters.AddWithValue("@SpecieCode", shtSpecieCode)
                Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                    GetDataTable = New clsRalbetoDtSpecie
                    sdaAdapter.Fill(GetDataTable)
                End Using
            End Using
        Catch eTh As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecie.GetDataTable: Error retrieving data from table ""Specie"": " + ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Uses the same fixed query keyed by code, with the validated sort clause appended to the
    ''' constant text.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal shtSpecieCode As Int16) As clsRalbetoDtSpecie
        Try
            Const cstrSql As String = "SELECT [SpecieCode], [SpecieDescription], [SpecieActive] FROM [Specie] WHERE [SpecieCode] = @SpecieCode"

            ' The sort text is validated while the command's text argument is being built, so a
            ' rejected clause throws before the command exists.
            Using scmdCommand As New SqlCommand(cstrSql & " ORDER BY " & CheckSpecieOrderBy(strOrderBy), scConnection)
                scmdCommand.CommandTimeout = 15
                scmdCommand.Parameters.AddWithValue("@SpecieCode", shtSpecieCode)
                Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                    GetDataTableSort = New clsRalbetoDtSpecie
                    sdaAdapter.Fill(GetDataTableSort)
                End Using
            End Using
        Catch eTh As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecie.GetDataTable: Error retrieving data from table ""Specie"": " + ex.Message, ex)
        End Try
    End Function

#End Region

#Region " DataSet Methods "


    ''' <summary>
    ''' Loads every row of Specie, with no filter, into a new typed DataSet.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection) As clsRalbetoDsSpecie
        Try
            Const cstrSql As String = "SELECT [SpecieCode], [SpecieDescription], [SpecieActive] FROM [Specie]"

            Using scmdCommand As New SqlCommand(cstrSql, scConnection)
                scmdCommand.CommandTimeout = 15
                Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                    GetDataSet = New clsRalbetoDsSpecie
                    ' Passing "Specie" makes Fill put the rows into the DataSet table of that name
                    ' rather than a default table named "Table".
                    sdaAdapter.Fill(GetDataSet, "Specie")
                End Using
            End Using
        Catch eTh As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecie.GetDataSet: Error retrieving data from table ""Specie"": " + ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns every row, ordered by the validated clause, in a DataSet.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsRalbetoDsSpecie
        Try
            Const cstrSql As String = "SELECT [SpecieCode], [SpecieDescription], [SpecieActive] FROM [Specie]"

            ' With a blank strOrderBy the text reads "... FROM [Specie] ORDER BY (SELECT NULL)",
            ' so rows come back in no guaranteed order.
            Using scmdCommand As New SqlCommand(cstrSql & " ORDER BY " & CheckSpecieOrderBy(strOrderBy), scConnection)
                scmdCommand.CommandTimeout = 15
                Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                    GetDataSetSort = New clsRalbetoDsSpecie
                    sdaAdapter.Fill(GetDataSetSort, "Specie")
                End Using
            End Using
        Catch eTh As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecie.GetDataSet: Error retrieving data from table ""Specie"": " + ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' DataSet counterpart of the parameter-filtered GetDataTable; the WHERE clause is built the
    ''' same way.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter()) As clsRalbetoDsSpecie
        Try
            Const cstrSqlSelect As String = "SELECT [SpecieCode], [SpecieDescription], [SpecieActive] FROM [Specie]"
            Dim lstrSql As String
            Dim liParams As New List(Of String)

            lstrSql = cstrSqlSelect
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                End If
                liParams.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
            Next
            If liParams.Count > 0 Then
                lstrSql = lstrSql & " WHERE " & String.Join(" AND ", liParams.ToArray)
            End If

            Using scmdCommand As New SqlCommand(lstrSql, scConnection)
                scmdCommand.CommandTimeout = 15
                ' Binds the caller's parameters to the placeholders named in the WHERE text.
                scmdCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                    GetDataSet = New clsRalbetoDsSpecie
                    sdaAdapter.Fill(GetDataSet, "Specie")
                End Using
            End Using
        Catch eTh As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecie.GetDataSet: Error retrieving data from table ""Specie"": " + ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Applies the equality filter and the validated sort, returning the rows in a DataSet.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter()) As clsRalbetoDsSpecie
        Try
            Const cstrSqlSelect As String = "SELECT [SpecieCode], [SpecieDescription], [SpecieActive] FROM [Specie]"
            Dim lstrSql As String
            Dim liParams As New List(Of String)

            lstrSql = cstrSqlSelect
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                End If
                liParams.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
            Next
            If liParams.Count > 0 Then
                lstrSql = lstrSql & " WHERE " & String.Join(" AND ", liParams.ToArray)
            End If
            lstrSql &= " ORDER BY " & CheckSpecieOrderBy(strOrderBy)

            Using scmdCommand As New SqlCommand(lstrSql, scConnection)
                scmdCommand.CommandTimeout = 15
                scmdCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                    GetDataSetSort = New clsRalbetoDsSpecie
                    sdaAdapter.Fill(GetDataSetSort, "Specie")
                End Using
            End Using
        Catch eTh As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecie.GetDataSet: Error retrieving data from table ""Specie"": " + ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns LIKE-filtered rows in a DataSet: string-valued parameters use LIKE, all others use
    ''' equality.
    ''' </summary>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter()) As clsRalbetoDsSpecie
        Try
            Const cstrSqlSelect As String = "SELECT [SpecieCode], [SpecieDescription], [SpecieActive] FROM [Specie]"
            Dim lstrSql As String
            Dim liParams As New List(Of String)

            lstrSql = cstrSqlSelect
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                End If
                ' Branches on the type of each parameter's value, so different parameters in one
                ' call can mix LIKE and equality tests.
                If TypeOf (spParam.Value) Is String Then 'String used - must do a Like
                    liParams.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & spParam.ParameterName)
                Else
                    liParams.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
                End If
            Next
            If liParams.Count > 0 Then
                lstrSql = lstrSql & " WHERE " & String.Join(" AND ", liParams.ToArray)
            End If

            Using scmdCommand As New SqlCommand(lstrSql, scConnection)
                scmdCommand.CommandTimeout = 15
                scmdCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                    GetDataSetLike = New clsRalbetoDsSpecie
                    sdaAdapter.Fill(GetDataSetLike, "Specie")
                End Using
            End Using
        Catch eTh As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecie.GetDataSet: Error retrieving data from table ""Specie"": " + ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Combines LIKE filtering with the validated sort, returning the rows in a DataSet.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter()) As clsRalbetoDsSpecie
        Try
            Const cstrSqlSelect As String = "SELECT [SpecieCode], [SpecieDescription], [SpecieActive] FROM [Specie]"
            Dim lstrSql As String
            Dim liParams As New List(Of String)

            lstrSql = cstrSqlSelect
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                End If
                If TypeOf (spParam.Value) Is String Then 'String used - must do a Like
                    liParams.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & spParam.ParameterName)
                Else
                    liParams.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
                End If
            Next
            If liParams.Count > 0 Then
                lstrSql = lstrSql & " WHERE " & String.Join(" AND ", liParams.ToArray)
            End If
            lstrSql &= " ORDER BY " & CheckSpecieOrderBy(strOrderBy)

            Using scmdCommand As New SqlCommand(lstrSql, scConnection)
                scmdCommand.CommandTimeout = 15
                scmdCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                    GetDataSetLikeSort = New clsRalbetoDsSpecie
                    sdaAdapter.Fill(GetDataSetLikeSort, "Specie")
                End Using
            End Using
        Catch eTh As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecie.GetDataSet: Error retrieving data from table ""Specie"": " + ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns a DataSet holding the rows with the given code, or an empty Specie table when none
    ''' match.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal shtSpecieCode As Int16) As clsRalbetoDsSpecie
        Try
            Const cstrSql As String = "SELECT [SpecieCode], [SpecieDescription], [SpecieActive] FROM [Specie] WHERE [SpecieCode] = @SpecieCode"

            Using scmdCommand As New SqlCommand(cstrSql, scConnection)
                scmdCommand.CommandTimeout = 15
                scmdCommand.Parameters.AddWithValue("@SpecieCode", shtSpecieCode)
                Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                    GetDataSet = New clsRalbetoDsSpecie
                    sdaAdapter.Fill(GetDataSet, "Specie")
                End Using
            End Using
        Catch eTh As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecie.GetDataSet: Error retrieving data from table ""Specie"": " + ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Keyed by code like the overload above, with the validated sort clause appended to the fixed
    ''' text.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal shtSpecieCode As Int16) As clsRalbetoDsSpecie
        Try
            Const cstrSql As String = "SELECT [SpecieCode], [SpecieDescription], [SpecieActive] FROM [Specie] WHERE [SpecieCode] = @SpecieCode"

            Using scmdCommand As New SqlCommand(cstrSql & " ORDER BY " & CheckSpecieOrderBy(strOrderBy), scConnection)
                scmdCommand.CommandTimeout = 15
                scmdCommand.Parameters.AddWithValue("@SpecieCode", shtSpecieCode)
                Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                    GetDataSetSort = New clsRalbetoDsSpecie
                    sdaAdapter.Fill(GetDataSetSort, "Specie")
                End Using
            End Using
        Catch eTh As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecie.GetDataSet: Error retrieving data from table ""Specie"": " + ex.Message, ex)
        End Try
    End Function

#End Region

#Region " GetRecord "

    ''' <summary>
    ''' Runs the same query as GetDataSet with a code and yields the same result; only the error
    ''' text names GetRecord.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal shtSpecieCode As Int16) As clsRalbetoDsSpecie
        Try
            Const cstrSql As String = "SELECT [SpecieCode], [SpecieDescription], [SpecieActive] FROM [Specie] WHERE [SpecieCode] = @SpecieCode"

            Using scmdCommand As New SqlCommand(cstrSql, scConnection)
                scmdCommand.CommandTimeout = 15
                scmdCommand.Parameters.AddWithValue("@SpecieCode", shtSpecieCode)
                Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                    GetRecord = New clsRalbetoDsSpecie
                    ' Fills the "Specie" table of the typed DataSet, so callers read the record
                    ' from that table.
                    sdaAdapter.Fill(GetRecord, "Specie")
                End Using
            End Using
        Catch eTh As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecie.GetRecord: Error retrieving data from table ""Specie"": " + ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Uses the same equality-only filter as GetDataSet with parameters. A call with no parameters
    ''' returns every row, not a single record.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter()) As clsRalbetoDsSpecie
        Try
            Const cstrSqlSelect As String = "SELECT [SpecieCode], [SpecieDescription], [SpecieActive] FROM [Specie]"
            Dim lstrSql As String
            Dim liParams As New List(Of String)

            lstrSql = cstrSqlSelect
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                End If
                liParams.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
            Next
            If liParams.Count > 0 Then
                ' Several parameters are joined with AND, so the result narrows to the rows
                ' matching all of them.
                lstrSql = lstrSql & " WHERE " & String.Join(" AND ", liParams.ToArray)
            End If

            Using scmdCommand As New SqlCommand(lstrSql, scConnection)
                scmdCommand.CommandTimeout = 15
                scmdCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                    GetRecord = New clsRalbetoDsSpecie
                    sdaAdapter.Fill(GetRecord, "Specie")
                End Using
            End Using
        Catch eTh As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecie.GetRecord: Error retrieving data from table ""Specie"": " + ex.Message, ex)
        End Try
    End Function

#End Region

#End Region

    ' Allows only column names, brackets, dots, commas, spaces and ASC/DESC in a sort clause
    Private Shared Function CheckSpecieOrderBy(ByVal strOrderBy As String) As String
        ' Nothing or blank text leaves the rows unsorted.
        If String.IsNullOrWhiteSpace(strOrderBy) Then
            ' Callers always append " ORDER BY " before this result, so some expression must
            ' follow it. (SELECT NULL) is a constant that SQL Server accepts there.
            Return "(SELECT NULL)"
        End If
        ' The pattern permits only a comma-separated list of column names, each optionally
        ' followed by ASC or DESC. For example, "[SpecieDescription] DESC,
        ' SpecieCode" is accepted, but "LEN(SpecieDescription)" is rejected because of the
        ' parentheses.
        If Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
            ' This is raised inside the callers' Try blocks, so it reaches their caller wrapped in
            ' a further ApplicationException whose message includes this one.
            Throw New ApplicationException("Invalid sort order: " + strOrderBy)
        End If
        ' The accepted text is returned unchanged, so its brackets, casing and spacing appear in
        ' the SQL exactly as supplied.
        Return strOrderBy
    End Function

End Class
