' Reads, deletes and filters rows of the NLISExceptions table, and builds the typed parameters
' that drive those queries. Parameters from the Param and LikeParam factories carry an
' '@'-prefixed name equal to a column name. The ParamArray methods turn each name back into a
' column condition, join the conditions with AND, and then attach the same parameter objects to
' the command. Fill methods load rows into a DataSet table named NLISExceptions, and the Lookup
' methods filter an already loaded clsDtNLISExceptions in memory with DataTable.Select, without
' calling the database. The Delete overloads either open their own connection or run on a caller's
' connection and optional transaction, and every Fill, Delete and Lookup method passes thread
' aborts on unchanged and wraps other failures in an ApplicationException.
Option Explicit On
Option Infer Off

Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Collections.Generic

Partial Friend NotInheritable Class clsDbNLISExceptions

#Region "Load Functions"

    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim saWhere As New List(Of String)
            Dim strSQL As String

            strSQL = "SELECT [fldNLISExceptionID], [fldNLISExceptionType], [fldNLISExceptionNLISID], [fldNLISExceptionRFID], [fldNLISExceptionStatusCode], [fldNLISExceptionProgramCode], [fldNLISExceptionDate] FROM [NLISExceptions]"

            For Each spParam As SqlParameter In aspParams
                ' The column name is taken from the parameter name, so a name without '@' could
                ' not be split into column and placeholder; one such parameter stops the call
                ' before any SQL runs.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' A value from a plain Param factory, such as ParamfldNLISExceptionRFID, is also a
                ' String, so it is compared with LIKE too; that acts as equality unless the value
                ' itself holds LIKE wildcards such as % or _.
                If TypeOf spParam.Value Is String Then
                    ' Trim strips the '@' to give the bracketed column name, while the untouched
                    ' parameter name stays in place as the placeholder.
                    saWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    saWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            ' With an empty list no WHERE is written at all, so every row is returned.
            If saWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(saWhere.ToArray, " AND ")
            End If
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                ' A query running past 30 seconds fails and is rewrapped by the Catch below.
                scCommand.CommandTimeout = 30
                ' The caller's parameter objects are attached directly, and ADO.NET refuses a
                ' SqlParameter that already belongs to another command's collection, so the same
                ' objects cannot be reused in a later call.
                scCommand.Parameters.AddRange(aspParams)

                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    ' If the DataSet already has an NLISExceptions table, rows are added to it
                    ' rather than replacing it, so repeated calls accumulate rows unless that
                    ' table has a primary key to merge on; otherwise the table is created from the
                    ' query's columns.
                    sdaDataAdapter.Fill(dsDataSet, "NLISExceptions")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' A thread abort is passed on as itself, so it is not hidden inside an
            ' ApplicationException.
            Throw
        Catch ex As Exception
            ' Any other failure, including the missing-'@' check above, is wrapped with the table
            ' name, and the original is kept as InnerException.
            Throw New ApplicationException("clsDbNLISExceptions.Fill: Error retrieving data from table ""NLISExceptions"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the same filter as FillLike, then adds ORDER BY from OrderByTerm after the WHERE
    ''' clause, where SQL requires it; the ORDER BY is added even when no parameters are given.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim saWhere As New List(Of String)
            Dim strSQL As String

            strSQL = "SELECT [fldNLISExceptionID], [fldNLISExceptionType], [fldNLISExceptionNLISID], [fldNLISExceptionRFID], [fldNLISExceptionStatusCode], [fldNLISExceptionProgramCode], [fldNLISExceptionDate] FROM [NLISExceptions]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    saWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    saWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            If saWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(saWhere.ToArray, " AND ")
            End If
            ' strOrderBy is appended as given.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    sdaDataAdapter.Fill(dsDataSet, "NLISExceptions")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbNLISExceptions.Fill: Error retrieving data from table ""NLISExceptions"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the row or rows whose ID equals the given value into the NLISExceptions table of the
    ''' DataSet, on the caller's connection and transaction; no match simply adds no rows.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldNLISExceptionID As Long)
        Try
            Dim strSQL As String

            strSQL = "SELECT [fldNLISExceptionID], [fldNLISExceptionType], [fldNLISExceptionNLISID], [fldNLISExceptionRFID], [fldNLISExceptionStatusCode], [fldNLISExceptionProgramCode], [fldNLISExceptionDate] FROM [NLISExceptions] WHERE [fldNLISExceptionID] = @fldNLISExceptionID"

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                scCommand.CommandTimeout = 30
                With scCommand.Parameters
                    ' AddWithValue takes its type from the Long argument, which maps to BigInt,
                    ' the same type ParamfldNLISExceptionID sets explicitly.
                    .AddWithValue("@fldNLISExceptionID", lngfldNLISExceptionID)
                End With

                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    sdaDataAdapter.Fill(dsDataSet, "NLISExceptions")
                End Using

            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbNLISExceptions.Fill: Error retrieving data from table ""NLISExceptions"": " & ex.Message, ex)
        End Try
    End Sub

#End Region

#Region "Delete Functions"

    ''' <summary>
    ''' Opens its own connection from the shared connection string and runs without a transaction,
    ''' so the delete commits at once and cannot be joined with other work. An ID that does not
    ''' exist affects no rows and raises no error.
    ''' </summary>
    Friend Shared Sub Delete(ByVal lngfldNLISExceptionID As Long)
        Try
            Dim strSQL As String

            strSQL = "DELETE FROM [NLISExceptions] WHERE [fldNLISExceptionID] = @fldNLISExceptionID"

            Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()

                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)

                    scCommand.CommandTimeout = 30
                    With scCommand.Parameters
                        .AddWithValue("@fldNLISExceptionID", lngfldNLISExceptionID)
                    End With

                    ' The affected-row count is ignored, so deleting nothing counts as success.
                    scCommand.ExecuteNonQuery()
                End Using

                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbNLISExceptions.Delete: Error deleting data from table ""NLISExceptions"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Every term uses =, even for String values, unlike FillLike. A LikeParam value is therefore
    ''' compared literally, with its percent signs included. With no parameters no WHERE is added,
    ''' and every row in the table is deleted.
    ''' </summary>
    Friend Shared Sub Delete(ByVal ParamArray aspParams() As SqlParameter)
        Try

            Dim saWhere As New List(Of String)
            Dim strSQL As String

            strSQL = "DELETE FROM [NLISExceptions]"
            Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                ' The connection is opened before the parameter names are checked, so a bad name
                ' fails only after the open; the Using block still closes the connection on the
                ' way out.
                scConnection.Open()

                For Each spParam As SqlParameter In aspParams
                    If Not spParam.ParameterName.StartsWith("@") Then
                        Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                    End If
                    ' The column comes from the parameter name with '@' trimmed, as in FillLike,
                    ' but always with equality.
                    saWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                Next

                If saWhere.Count > 0 Then
                    strSQL &= " WHERE " & Join(saWhere.ToArray, " AND ")
                End If

                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)

                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)

                    scCommand.ExecuteNonQuery()
                End Using

                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbNLISExceptions.Delete: Error deleting data from table ""NLISExceptions"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Runs on the caller's connection, which must already be open because ExecuteNonQuery does not
    ''' open it. It runs with no transaction, so it fails if that connection has a transaction
    ''' pending.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal lngfldNLISExceptionID As Long)
        Try
            Dim strSQL As String

            strSQL = "DELETE FROM [NLISExceptions] WHERE [fldNLISExceptionID] = @fldNLISExceptionID"

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)

                scCommand.CommandTimeout = 30
                With scCommand.Parameters
                    .AddWithValue("@fldNLISExceptionID", lngfldNLISExceptionID)
                End With

                scCommand.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbNLISExceptions.Delete: Error deleting data from table ""NLISExceptions"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Same filter rules as the ParamArray overload that opens its own connection, but on the
    ''' caller's open connection; an empty parameter list again deletes all rows.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim saWhere As New List(Of String)
            Dim strSQL As String

            strSQL = "DELETE FROM [NLISExceptions]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                saWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            If saWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(saWhere.ToArray, " AND ")
            End If

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)

                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                scCommand.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbNLISExceptions.Delete: Error deleting data from table ""NLISExceptions"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Runs inside the caller's transaction, so the delete is undone if the caller rolls back; the
    ''' transaction must belong to scConnection, or the command is refused.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldNLISExceptionID As Long)
        Try
            Dim strSQL As String

            strSQL = "DELETE FROM [NLISExceptions] WHERE [fldNLISExceptionID] = @fldNLISExceptionID"

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                With scCommand.Parameters
                    .AddWithValue("@fldNLISExceptionID", lngfldNLISExceptionID)
                End With
                scCommand.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbNLISExceptions.Delete: Error deleting data from table ""NLISExceptions"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Transactional form of the ParamArray delete: terms use = joined by AND, and no parameters
    ''' means every row in the table is deleted within the transaction.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim saWhere As New List(Of String)
            Dim strSQL As String

            strSQL = "DELETE FROM [NLISExceptions]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                saWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            If saWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(saWhere.ToArray, " AND ")
            End If

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                ' Execute the query 
                scCommand.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbNLISExceptions.Delete: Error deleting data from table ""NLISExceptions"": " & ex.Message, ex)
        End Try
    End Sub

#End Region

#Region "Lookup Functions"

    ''' <summary>
    ''' Filters rows already loaded in dtTable rather than querying the database, and returns the
    ''' first match or Nothing. Because DataTable.Select takes no parameters, each value is written
    ''' into the filter text as a literal. With no parameters the filter has no terms, and the first
    ''' row Select returns comes back.
    ''' </summary>
    Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsDtNLISExceptions, ByVal ParamArray aspParams() As SqlParameter) As clsDrNLISExceptions
        Dim saWhere As New List(Of String)
        Try
            Dim drResult As clsDrNLISExceptions()
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Strings are tested before IsNumeric, so a value such as "123" is quoted and
                ' matched as text. A single quote is doubled, so O'Neil becomes 'O''Neil' and does
                ' not end the literal early.
                If TypeOf spParam.Value Is String Then
                    saWhere.Add(spParam.ParameterName.Substring(1) & " = '" & CStr(spParam.Value).Replace("'", "''") & "'")
                ElseIf TypeOf spParam.Value Is System.Boolean Then
                    ' CStr gives True or False, which the filter syntax reads as Boolean literals.
                    saWhere.Add(spParam.ParameterName.Substring(1) & " = " & CStr(CBool(spParam.Value)))
                ElseIf TypeOf spParam.Value Is System.DateTime Then
                    ' Dates go between # marks with month before day and the invariant culture's
                    ' separators, so the text is the same whatever culture the machine uses.
                    saWhere.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))
                ElseIf IsNumeric(spParam.Value) Then
                    ' The invariant culture keeps a decimal point, so 1.5 is written as 1.5 and
                    ' not with a culture's comma, which the filter parser would misread.
                    saWhere.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
                ElseIf TypeOf spParam.Value Is System.Guid Then
                    ' A Guid is written as its quoted string form.
                    saWhere.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString & "'")
                Else
                    ' Any other value type stops the lookup, and the message names the .NET type
                    ' and the field.
                    Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType.ToString & "' on field [" & spParam.ParameterName.Substring(1) & "]")
                End If
            Next
            drResult = CType(dtTable.Select(String.Join(" AND ", saWhere.ToArray)), clsDrNLISExceptions())
            ' Nothing is returned when no row matches.
            If drResult Is Nothing OrElse drResult.Length = 0 Then
                Return Nothing
            Else
                Return drResult(0)
            End If
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbNLISExceptions.LookupDataRowFromTable: Error filtering data in table ""NLISExceptions"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Builds the same filter as LookupDataRowFromTable, but copies every matching row into a new
    ''' clsDtNLISExceptions. The result is an empty table rather than Nothing when nothing matches,
    ''' and changes to it do not reach dtTable.
    ''' </summary>
    Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsDtNLISExceptions, ByVal ParamArray aspParams() As SqlParameter) As clsDtNLISExceptions
        Dim saWhere As New List(Of String)
        Try
            Dim drResult As clsDrNLISExceptions()
            Dim drRow As clsDrNLISExceptions
            Dim dtResultTable As New clsDtNLISExceptions
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    saWhere.Add(spParam.ParameterName.Substring(1) & " = '" & CStr(spParam.Value).Replace("'", "''") & "'")
                ElseIf TypeOf spParam.Value Is System.Boolean Then
                    saWhere.Add(spParam.ParameterName.Substring(1) & " = " & CStr(CBool(spParam.Value)))
                ElseIf TypeOf spParam.Value Is System.DateTime Then
                    saWhere.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))
                ElseIf IsNumeric(spParam.Value) Then
                    saWhere.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
                ElseIf TypeOf spParam.Value Is System.Guid Then
                    saWhere.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString & "'")
                Else
                    Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType.ToString & "' on field [" & spParam.ParameterName.Substring(1) & "]")
                End If
            Next
            drResult = CType(dtTable.Select(String.Join(" AND ", saWhere.ToArray)), clsDrNLISExceptions())

            If Not drResult Is Nothing Then
                For Each drRow In drResult
                    ' ImportRow copies the row's values and its RowState into the new table,
                    ' leaving the source row untouched.
                    dtResultTable.ImportRow(drRow)
                Next
            End If

            Return dtResultTable
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbNLISExceptions.LookupDataTableFromTable: Error filtering data in table ""NLISExceptions"": " & ex.Message, ex)
        End Try
    End Function

#End Region

#Region "Input Parameter Functions"

    ''' <summary>
    ''' Sets SqlDbType explicitly instead of leaving it to inference, and uses the column's name, so
    ''' the ParamArray methods can rebuild the column from it.
    ''' </summary>
    Friend Shared Function ParamfldNLISExceptionID(ByVal lngfldNLISExceptionID As Long) As SqlParameter
        Return New SqlParameter() With {
            .ParameterName = "@fldNLISExceptionID",
            .SqlDbType = SqlDbType.BigInt,
            .Value = lngfldNLISExceptionID
        }
    End Function

    ''' <summary>
    ''' Because the value is a String, FillLike and FillLikeSort compare this parameter with LIKE,
    ''' while the Delete overloads use = and the Lookup methods use an exact quoted match.
    ''' </summary>
    Friend Shared Function ParamfldNLISExceptionType(ByVal strfldNLISExceptionType As String) As SqlParameter
        Return New SqlParameter() With {
            .ParameterName = "@fldNLISExceptionType",
            .SqlDbType = SqlDbType.VarChar,
            .Value = strfldNLISExceptionType
        }
    End Function

    ''' <summary>
    ''' Puts % on each side of what EscapeLikeWildcards returns, so FillLike matches the value
    ''' anywhere in the column. Passed to Delete or a Lookup method, those % signs are compared
    ''' literally, because those methods match exactly.
    ''' </summary>
    Friend Shared Function LikeParamfldNLISExceptionType(ByVal strfldNLISExceptionType As String) As SqlParameter
        Return New SqlParameter() With {
            .ParameterName = "@fldNLISExceptionType",
            .SqlDbType = SqlDbType.VarChar,
            .Value = "%" & EscapeLikeWildcards(strfldNLISExceptionType) & "%"
        }
    End Function

    ''' <summary>
    ''' Plain String parameter, treated by each method the same way as ParamfldNLISExceptionType.
    ''' </summary>
    Friend Shared Function ParamfldNLISExceptionNLISID(ByVal strfldNLISExceptionNLISID As String) As SqlParameter
        Return New SqlParameter() With {
            .ParameterName = "@fldNLISExceptionNLISID",
            .SqlDbType = SqlDbType.VarChar,
            .Value = strfldNLISExceptionNLISID
        }
    End Function

    ''' <summary>
    ''' Contains-match pattern for FillLike, built in the same way as LikeParamfldNLISExceptionType.
    ''' </summary>
    Friend Shared Function LikeParamfldNLISExceptionNLISID(ByVal strfldNLISExceptionNLISID As String) As SqlParameter
        Return New SqlParameter() With {
            .ParameterName = "@fldNLISExceptionNLISID",
            .SqlDbType = SqlDbType.VarChar,
            .Value = "%" & EscapeLikeWildcards(strfldNLISExceptionNLISID) & "%"
        }
    End Function

    Friend Shared Function ParamfldNLISExceptionRFID(ByVal strfldNLISExceptionRFID As String) As SqlParameter
        Return New SqlParameter() With {
            .ParameterName = "@fldNLISExceptionRFID",
            .SqlDbType = SqlDbType.VarChar,
            .Value = strfldNLISExceptionRFID
        }
    End Function

    Friend Shared Function LikeParamfldNLISExceptionRFID(ByVal strfldNLISExceptionRFID As String) As SqlParameter
        Return New SqlParameter() With {
            .ParameterName = "@fldNLISExceptionRFID",
            .SqlDbType = SqlDbType.VarChar,
            .Value = "%" & EscapeLikeWildcards(strfldNLISExceptionRFID) & "%"
        }
    End Function

    Friend Shared Function ParamfldNLISExceptionStatusCode(ByVal strfldNLISExceptionStatusCode As String) As SqlParameter
        Return New SqlParameter() With {
            .ParameterName = "@fldNLISExceptionStatusCode",
            .SqlDbType = SqlDbType.VarChar,
            .Value = strfldNLISExceptionStatusCode
        }
    End Function

    Friend Shared Function LikeParamfldNLISExceptionStatusCode(ByVal strfldNLISExceptionStatusCode As String) As SqlParameter
        Return New SqlParameter() With {
            .ParameterName = "@fldNLISExceptionStatusCode",
            .SqlDbType = SqlDbType.VarChar,
            .Value = "%" & EscapeLikeWildcards(strfldNLISExceptionStatusCode) & "%"
        }
    End Function

    Friend Shared Function ParamfldNLISExceptionProgramCode(ByVal strfldNLISExceptionProgramCode As String) As SqlParameter
        Return New SqlParameter() With {
            .ParameterName = "@fldNLISExceptionProgramCode",
            .SqlDbType = SqlDbType.VarChar,
            .Value = strfldNLISExceptionProgramCode
        }
    End Function

    Friend Shared Function LikeParamfldNLISExceptionProgramCode(ByVal strfldNLISExceptionProgramCode As String) As SqlParameter
        Return New SqlParameter() With {
            .ParameterName = "@fldNLISExceptionProgramCode",
            .SqlDbType = SqlDbType.VarChar,
            .Value = "%" & EscapeLikeWildcards(strfldNLISExceptionProgramCode) & "%"
        }
    End Function

    ''' <summary>
    ''' Sent as SQL Server datetime, so a value outside that type's range is rejected when the
    ''' command runs, and the Catch of the calling method wraps the error.
    ''' </summary>
    Friend Shared Function ParamfldNLISExceptionDate(ByVal dtfldNLISExceptionDate As DateTime) As SqlParameter
        Return New SqlParameter() With {
            .ParameterName = "@fldNLISExceptionDate",
            .SqlDbType = SqlDbType.DateTime,
            .Value = dtfldNLISExceptionDate
        }
    End Function

#End Region

    Partial Friend Class clsDtNLISExceptions
        Inherits TypedTableBase(Of clsDrNLISExceptions)

        ''' <summary>
        ''' InitClass runs between BeginInit and EndInit, so initialization work is deferred until
        ''' EndInit completes it.
        ''' </summary>
        Public Sub New()
            MyBase.New()
            TableName = "NLISExceptions"
            BeginInit()
            InitClass()
            EndInit()
        End Sub

        ''' <summary>
        ''' Copies naming and settings from an existing table, which must belong to a DataSet
        ''' because its DataSet is read. CaseSensitive, Locale and Namespace are set only when they
        ''' differ from the DataSet's, because setting them explicitly stops the table from
        ''' following the DataSet's own values.
        ''' </summary>
        Friend Sub New(ByVal table As DataTable)
            MyBase.New()
            TableName = table.TableName
            If table.CaseSensitive <> table.DataSet.CaseSensitive Then
                CaseSensitive = table.CaseSensitive
            End If
            If table.Locale.ToString() <> table.DataSet.Locale.ToString() Then
                Locale = table.Locale
            End If
            If table.Namespace <> table.DataSet.Namespace Then
                [Namespace] = table.Namespace
            End If
            Prefix = table.Prefix
            MinimumCapacity = table.MinimumCapacity
        End Sub

        ''' <summary>
        ''' The base constructor restores the table from the serialization data first, and InitVars
        ''' runs only after that.
        ''' </summary>
        Protected Sub New(ByVal info As Runtime.Serialization.SerializationInfo, ByVal context As Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            InitVars()
        End Sub

        ''' <summary>
        ''' This and the following column accessors return the stored DataColumn fields as they are.
        ''' </summary>
        Public ReadOnly Property fldNLISExceptionIDColumn() As DataColumn
            Get
                Return m_dcfldNLISExceptionID
            End Get
        End Property

        Public ReadOnly Property fldNLISExceptionTypeColumn() As DataColumn
            Get
                Return m_dcfldNLISExceptionType
            End Get
        End Property

        Public ReadOnly Property fldNLISExceptionNLISIDColumn() As DataColumn
            Get
                Return m_dcfldNLISExceptionNLISID
            End Get
        End Property

        Public ReadOnly Property fldNLISExceptionRFIDColumn() As DataColumn
            Get
                Return m_dcfldNLISExceptionRFID
            End Get
        End Property

        Public ReadOnly Property fldNLISExceptionStatusCodeColumn() As DataColumn
            Get
                Return m_dcfldNLISExceptionStatusCode
            End Get
        End Property

        Public ReadOnly Property fldNLISExceptionProgramCodeColumn() As DataColumn
            Get
                Return m_dcfldNLISExceptionProgramCode
            End Get
        End Property

        Public ReadOnly Property fldNLISExceptionDateColumn() As DataColumn
            Get
                Return m_dcfldNLISExceptionDate
            End Get
        End Property

        ''' <summary>
        ''' Counts every entry in Rows, including rows marked Deleted that AcceptChanges has not yet
        ''' removed.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' Casts the row at the given position to the typed row; an index outside 0 to Count - 1
        ''' throws.
        ''' </summary>
        Public Default ReadOnly Property Item(ByVal index As Integer) As clsDrNLISExceptions
            Get
                Return CType(Rows(index), clsDrNLISExceptions)
            End Get
        End Property
    End Class

End Class
