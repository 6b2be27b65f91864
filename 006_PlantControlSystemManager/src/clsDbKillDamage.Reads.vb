Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Collections.Generic
Imports System.Text.RegularExpressions


Partial Friend NotInheritable Class clsDbKillDamage

#Region "SELECT"
#Region "typed DataSet"
#Region "DataTable"
    '************************************************************************
    ''' <summary>
    ''' Gets data from the table "KillDamage" and places it in a clsDtKillDamage
    ''' </summary>
    ''' <param name="strOrderBy">Sets sort order. 
    ''' Example "fldColumn DESC" or "fldColumn2, fldColumn1"</param>
    ''' <param name="lngfldKillDamageID">Long Column fldKillDamageID (Primary Key)</param>
    ''' <returns>clsDtKillDamage</returns>
    '****************************
    Friend Shared Function GetDataTableSort(strOrderBy As String, lngfldKillDamageID As Long) As clsDtKillDamage

        ' Filters to one ID and sorts by the caller's order. The result is a typed table rather
        ' than a dataset.
        Dim DtKillDamage As clsDtKillDamage

        Try

            ' Validated before the SQL text is built, because the order is appended to it as raw
            ' text.
            If Not IsSafeOrderBy(strOrderBy) Then
                Throw New ArgumentException("Invalid sort order: " & strOrderBy)
            End If

            Dim strSQL As String = "" _
                & "SELECT" _
                & " [fldKillDamageID], [fldKillDamageDescription], [fldKillDamageActive]" _
                & " FROM [KillDamage]" _
                & " WHERE [fldKillDamageID] = @fldKillDamageID" _
                & If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & strOrderBy)

            Using SQLConn As New SqlConnection(Connection.PcsConnectionString)
                SQLConn.Open()
                Using SQLCmd As New SqlCommand(strSQL, SQLConn)
                    ' Thirty seconds, set explicitly on every command in this class.
                    SQLCmd.CommandTimeout = 30
                    ' AddWithValue with a Long sends the ID as bigint. Only the sort order is
                    ' concatenated into the SQL text; the ID is always bound as a parameter.
                    SQLCmd.Parameters.AddWithValue("@fldKillDamageID", lngfldKillDamageID)
                    Using SQLDap As New SqlDataAdapter(SQLCmd)
                        DtKillDamage = New clsDtKillDamage
                        ' Filling the typed table directly needs no table name. When no row has
                        ' the ID, the table is returned empty, not Nothing.
                        SQLDap.Fill(DtKillDamage)
                    End Using
                End Using
                SQLConn.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' do not log this exception
            Throw
        Catch ex As Exception
            ' ThreadAbortException is caught first and rethrown unchanged so it is not wrapped;
            ' this catch must stay ahead of the general one. Every other failure, including the
            ' argument checks inside the Try, leaves as ApplicationException carrying the original
            ' as InnerException and its message appended.
            Throw New ApplicationException("clsDbKillDamage.GetDataTable: Error retrieving data from table ""KillDamage"": " & ex.Message, ex)
        End Try

        ' Reached only after Fill has assigned the table. Every failure path leaves by throwing,
        ' so Nothing is never returned here.
        Return DtKillDamage

    End Function
#End Region 'DataTable

    '************************************************************************
    ''' <summary>
    ''' Gets data from the table "KillDamage" and places it in a clsDsKillDamage
    ''' </summary>
    '****************************
    Friend Shared Function GetDataSet() As clsDsKillDamage

        ' Returns every row with no filter and no ORDER BY, so row order is whatever SQL Server
        ' produces.
        Dim DsKillDamage As clsDsKillDamage

        Try

            Dim strSQL As String = "" _
                & "SELECT" _
                & " [fldKillDamageID], [fldKillDamageDescription], [fldKillDamageActive]" _
                & " FROM [KillDamage]"


            Using SQLConn As New SqlConnection(Connection.PcsConnectionString)
                SQLConn.Open()
                Using SQLCmd As New SqlCommand(strSQL, SQLConn)
                    SQLCmd.CommandTimeout = 30
                    Using SQLDap As New SqlDataAdapter(SQLCmd)
                        DsKillDamage = New clsDsKillDamage
                        ' Naming the source table "KillDamage" maps the result into the typed
                        ' dataset's KillDamage table. Without it Fill would use the default name
                        ' "Table" and add a separate untyped table beside it.
                        SQLDap.Fill(DsKillDamage, "KillDamage")
                    End Using
                End Using
                SQLConn.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' do not log this exception
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbKillDamage.GetDataSet: Error retrieving data from table ""KillDamage"": " & ex.Message, ex)
        End Try

        Return DsKillDamage

    End Function


    '************************************************************************
    ''' <summary>
    ''' Gets data from the table "KillDamage" and places it in a clsDsKillDamage
    ''' </summary>
    ''' <param name="strOrderBy">Sets sort order. 
    ''' Example "fldColumn DESC" or "fldColumn2, fldColumn1"</param>
    '****************************
    Friend Shared Function GetDataSetSort(strOrderBy As String) As clsDsKillDamage

        ' Same as the unfiltered GetDataSet, but the caller's sort order is validated and
        ' appended.
        Dim DsKillDamage As clsDsKillDamage

        Try

            ' Validated before concatenation, for the same reason as in GetDataTableSort.
            If Not IsSafeOrderBy(strOrderBy) Then
                Throw New ArgumentException("Invalid sort order: " & strOrderBy)
            End If

            Dim strSQL As String = "" _
                & "SELECT" _
                & " [fldKillDamageID], [fldKillDamageDescription], [fldKillDamageActive]" _
                & " FROM [KillDamage]" _
                & If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & strOrderBy)

            Using SQLConn As New SqlConnection(Connection.PcsConnectionString)
                SQLConn.Open()
                Using SQLCmd As New SqlCommand(strSQL, SQLConn)
                    SQLCmd.CommandTimeout = 30
                    Using SQLDap As New SqlDataAdapter(SQLCmd)
                        DsKillDamage = New clsDsKillDamage
                        SQLDap.Fill(DsKillDamage, "KillDamage")
                    End Using
                End Using
                SQLConn.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' do not log this exception
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbKillDamage.GetDataSet: Error retrieving data from table ""KillDamage"": " & ex.Message, ex)
        End Try

        Return DsKillDamage

    End Function
    '************************************************************************
    ''' <summary>
    ''' Gets data from the table "KillDamage" and places it in a clsDsKillDamage
    ''' </summary>
    ''' <param name="aspParams"></param>
    ''' <reamrks>
    '''Adds a where clause for each parameter
    '''</reamrks>
    ''' <remarks>
    ''' For nullable parameters use one of the following sntax for the parameter:<br></br>
    ''' ConvertValueToDBValue(value) or <br></br>
    ''' String.IsNullOrEmpty(value) ? DBNull.Value : CType(value, Object)
    ''' </remarks>
    '****************************
    Friend Shared Function GetDataSet(ParamArray aspParams() As SqlParameter) As clsDsKillDamage

        ' Builds one equality condition per parameter. Empty input returns the whole table.
        Dim DsKillDamage As clsDsKillDamage

        Try

            Dim listQueryParams As New List(Of String)
            Dim strSQL As String = "" _
                & "SELECT" _
                & " [fldKillDamageID], [fldKillDamageDescription], [fldKillDamageActive]" _
                & " FROM [KillDamage]"


            ' Create parameters
            Dim SqlParam As SqlParameter
            ' With no parameters the loop adds nothing, no WHERE is appended, and every row of
            ' KillDamage is returned. All conditions are joined with AND, so a row must satisfy
            ' every parameter. A Nothing element throws when its ParameterName is read, and that
            ' error comes out wrapped in ApplicationException.
            For Each SqlParam In aspParams
                ' Checked before the clause is built because the name also serves as the
                ' placeholder. This ApplicationException is raised inside the Try, so the general
                ' Catch below wraps it in a second ApplicationException.
                If Not SqlParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & SqlParam.ParameterName)
                End If
                ' The parameter name is used twice: without the '@' as the bracketed column name,
                ' and with it as the placeholder. Example: "@fldKillDamageActive" becomes
                ' "[fldKillDamageActive] = @fldKillDamageActive". The name must therefore match a
                ' column of KillDamage exactly. Trim strips '@' from both ends only, not from the
                ' middle.
                listQueryParams.Add("[" & SqlParam.ParameterName.Trim(New [Char]() {"@"c}) & "] = " & SqlParam.ParameterName)
            Next

            ' Add the where clause
            If listQueryParams.Count > 0 Then
                strSQL &= " WHERE " & Join(listQueryParams.ToArray, " AND ")
            End If

            Using SQLConn As New SqlConnection(Connection.PcsConnectionString)
                SQLConn.Open()
                Using SQLCmd As New SqlCommand(strSQL, SQLConn)
                    SQLCmd.CommandTimeout = 30
                    ' A SqlParameter can belong to only one SqlParameterCollection at a time.
                    ' Callers must pass new SqlParameter instances on each call rather than reuse
                    ' ones already added to another command. The placeholders built above match
                    ' these parameters because both come from the same array.
                    SQLCmd.Parameters.AddRange(aspParams)

                    Using SQLDap As New SqlDataAdapter(SQLCmd)
                        DsKillDamage = New clsDsKillDamage
                        SQLDap.Fill(DsKillDamage, "KillDamage")
                    End Using
                End Using
                SQLConn.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' do not log this exception
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbKillDamage.GetDataSet: Error retrieving data from table ""KillDamage"": " & ex.Message, ex)
        End Try

        Return DsKillDamage

    End Function
    '************************************************************************
    ''' <summary>
    ''' Gets data from the table "KillDamage" and places it in a clsDsKillDamage
    ''' </summary>
    ''' <param name="strOrderBy">Sets sort order. 
    ''' Example "fldColumn DESC" or "fldColumn2, fldColumn1"</param>
    ''' <param name="aspParams"></param>
    ''' <reamrks>
    '''Adds a where clause for each parameter
    '''</reamrks>
    ''' <remarks>
    ''' For nullable parameters use one of the following sntax for the parameter:<br></br>
    ''' ConvertValueToDBValue(value) or <br></br>
    ''' String.IsNullOrEmpty(value) ? DBNull.Value : CType(value, Object)
    ''' </remarks>
    '****************************
    Friend Shared Function GetDataSetSort(strOrderBy As String, ParamArray aspParams() As SqlParameter) As clsDsKillDamage

        ' The WHERE conditions are built first and the sort order is appended last, because ORDER
        ' BY must follow WHERE in the statement.
        Dim DsKillDamage As clsDsKillDamage

        Try

            Dim listQueryParams As New List(Of String)
            Dim strSQL As String = "" _
                & "SELECT" _
                & " [fldKillDamageID], [fldKillDamageDescription], [fldKillDamageActive]" _
                & " FROM [KillDamage]"


            ' Create parameters
            Dim SqlParam As SqlParameter
            For Each SqlParam In aspParams
                If Not SqlParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & SqlParam.ParameterName)
                End If
                listQueryParams.Add("[" & SqlParam.ParameterName.Trim(New [Char]() {"@"c}) & "] = " & SqlParam.ParameterName)
            Next

            ' Add the where clause
            If listQueryParams.Count > 0 Then
                strSQL &= " WHERE " & Join(listQueryParams.ToArray, " AND ")
            End If

            ' The sort order is concatenated into the SQL text rather than bound as a parameter,
            ' so it must pass IsSafeOrderBy before it is appended. The check runs before the
            ' connection is opened, so a rejected order never reaches the server. Its
            ' ArgumentException is caught below and rethrown as ApplicationException with the
            ' ArgumentException as InnerException.
            If Not IsSafeOrderBy(strOrderBy) Then
                Throw New ArgumentException("Invalid sort order: " & strOrderBy)
            End If

            ' Add the order by
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQL &= " ORDER BY " & strOrderBy

            Using SQLConn As New SqlConnection(Connection.PcsConnectionString)
                SQLConn.Open()
                Using SQLCmd As New SqlCommand(strSQL, SQLConn)
                    SQLCmd.CommandTimeout = 30
                    SQLCmd.Parameters.AddRange(aspParams)

                    Using SQLDap As New SqlDataAdapter(SQLCmd)
                        DsKillDamage = New clsDsKillDamage
                        SQLDap.Fill(DsKillDamage, "KillDamage")
                    End Using
                End Using
                SQLConn.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' do not log this exception
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbKillDamage.GetDataSet: Error retrieving data from table ""KillDamage"": " & ex.Message, ex)
        End Try

        Return DsKillDamage

    End Function
    '************************************************************************
    ''' <summary>
    ''' Gets data from the table "KillDamage" and places it in a clsDsKillDamage
    ''' </summary>
    ''' <param name="aspParams"></param>
    ''' <remarks>
    ''' All string parameters use LIKE.<br></br>
    ''' For nullable parameters use one of the following sntax for the parameter:<br></br>
    ''' ConvertValueToDBValue(value) or <br></br>
    ''' String.IsNullOrEmpty(value) ? DBNull.Value : CType(value, Object)
    ''' </remarks>
    '****************************
    Friend Shared Function GetDataSetLike(ParamArray aspParams() As SqlParameter) As clsDsKillDamage

        ' Like GetDataSet with parameters, except that string values are matched with LIKE.
        Dim DsKillDamage As clsDsKillDamage

        Try

            Dim listQueryParams As New List(Of String)
            Dim strSQL As String = "" _
                & "SELECT" _
                & " [fldKillDamageID], [fldKillDamageDescription], [fldKillDamageActive]" _
                & " FROM [KillDamage]"


            ' Create parameters
            Dim SqlParam As SqlParameter
            For Each SqlParam In aspParams
                If Not SqlParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & SqlParam.ParameterName)
                End If
                ' Only values whose runtime type is String get LIKE. DBNull.Value, numbers and
                ' Booleans fall through to "=". LIKE adds no wildcards, so a caller wanting a
                ' partial match supplies the pattern, e.g. "Pump%" to match descriptions starting
                ' with Pump.
                If TypeOf (SqlParam.Value) Is String Then
                    listQueryParams.Add("[" & SqlParam.ParameterName.Trim(New [Char]() {"@"c}) & "] LIKE " & SqlParam.ParameterName)
                Else
                    listQueryParams.Add("[" & SqlParam.ParameterName.Trim(New [Char]() {"@"c}) & "] = " & SqlParam.ParameterName)
                End If
            Next

            ' Add the where clause
            If listQueryParams.Count > 0 Then
                strSQL &= " WHERE " & Join(listQueryParams.ToArray, " AND ")
            End If

            Using SQLConn As New SqlConnection(Connection.PcsConnectionString)
                SQLConn.Open()
                Using SQLCmd As New SqlCommand(strSQL, SQLConn)
                    SQLCmd.CommandTimeout = 30
                    SQLCmd.Parameters.AddRange(aspParams)

                    Using SQLDap As New SqlDataAdapter(SQLCmd)
                        DsKillDamage = New clsDsKillDamage
                        SQLDap.Fill(DsKillDamage, "KillDamage")
                    End Using
                End Using
                SQLConn.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' do not log this exception
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbKillDamage.GetDataSet: Error retrieving data from table ""KillDamage"": " & ex.Message, ex)
        End Try

        Return DsKillDamage

    End Function
    '************************************************************************
    ''' <summary>
    ''' Gets data from the table "KillDamage" and places it in a clsDsKillDamage
    ''' </summary>
    ''' <param name="strOrderBy">Sets sort order. 
    ''' Example "fldColumn DESC" or "fldColumn2, fldColumn1"</param>
    ''' <param name="aspParams"></param>
    ''' <remarks>
    ''' All string parameters use LIKE.<br></br>
    ''' For nullable parameters use one of the following sntax for the parameter:<br></br>
    ''' ConvertValueToDBValue(value) or <br></br>
    ''' String.IsNullOrEmpty(value) ? DBNull.Value : CType(value, Object)
    ''' </remarks>
    '****************************
    Friend Shared Function GetDataSetLikeSort(strOrderBy As String, ParamArray aspParams() As SqlParameter) As clsDsKillDamage

        ' The WHERE conditions come first, and ORDER BY is appended only after the sort order
        ' passes the check.
        Dim DsKillDamage As clsDsKillDamage

        Try

            Dim listQueryParams As New List(Of String)
            Dim strSQL As String = "" _
                & "SELECT" _
                & " [fldKillDamageID], [fldKillDamageDescription], [fldKillDamageActive]" _
                & " FROM [KillDamage]"


            ' Create parameters
            Dim SqlParam As SqlParameter
            For Each SqlParam In aspParams
                If Not SqlParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & SqlParam.ParameterName)
                End If
                ' The LIKE or "=" choice depends on the runtime type of each value, as in
                ' GetDataSetLike.
                If TypeOf (SqlParam.Value) Is String Then
                    listQueryParams.Add("[" & SqlParam.ParameterName.Trim(New [Char]() {"@"c}) & "] LIKE " & SqlParam.ParameterName)
                Else
                    listQueryParams.Add("[" & SqlParam.ParameterName.Trim(New [Char]() {"@"c}) & "] = " & SqlParam.ParameterName)
                End If
            Next

            ' Add the where clause
            If listQueryParams.Count > 0 Then
                strSQL &= " WHERE " & Join(listQueryParams.ToArray, " AND ")
            End If

            ' The same concatenation rule applies here as in GetDataSetSort: the check must run
            ' before the append.
            If Not IsSafeOrderBy(strOrderBy) Then
                Throw New ArgumentException("Invalid sort order: " & strOrderBy)
            End If

            ' Add the order by
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQL &= " ORDER BY " & strOrderBy

            Using SQLConn As New SqlConnection(Connection.PcsConnectionString)
                SQLConn.Open()
                Using SQLCmd As New SqlCommand(strSQL, SQLConn)
                    SQLCmd.CommandTimeout = 30
                    SQLCmd.Parameters.AddRange(aspParams)

                    Using SQLDap As New SqlDataAdapter(SQLCmd)
                        DsKillDamage = New clsDsKillDamage
                        SQLDap.Fill(DsKillDamage, "KillDamage")
                    End Using
                End Using
                SQLConn.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' do not log this exception
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbKillDamage.GetDataSet: Error retrieving data from table ""KillDamage"": " & ex.Message, ex)
        End Try

        Return DsKillDamage

    End Function
    '************************************************************************
    ''' <summary>
    ''' Gets data from the table "KillDamage" and places it in a clsDsKillDamage
    ''' </summary>
    ''' <param name="lngfldKillDamageID">Long Column fldKillDamageID (Primary Key)</param>
    '****************************
    Friend Shared Function GetDataSet(lngfldKillDamageID As Long) As clsDsKillDamage

        ' The dataset's KillDamage table is empty when no row has the ID.
        Dim DsKillDamage As clsDsKillDamage

        Try

            Dim strSQL As String = "" _
                & "SELECT" _
                & " [fldKillDamageID], [fldKillDamageDescription], [fldKillDamageActive]" _
                & " FROM [KillDamage]" _
                & " WHERE [fldKillDamageID] = @fldKillDamageID"

            Using SQLConn As New SqlConnection(Connection.PcsConnectionString)
                SQLConn.Open()
                Using SQLCmd As New SqlCommand(strSQL, SQLConn)
                    SQLCmd.CommandTimeout = 30
                    SQLCmd.Parameters.AddWithValue("@fldKillDamageID", lngfldKillDamageID)
                    Using SQLDap As New SqlDataAdapter(SQLCmd)
                        DsKillDamage = New clsDsKillDamage
                        SQLDap.Fill(DsKillDamage, "KillDamage")
                    End Using
                End Using
                SQLConn.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' do not log this exception
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbKillDamage.GetDataSet: Error retrieving data from table ""KillDamage"": " & ex.Message, ex)
        End Try

        Return DsKillDamage

    End Function

    '************************************************************************
    ''' <summary>
    ''' runs a SELECT query for the columns in clsDsKillDamage
    ''' and returns the data in a clsDsKillDamage.
    ''' </summary>
    ''' <param name="strOrderBy">Sets sort order.
    ''' Example "fldColumn DESC" or "fldColumn2, fldColumn1"</param>
    ''' <param name="lngfldKillDamageID">Long Column fldKillDamageID (Primary Key)</param>
    '****************************
    Friend Shared Function GetDataSetSort(strOrderBy As String, lngfldKillDamageID As Long) As clsDsKillDamage

        Dim DsKillDamage As clsDsKillDamage

        Try

            ' The ID is bound as a parameter; only the sort order is validated and concatenated.
            If Not IsSafeOrderBy(strOrderBy) Then
                Throw New ArgumentException("Invalid sort order: " & strOrderBy)
            End If

            Dim strSQL As String = "" _
                & "SELECT" _
                & " [fldKillDamageID], [fldKillDamageDescription], [fldKillDamageActive]" _
                & " FROM [KillDamage]" _
                & " WHERE [fldKillDamageID] = @fldKillDamageID" _
                & If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & strOrderBy)

            Using SQLConn As New SqlConnection(Connection.PcsConnectionString)
                SQLConn.Open()
                Using SQLCmd As New SqlCommand(strSQL, SQLConn)
                    SQLCmd.CommandTimeout = 30
                    SQLCmd.Parameters.AddWithValue("@fldKillDamageID", lngfldKillDamageID)
                    Using SQLDap As New SqlDataAdapter(SQLCmd)
                        DsKillDamage = New clsDsKillDamage
                        SQLDap.Fill(DsKillDamage, "KillDamage")
                    End Using
                End Using
                SQLConn.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' do not log this exception
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbKillDamage.GetDataSet: Error retrieving data from table ""KillDamage"": " & ex.Message, ex)
        End Try

        Return DsKillDamage

    End Function
    '************************************************************************
    ''' <summary>
    ''' Creates a DataSet with one row from the table KillDamage
    ''' </summary>
    ''' <param name="lngfldKillDamageID">Long Column fldKillDamageID (Primary Key)</param>
    '****************************
    Friend Shared Function GetRecord(lngfldKillDamageID As Long) As clsDsKillDamage

        ' The query is identical to GetDataSet by ID; an unmatched ID gives an empty table, not
        ' Nothing.
        Dim DsKillDamage As clsDsKillDamage

        Try

            Dim strSQL As String = "" _
                & "SELECT" _
                & " [fldKillDamageID], [fldKillDamageDescription], [fldKillDamageActive]" _
                & " FROM [KillDamage]" _
                & " WHERE [fldKillDamageID] = @fldKillDamageID"


            Using SQLConn As New SqlConnection(Connection.PcsConnectionString)
                SQLConn.Open()
                Using SQLCmd As New SqlCommand(strSQL, SQLConn)
                    SQLCmd.CommandTimeout = 30
                    ' Sent as bigint because the argument is Long.
                    SQLCmd.Parameters.AddWithValue("@fldKillDamageID", lngfldKillDamageID)

                    Using SQLDap As New SqlDataAdapter(SQLCmd)
                        DsKillDamage = New clsDsKillDamage
                        SQLDap.Fill(DsKillDamage, "KillDamage")
                    End Using
                End Using
                SQLConn.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' do not log this exception
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbKillDamage.GetRecord: Error retrieving data from table ""KillDamage"": " & ex.Message, ex)
        End Try

        Return DsKillDamage

    End Function

    '************************************************************************
    ''' <summary>
    ''' Creates a clsDsKillDamage with the matching rows from the table KillDamage
    ''' </summary>
    ''' <param name="aspParams"></param>
    ''' <reamrks>
    '''Adds a where clause for each parameter
    '''</reamrks>
    ''' <remarks>
    ''' For nullable parameters use one of the following sntax for the parameter:<br></br>
    ''' ConvertValueToDBValue(value) or <br></br>
    ''' String.IsNullOrEmpty(value) ? DBNull.Value : CType(value, Object)
    ''' </remarks>
    '****************************
    Friend Shared Function GetRecord(ParamArray aspParams() As SqlParameter) As clsDsKillDamage

        ' One equality condition per parameter. With no parameters every row is returned, despite
        ' the method name.
        Dim DsKillDamage As clsDsKillDamage

        Try

            Dim listQueryParams As New List(Of String)
            Dim strSQL As String = "" _
                & "SELECT" _
                & " [fldKillDamageID], [fldKillDamageDescription], [fldKillDamageActive]" _
                & " FROM [KillDamage]"


            ' Create parameters
            Dim SqlParam As SqlParameter
            ' Parameter names follow the same rule as in GetDataSet: a leading '@' is required,
            ' and the rest must match a column.
            For Each SqlParam In aspParams
                If Not SqlParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & SqlParam.ParameterName)
                End If
                listQueryParams.Add("[" & SqlParam.ParameterName.Trim(New [Char]() {"@"c}) & "] = " & SqlParam.ParameterName)
            Next

            ' Add the where clause
            If listQueryParams.Count > 0 Then
                strSQL &= " WHERE " & Join(listQueryParams.ToArray, " AND ")
            End If

            Using SQLConn As New SqlConnection(Connection.PcsConnectionString)
                SQLConn.Open()
                Using SQLCmd As New SqlCommand(strSQL, SQLConn)
                    SQLCmd.CommandTimeout = 30
                    SQLCmd.Parameters.AddRange(aspParams)

                    Using SQLDap As New SqlDataAdapter(SQLCmd)
                        DsKillDamage = New clsDsKillDamage
                        SQLDap.Fill(DsKillDamage, "KillDamage")
                    End Using
                End Using
                SQLConn.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' do not log this exception
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbKillDamage.GetRecord: Error retrieving data from table ""KillDamage"": " & ex.Message, ex)
        End Try

        Return DsKillDamage

    End Function
    '************************************************************************
    ''' <summary>
    ''' Creates a clsDsKillDamage with the matching rows from the table KillDamage
    ''' </summary>
    ''' <param name="aspParams"></param>
    ''' <remarks>
    ''' All string parameters use LIKE.<br></br>
    ''' For nullable parameters use one of the following sntax for the parameter:<br></br>
    ''' ConvertValueToDBValue(value) or <br></br>
    ''' String.IsNullOrEmpty(value) ? DBNull.Value : CType(value, Object)
    ''' </remarks>
    '****************************
    Friend Shared Function GetRecordLike(ParamArray aspParams() As SqlParameter) As clsDsKillDamage

        ' String values use LIKE, so a pattern such as "%valve%" can return many rows.
        Dim DsKillDamage As clsDsKillDamage

        Try

            Dim listQueryParams As New List(Of String)
            Dim strSQL As String = "" _
                & "SELECT" _
                & " [fldKillDamageID], [fldKillDamageDescription], [fldKillDamageActive]" _
                & " FROM [KillDamage]"


            ' Create parameters
            Dim SqlParam As SqlParameter
            For Each SqlParam In aspParams
                If Not SqlParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & SqlParam.ParameterName)
                End If
                ' DBNull.Value is not a String and so takes the "=" branch.
                If TypeOf (SqlParam.Value) Is String Then
                    listQueryParams.Add("[" & SqlParam.ParameterName.Trim(New [Char]() {"@"c}) & "] LIKE " & SqlParam.ParameterName)
                Else
                    listQueryParams.Add("[" & SqlParam.ParameterName.Trim(New [Char]() {"@"c}) & "] = " & SqlParam.ParameterName)
                End If
            Next

            ' Add the where clause
            If listQueryParams.Count > 0 Then
                strSQL &= " WHERE " & Join(listQueryParams.ToArray, " AND ")
            End If

            Using SQLConn As New SqlConnection(Connection.PcsConnectionString)
                SQLConn.Open()
                Using SQLCmd As New SqlCommand(strSQL, SQLConn)
                    SQLCmd.CommandTimeout = 30
                    SQLCmd.Parameters.AddRange(aspParams)

                    Using SQLDap As New SqlDataAdapter(SQLCmd)
                        DsKillDamage = New clsDsKillDamage
                        SQLDap.Fill(DsKillDamage, "KillDamage")
                    End Using
                End Using
                SQLConn.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' do not log this exception
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbKillDamage.GetRecord: Error retrieving data from table ""KillDamage"": " & ex.Message, ex)
        End Try

        Return DsKillDamage

    End Function
#End Region 'typed DataSet

#Region "SqlDataReader"
#Region "DataRow"
    '************************************************************************
    ''' <summary>
    ''' runs a SELECT query for the columns in clsDsKillDamage
    ''' and returns a clsDsKillDamage.clsDrKillDamage.
    ''' </summary>
    '****************************
    Friend Shared Function GetDataRow(scConnection As SqlConnection) As clsDbKillDamage.clsDrKillDamage

        ' Stays Nothing unless the table has at least one row.
        Dim DrKillDamage As clsDbKillDamage.clsDrKillDamage = Nothing
        Try

            Dim strSQL As String = "" _
                & "SELECT" _
                & " [fldKillDamageID], [fldKillDamageDescription], [fldKillDamageActive]" _
                & " FROM [KillDamage]"

            ' The connection belongs to the caller and is neither opened nor disposed here.
            ' SqlDataAdapter.Fill opens a closed connection and closes it again afterward, and
            ' leaves an already open one open, so either state works.
            Using SQLCmd As SqlCommand = New SqlCommand(strSQL, scConnection)
                SQLCmd.CommandTimeout = 30

                Using SQLDap As SqlDataAdapter = New SqlDataAdapter(SQLCmd)
                    Using DtKillDamage As clsDtKillDamage = New clsDtKillDamage()
                        SQLDap.Fill(DtKillDamage)
                        ' Only the first row is kept, and Nothing is returned when no row matches.
                        ' There is no ORDER BY, so when several rows qualify, which one comes
                        ' first is left to SQL Server.
                        If DtKillDamage.Rows.Count > 0 Then
                            ' The cast depends on the typed table creating its rows as
                            ' clsDrKillDamage.
                            DrKillDamage = CType(DtKillDamage.Rows(0), clsDbKillDamage.clsDrKillDamage)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' do not log this exception
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbKillDamage.GetDataRow: Error retrieving data from table ""KillDamage"": " & ex.Message, ex)
        End Try

        Return DrKillDamage

    End Function
    '************************************************************************
    ''' <summary>
    ''' runs a SELECT query for the columns in clsDsKillDamage 
    ''' and returns a clsDsKillDamage.clsDrKillDamage.
    ''' </summary>
    ''' <param name="aspParams"></param>
    ''' <reamrks>
    '''Adds a where clause for each parameter
    '''</reamrks>
    ''' <remarks>
    ''' For nullable parameters use one of the following sntax for the parameter:<br></br>
    ''' ConvertValueToDBValue(value) or <br></br>
    ''' String.IsNullOrEmpty(value) ? DBNull.Value : CType(value, Object)
    ''' </remarks>
    '****************************
    Friend Shared Function GetDataRow(scConnection As SqlConnection, ParamArray aspParams() As SqlParameter) As clsDbKillDamage.clsDrKillDamage

        ' The caller's connection is used as given. Parameter rules match GetDataSet: a leading
        ' '@' is required, and the name must match a column.
        Dim DrKillDamage As clsDbKillDamage.clsDrKillDamage = Nothing
        Try

            Dim listQueryParams As New List(Of String)
            Dim strSQL As String = "" _
                & "SELECT" _
                & " [fldKillDamageID], [fldKillDamageDescription], [fldKillDamageActive]" _
                & " FROM [KillDamage]"


            ' Create parameters
            Dim SqlParam As SqlParameter
            For Each SqlParam In aspParams
                If Not SqlParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & SqlParam.ParameterName)
                End If
                listQueryParams.Add("[" & SqlParam.ParameterName.Trim(New [Char]() {"@"c}) & "] = " & SqlParam.ParameterName)
            Next

            ' Add the where clause
            If listQueryParams.Count > 0 Then
                strSQL &= " WHERE " & Join(listQueryParams.ToArray, " AND ")
            End If


            Using SQLCmd As SqlCommand = New SqlCommand(strSQL, scConnection)
                SQLCmd.CommandTimeout = 30
                ' These parameters join this command's collection, so the same instances cannot be
                ' passed again to another call.
                SQLCmd.Parameters.AddRange(aspParams)

                Using SQLDap As SqlDataAdapter = New SqlDataAdapter(SQLCmd)
                    Using DtKillDamage As clsDtKillDamage = New clsDtKillDamage()
                        SQLDap.Fill(DtKillDamage)
                        ' Only the first matching row is returned; further matches are discarded.
                        If DtKillDamage.Rows.Count > 0 Then
                            DrKillDamage = CType(DtKillDamage.Rows(0), clsDbKillDamage.clsDrKillDamage)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' do not log this exception
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbKillDamage.GetDataRow: Error retrieving data from table ""KillDamage"": " & ex.Message, ex)
        End Try

        Return DrKillDamage

    End Function
    '************************************************************************
    ''' <summary>
    ''' runns a SELECT query for the columns in clsDsKillDamage
    ''' and returns a clsDsKillDamage.clsDrKillDamage.
    ''' </summary>
    ''' <param name="aspParams"></param>
    '''<remarks>
    ''' All string parameters use LIKE.<br></br>
    ''' Use nz function: Lib.Schema.Nz(value,DBNull.Value) when a nullable parameter is passed.
    '''</remarks>
    '****************************
    Friend Shared Function GetDataRowLike(scConnection As SqlConnection, ParamArray aspParams() As SqlParameter) As clsDbKillDamage.clsDrKillDamage

        ' The caller's connection is used as given, and string values are matched with LIKE.
        Dim DrKillDamage As clsDbKillDamage.clsDrKillDamage = Nothing
        Try

            Dim listQueryParams As New List(Of String)
            Dim strSQL As String = "" _
                & "SELECT" _
                & " [fldKillDamageID], [fldKillDamageDescription], [fldKillDamageActive]" _
                & " FROM [KillDamage]"


            ' Create parameters
            Dim SqlParam As SqlParameter
            For Each SqlParam In aspParams
                If Not SqlParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & SqlParam.ParameterName)
                End If
                ' A value must be a String at runtime to get LIKE; DBNull.Value and other types
                ' use "=".
                If TypeOf (SqlParam.Value) Is String Then
                    listQueryParams.Add("[" & SqlParam.ParameterName.Trim(New [Char]() {"@"c}) & "] LIKE " & SqlParam.ParameterName)
                Else
                    listQueryParams.Add("[" & SqlParam.ParameterName.Trim(New [Char]() {"@"c}) & "] = " & SqlParam.ParameterName)
                End If
            Next

            ' Add the where clause
            If listQueryParams.Count > 0 Then
                strSQL &= " WHERE " & Join(listQueryParams.ToArray, " AND ")
            End If


            Using SQLCmd As SqlCommand = New SqlCommand(strSQL, scConnection)
                SQLCmd.CommandTimeout = 30
                SQLCmd.Parameters.AddRange(aspParams)

                Using SQLDap As SqlDataAdapter = New SqlDataAdapter(SQLCmd)
                    Using DtKillDamage As clsDtKillDamage = New clsDtKillDamage()
                        SQLDap.Fill(DtKillDamage)
                        If DtKillDamage.Rows.Count > 0 Then
                            ' When several rows match the pattern, one of them is returned and the
                            ' rest are discarded.
                            DrKillDamage = CType(DtKillDamage.Rows(0), clsDbKillDamage.clsDrKillDamage)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' do not log this exception
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbKillDamage.GetDataRow: Error retrieving data from table ""KillDamage"": " & ex.Message, ex)
        End Try

        Return DrKillDamage

    End Function
    '************************************************************************
    ''' <summary>
    ''' runns a SELECT query for the columns in clsDsKillDamage
    ''' and returns a clsDsKillDamage.clsDrKillDamage.
    ''' </summary>
    ''' <param name="lngfldKillDamageID">Long Column fldKillDamageID (Primary Key)</param>
    '****************************
    Friend Shared Function GetDataRow(scConnection As SqlConnection, lngfldKillDamageID As Long) As clsDbKillDamage.clsDrKillDamage

        ' Returns Nothing when no row has the ID.
        Dim DrKillDamage As clsDbKillDamage.clsDrKillDamage = Nothing
        Try

            Dim strSQL As String = "" _
                & "SELECT" _
                & " [fldKillDamageID], [fldKillDamageDescription], [fldKillDamageActive]" _
                & " FROM [KillDamage]" _
                & " WHERE [fldKillDamageID] = @fldKillDamageID"

            ' The caller's connection is not opened or disposed here. Fill handles the opening and
            ' closing when the connection is closed.
            Using SQLCmd As SqlCommand = New SqlCommand(strSQL, scConnection)
                SQLCmd.CommandTimeout = 30
                ' Bound as bigint, matching the Long argument.
                SQLCmd.Parameters.AddWithValue("@fldKillDamageID", lngfldKillDamageID)

                Using SQLDap As SqlDataAdapter = New SqlDataAdapter(SQLCmd)
                    Using DtKillDamage As clsDtKillDamage = New clsDtKillDamage()
                        SQLDap.Fill(DtKillDamage)
                        If DtKillDamage.Rows.Count > 0 Then
                            DrKillDamage = CType(DtKillDamage.Rows(0), clsDbKillDamage.clsDrKillDamage)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' do not log this exception
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbKillDamage.GetDataRow: Error retrieving data from table ""KillDamage"": " & ex.Message, ex)
        End Try

        Return DrKillDamage

    End Function
#End Region 'DataRow
#End Region 'SqlDataReader

    '************************************************************************
    ''' <summary>
    ''' Checks that a sort order holds only column names, each with an optional ASC or DESC
    ''' </summary>
    '****************************
    Private Shared Function IsSafeOrderBy(strOrderBy As String) As Boolean
        If strOrderBy Is Nothing Then Return True
        ' Accepts an empty or blank string, or a comma-separated list of names made of word
        ' characters, dots and square brackets, each optionally followed by ASC or DESC in any
        ' case. Example: "[fldKillDamageDescription] desc, fldKillDamageID" passes, while
        ' "fldKillDamageID; DELETE" fails on the semicolon and "fldKillDamageID DESC NULLS" fails
        ' on the extra word. Names are not checked against the table's columns, so an unknown name
        ' passes here and fails only at SQL Server.
        Return Regex.IsMatch(strOrderBy, "^\s*([\w\.\[\]]+(\s+(ASC|DESC))?(\s*,\s*[\w\.\[\]]+(\s+(ASC|DESC))?)*)?\s*$", RegexOptions.IgnoreCase)
    End Function
#End Region 'SELECT

End Class
