' Reads rows of the MSAMuscle table through a caller-supplied SqlConnection and returns them in a
' new clsDtMSAMuscle or clsDsMSAMuscle. The functions differ in how the WHERE and ORDER BY parts
' are formed. The WHERE part is either absent, a single fldMSAMuscleCode match, or one constraint
' per SqlParameter whose name, without its '@', is used as the column name. The Like variants
' compare string values with LIKE. Sorted variants first pass the caller's list to
' CheckMSAMuscleOrderBy, so a rejected list throws before any command exists, and then append
' OrderByTerm of that list. Each function rethrows any failure other than a thread abort as an
' ApplicationException that names the table and keeps the original as its inner exception.
Option Explicit On
Option Strict On

Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbMSAMuscle

#Region " Public Methods "

    ''' <summary>
    ''' Returns MSAMuscle rows filtered by the supplied parameters and sorted by strOrderBy, in a
    ''' new clsDtMSAMuscle. With no parameters the query has no WHERE clause, so every row comes
    ''' back in the requested order.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlParameter) As clsDtMSAMuscle

        Try
            ' Runs first, so an ORDER BY list with disallowed characters throws before any SQL is
            ' built. That exception is caught below and rewrapped, so callers see its text inside
            ' the GetDataTable error message.
            CheckMSAMuscleOrderBy(strOrderBy)

            ' Check all parameter names start with "@"
            Dim aspParam As SqlParameter
            Dim astrConstraints As New List(Of String)
            ' The base SELECT has no WHERE or ORDER BY; both are appended below, depending on the
            ' parameters and the sort list.
            Dim strCommandText As String = "SELECT [fldMSAMuscleCode], [fldMSAMuscleHAMNo], " & _
                        "[fldMSAMuscleATH], [fldMSAMuscleTCH], [fldMSAMuscleTSH], [fldMSAMuscleTLH], " & _
                        "[fldMSAMuscleTXH], [fldMSAMuscleATA], [fldMSAMuscleTCA], [fldMSAMuscleTSA], " & _
                        "[fldMSAMuscleTLA], [fldMSAMuscleTXA], [fldMSAMuscleEPBI], [fldMSAMuscleUOSS], " & _
                        "[fldMSAMuscleUMB], [fldMSAMuscleSEX], [fldMSAMuscleMFV], [fldMSAMuscleHGPC], " & _
                        "[fldMSAMuscleBaseGRL], [fldMSAMuscleBaseRST], [fldMSAMuscleBaseSFR], " & _
                        "[fldMSAMuscleBaseTSL], [fldMSAMuscleBaseSCT], [fldMSAMuscleBaseCRN], " & _
                        "[fldMSAMuscleIndex], [fldMSAMuscleBaseSSB], [fldMSAMuscleBaseYAK] FROM [MSAMuscle]"
            ' Each parameter name doubles as a column name: "@fldMSAMuscleSEX" yields the
            ' constraint [fldMSAMuscleSEX] bound to @fldMSAMuscleSEX. Names must therefore match
            ' columns of MSAMuscle, or the query fails when it runs.
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    ' This throw happens inside the Try, so it reaches the caller wrapped in the
                    ' ApplicationException below, with this text appended to its message.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                        aspParam.ParameterName)
                End If

                ' Create WHERE clause constraints for all parameters passed
                If TypeOf aspParam.Value Is String Then
                    ' String values are matched with LIKE, so any % or _ in the value acts as a
                    ' wildcard; a value of "AB%" keeps every row whose column starts with AB. Trim
                    ' strips '@' from both ends of the name.
                    astrConstraints.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & _
                        "] LIKE " & aspParam.ParameterName)
                Else
                    ' Non-string values use equality, and that includes DBNull. With ANSI_NULLS
                    ' on, SQL Server evaluates "= NULL" as unknown, so a DBNull value makes this
                    ' constraint match no rows.
                    astrConstraints.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & _
                        "] = " & aspParam.ParameterName)
                End If
            Next aspParam
            ' Add constraints to CommandText
            If astrConstraints.Count > 0 Then
                ' Constraints are joined with AND. For example, a string @fldMSAMuscleSEX and a
                ' numeric @fldMSAMuscleHAMNo give WHERE [fldMSAMuscleSEX] LIKE @fldMSAMuscleSEX
                ' AND [fldMSAMuscleHAMNo] = @fldMSAMuscleHAMNo.
                strCommandText &= " WHERE " & Join(astrConstraints.ToArray(), " AND ")
            End If
            ' ORDER BY must follow the WHERE clause in SQL, so it is appended only after the
            ' constraints.
            strCommandText &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' The connection is used as given. SqlDataAdapter.Fill opens it if it is closed and
            ' closes it again afterwards, but leaves an already open connection open.
            Using scmdCommand As New SqlCommand(strCommandText, scConnection)
                ' The timeout is in seconds. A query that runs longer raises a SqlException, which
                ' is rewrapped below.
                scmdCommand.CommandTimeout = 30
                ' The caller's SqlParameter objects are attached directly. A parameter already
                ' held by another command's collection makes AddRange throw, and that error is
                ' rewrapped too.
                scmdCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                    ' A new table is created on every call, so results never accumulate across
                    ' calls.
                    Dim dtMSAMuscle As New clsDtMSAMuscle

                    ' Fill the DataSet.
                    sdaAdapter.Fill(CType(dtMSAMuscle, DataTable))

                    ' Returning inside both Using blocks still disposes the adapter and the
                    ' command; the filled table stays usable after they are gone.
                    Return dtMSAMuscle
                End Using
            End Using

        Catch Ex As Threading.ThreadAbortException
            ' Do not log Abort exceptions
            Throw
        Catch ex As Exception
            ' Any other failure, including the '@' check and the ORDER BY check, is wrapped with
            ' the original kept as InnerException, so callers only need to catch one exception
            ' type.
            Throw New ApplicationException("clsDbMSAMuscle.GetDataTable: Error retrieving data from table " & _
                """MSAMuscle"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns the MSAMuscle rows whose fldMSAMuscleCode equals the given code, in no specified
    ''' order, as a new clsDtMSAMuscle. A code with no match gives an empty table rather than an
    ''' error.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal strfldMSAMuscleCode As String) As clsDtMSAMuscle
        Try
            Dim strCommandText As String = "SELECT [fldMSAMuscleCode], [fldMSAMuscleHAMNo], " & _
                        "[fldMSAMuscleATH], [fldMSAMuscleTCH], [fldMSAMuscleTSH], [fldMSAMuscleTLH], " & _
                        "[fldMSAMuscleTXH], [fldMSAMuscleATA], [fldMSAMuscleTCA], [fldMSAMuscleTSA], " & _
                        "[fldMSAMuscleTLA], [fldMSAMuscleTXA], [fldMSAMuscleEPBI], [fldMSAMuscleUOSS], " & _
                        "[fldMSAMuscleUMB], [fldMSAMuscleSEX], [fldMSAMuscleMFV], [fldMSAMuscleHGPC], " & _
                        "[fldMSAMuscleBaseGRL], [fldMSAMuscleBaseRST], [fldMSAMuscleBaseSFR], " & _
                        "[fldMSAMuscleBaseTSL], [fldMSAMuscleBaseSCT], [fldMSAMuscleBaseCRN], " & _
                        "[fldMSAMuscleIndex], [fldMSAMuscleBaseSSB], [fldMSAMuscleBaseYAK] FROM [MSAMuscle] " & _
                        "WHERE [fldMSAMuscleCode] = @fldMSAMuscleCode"
            Using scmdCommand As New SqlCommand(strCommandText, scConnection)
                scmdCommand.CommandTimeout = 30
                ' AddWithValue infers the parameter type from the string. A Nothing code leaves
                ' the parameter without a value, so execution fails and the error comes back
                ' wrapped.
                scmdCommand.Parameters.AddWithValue("@fldMSAMuscleCode", _
                    strfldMSAMuscleCode)
                Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                    Dim dtMSAMuscle As New clsDtMSAMuscle

                    ' Fill the DataSet.
                    sdaAdapter.Fill(CType(dtMSAMuscle, DataTable))

                    Return dtMSAMuscle
                End Using
            End Using
        Catch Ex As Threading.ThreadAbortException
            ' Do not log Abort exceptions
            Throw
        Catch ex As Exception
            ' All three clsDtMSAMuscle functions here use this same message, so only the inner
            ' exception tells the actual cause apart.
            Throw New ApplicationException("clsDbMSAMuscle.GetDataTable: Error retrieving data from table " & _
                """MSAMuscle"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Does the same single-code lookup as GetDataTable, but checks the ORDER BY list first and
    ''' appends it after the WHERE clause. When several rows share one code, that list decides their
    ''' order.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, ByVal strfldMSAMuscleCode As String) As clsDtMSAMuscle

        Try
            ' Validation comes before the text is built, so no SqlCommand is created for a
            ' rejected list.
            CheckMSAMuscleOrderBy(strOrderBy)
            ' OrderByTerm is applied while the command text is concatenated, which is only reached
            ' after the check has passed.
            Dim strCommandText As String = "SELECT [fldMSAMuscleCode], [fldMSAMuscleHAMNo], " & _
                        "[fldMSAMuscleATH], [fldMSAMuscleTCH], [fldMSAMuscleTSH], [fldMSAMuscleTLH], " & _
                        "[fldMSAMuscleTXH], [fldMSAMuscleATA], [fldMSAMuscleTCA], [fldMSAMuscleTSA], " & _
                        "[fldMSAMuscleTLA], [fldMSAMuscleTXA], [fldMSAMuscleEPBI], [fldMSAMuscleUOSS], " & _
                        "[fldMSAMuscleUMB], [fldMSAMuscleSEX], [fldMSAMuscleMFV], [fldMSAMuscleHGPC], " & _
                        "[fldMSAMuscleBaseGRL], [fldMSAMuscleBaseRST], [fldMSAMuscleBaseSFR], " & _
                        "[fldMSAMuscleBaseTSL], [fldMSAMuscleBaseSCT], [fldMSAMuscleBaseCRN], " & _
                        "[fldMSAMuscleIndex], [fldMSAMuscleBaseSSB], [fldMSAMuscleBaseYAK] FROM [MSAMuscle] " & _
                        "WHERE [fldMSAMuscleCode] = @fldMSAMuscleCode ORDER BY " & OrderByTerm(strOrderBy)
            Using scmdCommand As New SqlCommand(strCommandText, scConnection)
                scmdCommand.CommandTimeout = 30
                scmdCommand.Parameters.AddWithValue("@fldMSAMuscleCode", _
                    strfldMSAMuscleCode)
                Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                    Dim dtMSAMuscle As New clsDtMSAMuscle

                    ' Fill the DataSet.
                    sdaAdapter.Fill(CType(dtMSAMuscle, DataTable))

                    Return dtMSAMuscle
                End Using
            End Using
        Catch Ex As Threading.ThreadAbortException
            ' Do not log Abort exceptions
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbMSAMuscle.GetDataTable: Error retrieving data from table " & _
                """MSAMuscle"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Reads every MSAMuscle row, with no filter and no ORDER BY, into a new clsDsMSAMuscle.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection) As clsDsMSAMuscle
        Try
            Dim strCommandText As String = "SELECT [fldMSAMuscleCode], [fldMSAMuscleHAMNo], " & _
                        "[fldMSAMuscleATH], [fldMSAMuscleTCH], [fldMSAMuscleTSH], [fldMSAMuscleTLH], " & _
                        "[fldMSAMuscleTXH], [fldMSAMuscleATA], [fldMSAMuscleTCA], [fldMSAMuscleTSA], " & _
                        "[fldMSAMuscleTLA], [fldMSAMuscleTXA], [fldMSAMuscleEPBI], [fldMSAMuscleUOSS], " & _
                        "[fldMSAMuscleUMB], [fldMSAMuscleSEX], [fldMSAMuscleMFV], [fldMSAMuscleHGPC], " & _
                        "[fldMSAMuscleBaseGRL], [fldMSAMuscleBaseRST], [fldMSAMuscleBaseSFR], " & _
                        "[fldMSAMuscleBaseTSL], [fldMSAMuscleBaseSCT], [fldMSAMuscleBaseCRN], " & _
                        "[fldMSAMuscleIndex], [fldMSAMuscleBaseSSB], [fldMSAMuscleBaseYAK] FROM [MSAMuscle]"
            Using scmdCommand As New SqlCommand(strCommandText, scConnection)
                scmdCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                    ' Fill is given the source table name "MSAMuscle", so rows go into the data
                    ' set's table of that name; Fill creates that table if the data set has none.
                    Dim dsMSAMuscle As New clsDsMSAMuscle

                    ' Fill the DataSet.
                    sdaAdapter.Fill(CType(dsMSAMuscle, DataSet), "MSAMuscle")

                    Return dsMSAMuscle
                End Using
            End Using
        Catch Ex As Threading.ThreadAbortException
            ' Do not log Abort exceptions
            Throw
        Catch ex As Exception
            ' The data set functions share this GetDataSet message whatever their filter or sort,
            ' so the inner exception carries the specifics.
            Throw New ApplicationException("clsDbMSAMuscle.GetDataSet: Error retrieving data from table " & _
                """MSAMuscle"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Reads all rows into a new clsDsMSAMuscle in the order given by strOrderBy. An empty or
    ''' whitespace-only list still passes the check, and what then follows depends on OrderByTerm.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection) As clsDsMSAMuscle
        Try
            ' Throws before any query runs when the list fails the pattern.
            CheckMSAMuscleOrderBy(strOrderBy)
            Dim strCommandText As String = "SELECT [fldMSAMuscleCode], [fldMSAMuscleHAMNo], " & _
                        "[fldMSAMuscleATH], [fldMSAMuscleTCH], [fldMSAMuscleTSH], [fldMSAMuscleTLH], " & _
                        "[fldMSAMuscleTXH], [fldMSAMuscleATA], [fldMSAMuscleTCA], [fldMSAMuscleTSA], " & _
                        "[fldMSAMuscleTLA], [fldMSAMuscleTXA], [fldMSAMuscleEPBI], [fldMSAMuscleUOSS], " & _
                        "[fldMSAMuscleUMB], [fldMSAMuscleSEX], [fldMSAMuscleMFV], [fldMSAMuscleHGPC], " & _
                        "[fldMSAMuscleBaseGRL], [fldMSAMuscleBaseRST], [fldMSAMuscleBaseSFR], " & _
                        "[fldMSAMuscleBaseTSL], [fldMSAMuscleBaseSCT], [fldMSAMuscleBaseCRN], " & _
                        "[fldMSAMuscleIndex], [fldMSAMuscleBaseSSB], [fldMSAMuscleBaseYAK] FROM [MSAMuscle] " & _
                        "ORDER BY " & OrderByTerm(strOrderBy)
            Using scmdCommand As New SqlCommand(strCommandText, scConnection)
                scmdCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                    Dim dsMSAMuscle As New clsDsMSAMuscle

                    ' Fill the DataSet, ordered by the supplied list of columns.
                    sdaAdapter.Fill(CType(dsMSAMuscle, DataSet), "MSAMuscle")

                    Return dsMSAMuscle
                End Using
            End Using
        Catch Ex As Threading.ThreadAbortException
            ' Do not log Abort exceptions
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbMSAMuscle.GetDataSet: Error retrieving data from table " & _
                """MSAMuscle"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Filters with equality only, even for string values. Unlike GetDataSetLike, a value such as
    ''' "AB%" matches only the literal text. The rows go into a new clsDsMSAMuscle under the table
    ''' name MSAMuscle.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlParameter) As clsDsMSAMuscle

        Try
            ' Check all parameter names start with "@"
            Dim aspParam As SqlParameter
            Dim astrConstraints As New List(Of String)
            Dim strCommandText As String = "SELECT [fldMSAMuscleCode], [fldMSAMuscleHAMNo], " & _
                        "[fldMSAMuscleATH], [fldMSAMuscleTCH], [fldMSAMuscleTSH], [fldMSAMuscleTLH], " & _
                        "[fldMSAMuscleTXH], [fldMSAMuscleATA], [fldMSAMuscleTCA], [fldMSAMuscleTSA], " & _
                        "[fldMSAMuscleTLA], [fldMSAMuscleTXA], [fldMSAMuscleEPBI], [fldMSAMuscleUOSS], " & _
                        "[fldMSAMuscleUMB], [fldMSAMuscleSEX], [fldMSAMuscleMFV], [fldMSAMuscleHGPC], " & _
                        "[fldMSAMuscleBaseGRL], [fldMSAMuscleBaseRST], [fldMSAMuscleBaseSFR], " & _
                        "[fldMSAMuscleBaseTSL], [fldMSAMuscleBaseSCT], [fldMSAMuscleBaseCRN], " & _
                        "[fldMSAMuscleIndex], [fldMSAMuscleBaseSSB], [fldMSAMuscleBaseYAK] FROM [MSAMuscle]"
            ' Validation and constraint building share one pass. A bad name in any parameter still
            ' throws before the command is made, because the loop finishes before the Using block.
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                        aspParam.ParameterName)
                End If

                ' Create WHERE clause constraints for all parameters passed
                astrConstraints.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & _
                    "] = " & aspParam.ParameterName)
            Next aspParam
            ' Add constraints to CommandText
            If astrConstraints.Count > 0 Then
                ' An empty parameter array skips the WHERE clause, and the whole table is read.
                strCommandText &= " WHERE " & Join(astrConstraints.ToArray(), " AND ")
            End If

            Using scmdCommand As New SqlCommand(strCommandText, scConnection)
                scmdCommand.CommandTimeout = 30
                ' The parameters are added in the same order as their constraints, and SQL Server
                ' binds them by name.
                scmdCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                    Dim dsMSAMuscle As New clsDsMSAMuscle

                    ' Fill the DataSet.
                    sdaAdapter.Fill(CType(dsMSAMuscle, DataSet), "MSAMuscle")

                    Return dsMSAMuscle
                End Using
            End Using

        Catch Ex As Threading.ThreadAbortException
            ' Do not log Abort exceptions
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbMSAMuscle.GetDataSet: Error retrieving data from table " & _
                """MSAMuscle"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Filters by equality like the parameterised GetDataSet, then sorts by the checked strOrderBy.
    ''' The list is checked before any parameter name, so a bad list is reported even when a name is
    ''' also bad.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsMSAMuscle

        Try
            ' A rejected list throws here, before the parameters are looked at or any command is
            ' created.
            CheckMSAMuscleOrderBy(strOrderBy)

            ' Check all parameter names start with "@"
            Dim aspParam As SqlParameter
            Dim astrConstraints As New List(Of String)
            Dim strCommandText As String = "SELECT [fldMSAMuscleCode], [fldMSAMuscleHAMNo], " & _
                        "[fldMSAMuscleATH], [fldMSAMuscleTCH], [fldMSAMuscleTSH], [fldMSAMuscleTLH], " & _
                        "[fldMSAMuscleTXH], [fldMSAMuscleATA], [fldMSAMuscleTCA], [fldMSAMuscleTSA], " & _
                        "[fldMSAMuscleTLA], [fldMSAMuscleTXA], [fldMSAMuscleEPBI], [fldMSAMuscleUOSS], " & _
                        "[fldMSAMuscleUMB], [fldMSAMuscleSEX], [fldMSAMuscleMFV], [fldMSAMuscleHGPC], " & _
                        "[fldMSAMuscleBaseGRL], [fldMSAMuscleBaseRST], [fldMSAMuscleBaseSFR], " & _
                        "[fldMSAMuscleBaseTSL], [fldMSAMuscleBaseSCT], [fldMSAMuscleBaseCRN], " & _
                        "[fldMSAMuscleIndex], [fldMSAMuscleBaseSSB], [fldMSAMuscleBaseYAK] FROM [MSAMuscle]"
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                        aspParam.ParameterName)
                End If

                ' Create WHERE clause constraints for all parameters passed
                astrConstraints.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & _
                    "] = " & aspParam.ParameterName)
            Next aspParam
            ' Add constraints to CommandText
            If astrConstraints.Count > 0 Then
                strCommandText &= " WHERE " & Join(astrConstraints.ToArray(), " AND ")
            End If
            ' Appended after any WHERE clause; with no parameters the text becomes the plain
            ' SELECT followed directly by ORDER BY.
            strCommandText &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scmdCommand As New SqlCommand(strCommandText, scConnection)
                scmdCommand.CommandTimeout = 30
                scmdCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                    Dim dsMSAMuscle As New clsDsMSAMuscle

                    ' Fill the DataSet.
                    sdaAdapter.Fill(CType(dsMSAMuscle, DataSet), "MSAMuscle")

                    Return dsMSAMuscle
                End Using
            End Using

        Catch Ex As Threading.ThreadAbortException
            ' Do not log Abort exceptions
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbMSAMuscle.GetDataSet: Error retrieving data from table " & _
                """MSAMuscle"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Works like the parameterised GetDataSet, except that string values are compared with LIKE to
    ''' allow pattern matching; non-string values still use equality.
    ''' </summary>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlParameter) As clsDsMSAMuscle

        Try
            ' Check all parameter names start with "@"
            Dim aspParam As SqlParameter
            Dim astrConstraints As New List(Of String)
            Dim strCommandText As String = "SELECT [fldMSAMuscleCode], [fldMSAMuscleHAMNo], " & _
                        "[fldMSAMuscleATH], [fldMSAMuscleTCH], [fldMSAMuscleTSH], [fldMSAMuscleTLH], " & _
                        "[fldMSAMuscleTXH], [fldMSAMuscleATA], [fldMSAMuscleTCA], [fldMSAMuscleTSA], " & _
                        "[fldMSAMuscleTLA], [fldMSAMuscleTXA], [fldMSAMuscleEPBI], [fldMSAMuscleUOSS], " & _
                        "[fldMSAMuscleUMB], [fldMSAMuscleSEX], [fldMSAMuscleMFV], [fldMSAMuscleHGPC], " & _
                        "[fldMSAMuscleBaseGRL], [fldMSAMuscleBaseRST], [fldMSAMuscleBaseSFR], " & _
                        "[fldMSAMuscleBaseTSL], [fldMSAMuscleBaseSCT], [fldMSAMuscleBaseCRN], " & _
                        "[fldMSAMuscleIndex], [fldMSAMuscleBaseSSB], [fldMSAMuscleBaseYAK] FROM [MSAMuscle]"
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                        aspParam.ParameterName)
                End If

                ' Create WHERE clause constraints for all parameters passed
                If TypeOf aspParam.Value Is String Then
                    ' A string value of "%" makes this constraint keep every row whose column is
                    ' not NULL, because LIKE never matches NULL.
                    astrConstraints.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & _
                        "] LIKE " & aspParam.ParameterName)
                Else
                    astrConstraints.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & _
                        "] = " & aspParam.ParameterName)
                End If
            Next aspParam
            ' Add constraints to CommandText
            If astrConstraints.Count > 0 Then
                ' Every constraint must hold, so adding a parameter can only narrow the result.
                strCommandText &= " WHERE " & Join(astrConstraints.ToArray(), " AND ")
            End If

            Using scmdCommand As New SqlCommand(strCommandText, scConnection)
                scmdCommand.CommandTimeout = 30
                ' The values are bound as parameters rather than written into the text, so quotes
                ' inside a LIKE pattern need no escaping.
                scmdCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                    Dim dsMSAMuscle As New clsDsMSAMuscle

                    ' Fill the DataSet.
                    sdaAdapter.Fill(CType(dsMSAMuscle, DataSet), "MSAMuscle")

                    Return dsMSAMuscle
                End Using
            End Using

        Catch Ex As Threading.ThreadAbortException
            ' Do not log Abort exceptions
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbMSAMuscle.GetDataSet: Error retrieving data from table " & _
                """MSAMuscle"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Combines the LIKE filtering of GetDataSetLike with the checked ORDER BY of GetDataSetSort,
    ''' returning a new clsDsMSAMuscle.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsMSAMuscle

        Try
            ' Runs before the loop, so an invalid list throws even when every parameter name is
            ' well formed.
            CheckMSAMuscleOrderBy(strOrderBy)

            ' Check all parameter names start with "@"
            Dim aspParam As SqlParameter
            Dim astrConstraints As New List(Of String)
            Dim strCommandText As String = "SELECT [fldMSAMuscleCode], [fldMSAMuscleHAMNo], " & _
                        "[fldMSAMuscleATH], [fldMSAMuscleTCH], [fldMSAMuscleTSH], [fldMSAMuscleTLH], " & _
                        "[fldMSAMuscleTXH], [fldMSAMuscleATA], [fldMSAMuscleTCA], [fldMSAMuscleTSA], " & _
                        "[fldMSAMuscleTLA], [fldMSAMuscleTXA], [fldMSAMuscleEPBI], [fldMSAMuscleUOSS], " & _
                        "[fldMSAMuscleUMB], [fldMSAMuscleSEX], [fldMSAMuscleMFV], [fldMSAMuscleHGPC], " & _
                        "[fldMSAMuscleBaseGRL], [fldMSAMuscleBaseRST], [fldMSAMuscleBaseSFR], " & _
                        "[fldMSAMuscleBaseTSL], [fldMSAMuscleBaseSCT], [fldMSAMuscleBaseCRN], " & _
                        "[fldMSAMuscleIndex], [fldMSAMuscleBaseSSB], [fldMSAMuscleBaseYAK] FROM [MSAMuscle]"
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                        aspParam.ParameterName)
                End If

                ' Create WHERE clause constraints for all parameters passed
                If TypeOf aspParam.Value Is String Then
                    astrConstraints.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & _
                        "] LIKE " & aspParam.ParameterName)
                Else
                    astrConstraints.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & _
                        "] = " & aspParam.ParameterName)
                End If
            Next aspParam
            ' Add constraints to CommandText
            If astrConstraints.Count > 0 Then
                strCommandText &= " WHERE " & Join(astrConstraints.ToArray(), " AND ")
            End If
            ' Appended last, after the optional WHERE clause, because SQL requires ORDER BY to
            ' follow it.
            strCommandText &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scmdCommand As New SqlCommand(strCommandText, scConnection)
                scmdCommand.CommandTimeout = 30
                scmdCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                    Dim dsMSAMuscle As New clsDsMSAMuscle

                    ' Fill the DataSet.
                    sdaAdapter.Fill(CType(dsMSAMuscle, DataSet), "MSAMuscle")

                    Return dsMSAMuscle
                End Using
            End Using

        Catch Ex As Threading.ThreadAbortException
            ' Do not log Abort exceptions
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbMSAMuscle.GetDataSet: Error retrieving data from table " & _
                """MSAMuscle"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Data set counterpart of GetDataTable with a code: returns the rows whose fldMSAMuscleCode
    ''' equals the code, in no specified order, under table name MSAMuscle.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal strfldMSAMuscleCode As String) As clsDsMSAMuscle
        Try
            Dim strCommandText As String = "SELECT [fldMSAMuscleCode], [fldMSAMuscleHAMNo], " & _
                        "[fldMSAMuscleATH], [fldMSAMuscleTCH], [fldMSAMuscleTSH], [fldMSAMuscleTLH], " & _
                        "[fldMSAMuscleTXH], [fldMSAMuscleATA], [fldMSAMuscleTCA], [fldMSAMuscleTSA], " & _
                        "[fldMSAMuscleTLA], [fldMSAMuscleTXA], [fldMSAMuscleEPBI], [fldMSAMuscleUOSS], " & _
                        "[fldMSAMuscleUMB], [fldMSAMuscleSEX], [fldMSAMuscleMFV], [fldMSAMuscleHGPC], " & _
                        "[fldMSAMuscleBaseGRL], [fldMSAMuscleBaseRST], [fldMSAMuscleBaseSFR], " & _
                        "[fldMSAMuscleBaseTSL], [fldMSAMuscleBaseSCT], [fldMSAMuscleBaseCRN], " & _
                        "[fldMSAMuscleIndex], [fldMSAMuscleBaseSSB], [fldMSAMuscleBaseYAK] FROM [MSAMuscle] " & _
                        "WHERE [fldMSAMuscleCode] = @fldMSAMuscleCode"
            Using scmdCommand As New SqlCommand(strCommandText, scConnection)
                scmdCommand.CommandTimeout = 30
                ' The code is compared with exact equality, so wildcard characters in it are
                ' matched literally.
                scmdCommand.Parameters.AddWithValue("@fldMSAMuscleCode", _
                    strfldMSAMuscleCode)
                Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                    Dim dsMSAMuscle As New clsDsMSAMuscle

                    ' Fill the DataSet.
                    sdaAdapter.Fill(CType(dsMSAMuscle, DataSet), "MSAMuscle")

                    Return dsMSAMuscle
                End Using
            End Using
        Catch Ex As Threading.ThreadAbortException
            ' Do not log Abort exceptions
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbMSAMuscle.GetDataSet: Error retrieving data from table " & _
                """MSAMuscle"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Single-code lookup into a new clsDsMSAMuscle, sorted by the checked strOrderBy after the
    ''' WHERE clause.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
        ByVal strfldMSAMuscleCode As String) As clsDsMSAMuscle

        Try
            ' Rejects the list before the command text is assembled.
            CheckMSAMuscleOrderBy(strOrderBy)
            Dim strCommandText As String = "SELECT [fldMSAMuscleCode], [fldMSAMuscleHAMNo], " & _
                        "[fldMSAMuscleATH], [fldMSAMuscleTCH], [fldMSAMuscleTSH], [fldMSAMuscleTLH], " & _
                        "[fldMSAMuscleTXH], [fldMSAMuscleATA], [fldMSAMuscleTCA], [fldMSAMuscleTSA], " & _
                        "[fldMSAMuscleTLA], [fldMSAMuscleTXA], [fldMSAMuscleEPBI], [fldMSAMuscleUOSS], " & _
                        "[fldMSAMuscleUMB], [fldMSAMuscleSEX], [fldMSAMuscleMFV], [fldMSAMuscleHGPC], " & _
                        "[fldMSAMuscleBaseGRL], [fldMSAMuscleBaseRST], [fldMSAMuscleBaseSFR], " & _
                        "[fldMSAMuscleBaseTSL], [fldMSAMuscleBaseSCT], [fldMSAMuscleBaseCRN], " & _
                        "[fldMSAMuscleIndex], [fldMSAMuscleBaseSSB], [fldMSAMuscleBaseYAK] FROM [MSAMuscle] " & _
                        "WHERE [fldMSAMuscleCode] = @fldMSAMuscleCode ORDER BY " & OrderByTerm(strOrderBy)
            Using scmdCommand As New SqlCommand(strCommandText, scConnection)
                scmdCommand.CommandTimeout = 30
                scmdCommand.Parameters.AddWithValue("@fldMSAMuscleCode", _
                    strfldMSAMuscleCode)
                Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                    Dim dsMSAMuscle As New clsDsMSAMuscle

                    ' Fill the DataSet.
                    sdaAdapter.Fill(CType(dsMSAMuscle, DataSet), "MSAMuscle")

                    Return dsMSAMuscle
                End Using
            End Using
        Catch Ex As Threading.ThreadAbortException
            ' Do not log Abort exceptions
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbMSAMuscle.GetDataSet: Error retrieving data from table " & _
                """MSAMuscle"": " & ex.Message, ex)
        End Try
    End Function

#End Region   ' Public Methods

#Region " Private Methods "

    ' Only column names, brackets, dots, commas, spaces and sort keywords may form an ORDER BY list
    Private Shared Sub CheckMSAMuscleOrderBy(ByVal strOrderBy As String)
        ' Nothing skips the test, and an empty string passes it because the pattern allows
        ' zero characters. Any character outside word characters, brackets, whitespace, commas
        ' and dots makes it throw; for example "[fldMSAMuscleCode] DESC, fldMSAMuscleIndex"
        ' passes, while a list holding a semicolon, quote, hyphen or parenthesis does not.
        ' Each comma-separated item must be a column name, optionally dotted, followed at most
        ' by ASC or DESC.
        Dim strItem As String = "\s*(\[[\w\s]+\]|\w+)(\.(\[[\w\s]+\]|\w+))*(\s+(ASC|DESC))?\s*"
        ' Anchored with ^ and $, so the whole string must fit the pattern: either comma-separated
        ' items or whitespace alone. Empty items fail, so "fldMSAMuscleCode,,fldMSAMuscleIndex"
        ' and a trailing comma are rejected, as are two names with no comma, such as
        ' "fldMSAMuscleCode fldMSAMuscleIndex". IgnoreCase lets "desc" stand for DESC.
        If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, _
            "^(" & strItem & "(," & strItem & ")*|\s*)$", RegexOptions.IgnoreCase) Then
            ' Thrown inside the callers' Try blocks, so it surfaces wrapped in their
            ' ApplicationException, with this text in the message.
            Throw New ApplicationException("Invalid ORDER BY list: " & strOrderBy)
        End If
    End Sub

#End Region   ' Private Methods

End Class
