' Writes one row to the ThisOrder table using a connection and transaction that the caller already
' holds, in one of two ways. Insert takes every column value as its own argument. InsertManualKeys
' reads the same values from a clsRalbetoDrThisOrder row by column name. Both build the same
' parameterized INSERT from the FieldName constants, bind one named parameter per column, run the
' command once and dispose of it. Neither method opens, commits, rolls back or closes anything,
' and any failure other than a thread abort is rethrown as an ApplicationException that wraps the
' original error.
Option Explicit On

Imports System.Data
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbThisOrder


#Region " Field name constants "

#End Region


#Region " Insert to database methods "

    'insert record to the table in the database
    Friend Shared Sub Insert( _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal intbfqty As Integer?, _
            ByVal strbfcomment As String, _
            ByVal intbfhalfqty As Integer?, _
            ByVal strbfhalfcomment As String, _
            ByVal inttloinqty As Integer?, _
            ByVal strtloincomment As String, _
            ByVal inttloinhalfqty As Integer?, _
            ByVal strtloinhalfcomment As String, _
            ByVal intdsqty As Integer?, _
            ByVal strdscomment As String, _
            ByVal intdshalfqty As Integer?, _
            ByVal strdshalfcomment As String, _
            ByVal intwqty As Integer?, _
            ByVal strwcomment As String, _
            ByVal intwhalfqty As Integer?, _
            ByVal strwhalfcomment As String, _
            ByVal intsaqty As Integer?, _
            ByVal strsacomment As String, _
            ByVal intsahalfqty As Integer?, _
            ByVal strsahalfcomment As String, _
            ByVal intthfqty As Integer?, _
            ByVal strthfcomment As String, _
            ByVal intthfhalfqty As Integer?, _
            ByVal strthfhalfcomment As String, _
            ByVal intdicedqty As Integer?, _
            ByVal strdicedcomment As String, _
            ByVal intdicedhalfqty As Integer?, _
            ByVal strdicehalfcomment As String, _
            ByVal intbirdqty As Integer?, _
            ByVal strbirdcomment As String, _
            ByVal intbirdhalfqty As Integer?, _
            ByVal strbirdhalfcomment As String, _
            ByVal intbirdsqty As Integer?, _
            ByVal strbirdscomment As String, _
            ByVal intbirdshalfqty As Integer?, _
            ByVal strbirdshalfcomment As String, _
            ByVal strplucodes As String)

        ' Everything, including building the SQL text and creating the command, sits inside this
        ' Try. A Nothing connection, a bad parameter or a server error therefore all surface
        ' through the same ApplicationException below.
        Try

            ' Builds the statement from 37 columns: nine groups of four (qty, comment, halfqty,
            ' halfcomment for bf, tloin, ds, w, sa, thf, diced, bird and birds), then plucodes on
            ' its own. The same constant supplies both the bracketed column name and the @
            ' placeholder, so a constant holding N becomes [N] in the column list and @N in
            ' VALUES. The two lists must stay in the same order and have the same length, or
            ' values land in the wrong columns. Caller values never enter this text; they travel
            ' only as parameters.
            Dim strSql As String = "INSERT INTO [ThisOrder] ([" & FieldNamebfqty & "], [" & FieldNamebfcomment & "], " & _
                        "[" & FieldNamebfhalfqty & "], [" & FieldNamebfhalfcomment & "], " & _
                        "[" & FieldNametloinqty & "], [" & FieldNametloincomment & "], " & _
                        "[" & FieldNametloinhalfqty & "], [" & FieldNametloinhalfcomment & "], " & _
                        "[" & FieldNamedsqty & "], [" & FieldNamedscomment & "], " & _
                        "[" & FieldNamedshalfqty & "], [" & FieldNamedshalfcomment & "], " & _
                        "[" & FieldNamewqty & "], [" & FieldNamewcomment & "], " & _
                        "[" & FieldNamewhalfqty & "], [" & FieldNamewhalfcomment & "], " & _
                        "[" & FieldNamesaqty & "], [" & FieldNamesacomment & "], " & _
                        "[" & FieldNamesahalfqty & "], [" & FieldNamesahalfcomment & "], " & _
                        "[" & FieldNamethfqty & "], [" & FieldNamethfcomment & "], " & _
                        "[" & FieldNamethfhalfqty & "], [" & FieldNamethfhalfcomment & "], " & _
                        "[" & FieldNamedicedqty & "], [" & FieldNamedicedcomment & "], " & _
                        "[" & FieldNamedicedhalfqty & "], [" & FieldNamedicehalfcomment & "], " & _
                        "[" & FieldNamebirdqty & "], [" & FieldNamebirdcomment & "], " & _
                        "[" & FieldNamebirdhalfqty & "], [" & FieldNamebirdhalfcomment & "], " & _
                        "[" & FieldNamebirdsqty & "], [" & FieldNamebirdscomment & "], " & _
                        "[" & FieldNamebirdshalfqty & "], [" & FieldNamebirdshalfcomment & "], " & _
                        "[" & FieldNameplucodes & "]) " & _
                    "VALUES " & _
                        "(@" & FieldNamebfqty & ", @" & FieldNamebfcomment & ", " & _
                        "@" & FieldNamebfhalfqty & ", @" & FieldNamebfhalfcomment & ", " & _
                        "@" & FieldNametloinqty & ", @" & FieldNametloincomment & ", " & _
                        "@" & FieldNametloinhalfqty & ", @" & FieldNametloinhalfcomment & ", " & _
                        "@" & FieldNamedsqty & ", @" & FieldNamedscomment & ", " & _
                        "@" & FieldNamedshalfqty & ", @" & FieldNamedshalfcomment & ", " & _
                        "@" & FieldNamewqty & ", @" & FieldNamewcomment & ", " & _
                        "@" & FieldNamewhalfqty & ", @" & FieldNamewhalfcomment & ", " & _
                        "@" & FieldNamesaqty & ", @" & FieldNamesacomment & ", " & _
                        "@" & FieldNamesahalfqty & ", @" & FieldNamesahalfcomment & ", " & _
                        "@" & FieldNamethfqty & ", @" & FieldNamethfcomment & ", " & _
                        "@" & FieldNamethfhalfqty & ", @" & FieldNamethfhalfcomment & ", " & _
                        "@" & FieldNamedicedqty & ", @" & FieldNamedicedcomment & ", " & _
                        "@" & FieldNamedicedhalfqty & ", @" & FieldNamedicehalfcomment & ", " & _
                        "@" & FieldNamebirdqty & ", @" & FieldNamebirdcomment & ", " & _
                        "@" & FieldNamebirdhalfqty & ", @" & FieldNamebirdhalfcomment & ", " & _
                        "@" & FieldNamebirdsqty & ", @" & FieldNamebirdscomment & ", " & _
                        "@" & FieldNamebirdshalfqty & ", @" & FieldNamebirdshalfcomment & ", " & _
                        "@" & FieldNameplucodes & ")"

            ' The command is created from the caller's connection, which must already be open.
            ' Using disposes only the command when the block ends, so the connection and
            ' transaction remain the caller's to finish and close.
            Using cmdToExecute As SqlCommand = scConnection.CreateCommand()

                cmdToExecute.CommandText = strSql
                ' The timeout is in seconds. If the insert is blocked for longer, for example by
                ' locks held elsewhere, SqlClient raises an exception, which the Catch below
                ' wraps.
                cmdToExecute.CommandTimeout = 15
                ' The command must be enlisted explicitly when the connection has a pending
                ' transaction, or SqlClient refuses to execute it. Enlisting it also makes the
                ' insert part of the caller's unit of work, so a later rollback removes this row
                ' too.
                cmdToExecute.Transaction = stTransaction

                ' A Nullable Integer without a value has to become DBNull.Value. A parameter whose
                ' Value is Nothing is treated by SqlClient as not supplied, and the statement then
                ' fails for a missing @ parameter instead of storing NULL. For example, intbfqty =
                ' Nothing stores NULL, while intbfqty = 3 stores 3.
                If intbfqty.HasValue = False Then
                    cmdToExecute.Parameters.Add( _
                            "@" & FieldNamebfqty, SqlDbType.Int).Value = System.DBNull.Value
                Else
                    ' When HasValue is True, assigning the Nullable to the Object-typed Value
                    ' boxes its underlying Integer, so the server receives a plain int.
                    cmdToExecute.Parameters.Add( _
                            "@" & FieldNamebfqty, SqlDbType.Int).Value = intbfqty
                End If
                ' Strings follow the same rule: only Nothing is turned into DBNull.Value, and any
                ' other string is sent as given. No size is set on the VarChar parameter, so
                ' SqlClient sizes it from the string it carries.
                If strbfcomment Is Nothing Then
                    cmdToExecute.Parameters.Add( _
                            "@" & FieldNamebfcomment, SqlDbType.VarChar).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add( _
                            "@" & FieldNamebfcomment, SqlDbType.VarChar).Value = strbfcomment
                End If
                ' The half quantity is a separate nullable argument, so a row can hold a whole
                ' quantity with a NULL half quantity, or the reverse.
                If intbfhalfqty.HasValue = False Then
                    cmdToExecute.Parameters.Add( _
                            "@" & FieldNamebfhalfqty, SqlDbType.Int).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add( _
                            "@" & FieldNamebfhalfqty, SqlDbType.Int).Value = intbfhalfqty
                End If
                If strbfhalfcomment Is Nothing Then
                    cmdToExecute.Parameters.Add( _
                            "@" & FieldNamebfhalfcomment, SqlDbType.VarChar).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add( _
                            "@" & FieldNamebfhalfcomment, SqlDbType.VarChar).Value = strbfhalfcomment
                End If
                ' Each following group repeats the same four checks in column-list order.
                ' SqlClient binds parameters by name, not by position. Each name added here must
                ' match a placeholder in strSql exactly, and no name may be added twice.
                If inttloinqty.HasValue = False Then
                    cmdToExecute.Parameters.Add( _
                            "@" & FieldNametloinqty, SqlDbType.Int).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add( _
                            "@" & FieldNametloinqty, SqlDbType.Int).Value = inttloinqty
                End If
                If strtloincomment Is Nothing Then
                    cmdToExecute.Parameters.Add( _
                            "@" & FieldNametloincomment, SqlDbType.VarChar).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add( _
                            "@" & FieldNametloincomment, SqlDbType.VarChar).Value = strtloincomment
                End If
                If inttloinhalfqty.HasValue = False Then
                    cmdToExecute.Parameters.Add( _
                            "@" & FieldNametloinhalfqty, SqlDbType.Int).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add( _
                            "@" & FieldNametloinhalfqty, SqlDbType.Int).Value = inttloinhalfqty
                End If
                If strtloinhalfcomment Is Nothing Then
                    cmdToExecute.Parameters.Add( _
                            "@" & FieldNametloinhalfcomment, SqlDbType.VarChar).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add( _
                            "@" & FieldNametloinhalfcomment, SqlDbType.VarChar).Value = strtloinhalfcomment
                End If
                ' The ds group follows the same pattern. Each argument is checked on its own, so
                ' any mix of present and absent values within a group is accepted.
                If intdsqty.HasValue = False Then
                    cmdToExecute.Parameters.Add( _
                            "@" & FieldNamedsqty, SqlDbType.Int).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add( _
                            "@" & FieldNamedsqty, SqlDbType.Int).Value = intdsqty
                End If
                If strdscomment Is Nothing Then
                    cmdToExecute.Parameters.Add( _
                            "@" & FieldNamedscomment, SqlDbType.VarChar).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add( _
                            "@" & FieldNamedscomment, SqlDbType.VarChar).Value = strdscomment
                End If
                If intdshalfqty.HasValue = False Then
                    cmdToExecute.Parameters.Add( _
                            "@" & FieldNamedshalfqty, SqlDbType.Int).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add( _
                            "@" & FieldNamedshalfqty, SqlDbType.Int).Value = intdshalfqty
                End If
                If strdshalfcomment Is Nothing Then
                    cmdToExecute.Parameters.Add( _
                            "@" & FieldNamedshalfcomment, SqlDbType.VarChar).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add( _
                            "@" & FieldNamedshalfcomment, SqlDbType.VarChar).Value = strdshalfcomment
                End If
                ' The w group follows the same pattern. Nothing here limits the quantities: zero
                ' and negative integers are sent unchanged, and any range rule is left to the
                ' database.
                If intwqty.HasValue = False Then
                    cmdToExecute.Parameters.Add( _
                            "@" & FieldNamewqty, SqlDbType.Int).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add( _
                            "@" & FieldNamewqty, SqlDbType.Int).Value = intwqty
                End If
                If strwcomment Is Nothing Then
                    cmdToExecute.Parameters.Add( _
                            "@" & FieldNamewcomment, SqlDbType.VarChar).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add( _
                            "@" & FieldNamewcomment, SqlDbType.VarChar).Value = strwcomment
                End If
                If intwhalfqty.HasValue = False Then
                    cmdToExecute.Parameters.Add( _
                            "@" & FieldNamewhalfqty, SqlDbType.Int).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add( _
                            "@" & FieldNamewhalfqty, SqlDbType.Int).Value = intwhalfqty
                End If
                If strwhalfcomment Is Nothing Then
                    cmdToExecute.Parameters.Add( _
                            "@" & FieldNamewhalfcomment, SqlDbType.VarChar).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add( _
                            "@" & FieldNamewhalfcomment, SqlDbType.VarChar).Value = strwhalfcomment
                End If
                ' The sa group follows the same pattern. Every quantity goes out as SqlDbType.Int,
                ' so the matching column has to accept a 32-bit integer.
                If intsaqty.HasValue = False Then
                    cmdToExecute.Parameters.Add( _
                            "@" & FieldNamesaqty, SqlDbType.Int).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add( _
                            "@" & FieldNamesaqty, SqlDbType.Int).Value = intsaqty
                End If
                If strsacomment Is Nothing Then
                    cmdToExecute.Parameters.Add( _
                            "@" & FieldNamesacomment, SqlDbType.VarChar).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add( _
                            "@" & FieldNamesacomment, SqlDbType.VarChar).Value = strsacomment
                End If
                If intsahalfqty.HasValue = False Then
                    cmdToExecute.Parameters.Add( _
                            "@" & FieldNamesahalfqty, SqlDbType.Int).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add( _
                            "@" & FieldNamesahalfqty, SqlDbType.Int).Value = intsahalfqty
                End If
                If strsahalfcomment Is Nothing Then
                    cmdToExecute.Parameters.Add( _
                            "@" & FieldNamesahalfcomment, SqlDbType.VarChar).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add( _
                            "@" & FieldNamesahalfcomment, SqlDbType.VarChar).Value = strsahalfcomment
                End If
                ' The thf group follows the same pattern. The comment parameters are VarChar, so
                ' any characters the column's code page cannot hold are converted by the server
                ' when the value is stored.
                If intthfqty.HasValue = False Then
                    cmdToExecute.Parameters.Add( _
                            "@" & FieldNamethfqty, SqlDbType.Int).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add( _
                            "@" & FieldNamethfqty, SqlDbType.Int).Value = intthfqty
                End If
                If strthfcomment Is Nothing Then
                    cmdToExecute.Parameters.Add( _
                            "@" & FieldNamethfcomment, SqlDbType.VarChar).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add( _
                            "@" & FieldNamethfcomment, SqlDbType.VarChar).Value = strthfcomment
                End If
                If intthfhalfqty.HasValue = False Then
                    cmdToExecute.Parameters.Add( _
                            "@" & FieldNamethfhalfqty, SqlDbType.Int).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add( _
                            "@" & FieldNamethfhalfqty, SqlDbType.Int).Value = intthfhalfqty
                End If
                If strthfhalfcomment Is Nothing Then
                    cmdToExecute.Parameters.Add( _
                            "@" & FieldNamethfhalfcomment, SqlDbType.VarChar).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add( _
                            "@" & FieldNamethfhalfcomment, SqlDbType.VarChar).Value = strthfhalfcomment
                End If
                ' The diced group follows the same pattern, with the whole quantity and its
                ' comment first and the half values after.
                If intdicedqty.HasValue = False Then
                    cmdToExecute.Parameters.Add( _
                            "@" & FieldNamedicedqty, SqlDbType.Int).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add( _
                            "@" & FieldNamedicedqty, SqlDbType.Int).Value = intdicedqty
                End If
                If strdicedcomment Is Nothing Then
                    cmdToExecute.Parameters.Add( _
                            "@" & FieldNamedicedcomment, SqlDbType.VarChar).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add( _
                            "@" & FieldNamedicedcomment, SqlDbType.VarChar).Value = strdicedcomment
                End If
                If intdicedhalfqty.HasValue = False Then
                    cmdToExecute.Parameters.Add( _
                            "@" & FieldNamedicedhalfqty, SqlDbType.Int).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add( _
                            "@" & FieldNamedicedhalfqty, SqlDbType.Int).Value = intdicedhalfqty
                End If
                ' The diced half comment uses the constant FieldNamedicehalfcomment and the
                ' argument strdicehalfcomment, spelled as they stand. The same constant appears in
                ' both lists of strSql, so the placeholder and this parameter name match.
                If strdicehalfcomment Is Nothing Then
                    cmdToExecute.Parameters.Add( _
                            "@" & FieldNamedicehalfcomment, SqlDbType.VarChar).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add( _
                            "@" & FieldNamedicehalfcomment, SqlDbType.VarChar).Value = strdicehalfcomment
                End If
                ' The bird group follows the same pattern.
                If intbirdqty.HasValue = False Then
                    cmdToExecute.Parameters.Add( _
                            "@" & FieldNamebirdqty, SqlDbType.Int).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add( _
                            "@" & FieldNamebirdqty, SqlDbType.Int).Value = intbirdqty
                End If
                If strbirdcomment Is Nothing Then
                    cmdToExecute.Parameters.Add( _
                            "@" & FieldNamebirdcomment, SqlDbType.VarChar).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add( _
                            "@" & FieldNamebirdcomment, SqlDbType.VarChar).Value = strbirdcomment
                End If
                If intbirdhalfqty.HasValue = False Then
                    cmdToExecute.Parameters.Add( _
                            "@" & FieldNamebirdhalfqty, SqlDbType.Int).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add( _
                            "@" & FieldNamebirdhalfqty, SqlDbType.Int).Value = intbirdhalfqty
                End If
                If strbirdhalfcomment Is Nothing Then
                    cmdToExecute.Parameters.Add( _
                            "@" & FieldNamebirdhalfcomment, SqlDbType.VarChar).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add( _
                            "@" & FieldNamebirdhalfcomment, SqlDbType.VarChar).Value = strbirdhalfcomment
                End If
                ' The birds group is separate from the bird group above and binds its own four
                ' columns with its own constants.
                If intbirdsqty.HasValue = False Then
                    cmdToExecute.Parameters.Add( _
                            "@" & FieldNamebirdsqty, SqlDbType.Int).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add( _
                            "@" & FieldNamebirdsqty, SqlDbType.Int).Value = intbirdsqty
                End If
                If strbirdscomment Is Nothing Then
                    cmdToExecute.Parameters.Add( _
                            "@" & FieldNamebirdscomment, SqlDbType.VarChar).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add( _
                            "@" & FieldNamebirdscomment, SqlDbType.VarChar).Value = strbirdscomment
                End If
                If intbirdshalfqty.HasValue = False Then
                    cmdToExecute.Parameters.Add( _
                            "@" & FieldNamebirdshalfqty, SqlDbType.Int).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add( _
                            "@" & FieldNamebirdshalfqty, SqlDbType.Int).Value = intbirdshalfqty
                End If
                If strbirdshalfcomment Is Nothing Then
                    cmdToExecute.Parameters.Add( _
                            "@" & FieldNamebirdshalfcomment, SqlDbType.VarChar).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add( _
                            "@" & FieldNamebirdshalfcomment, SqlDbType.VarChar).Value = strbirdshalfcomment
                End If
                ' plucodes is the only column outside the four-field groups and has no half
                ' counterpart. As with the other strings, Nothing becomes NULL.
                If strplucodes Is Nothing Then
                    cmdToExecute.Parameters.Add( _
                            "@" & FieldNameplucodes, SqlDbType.VarChar).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add( _
                            "@" & FieldNameplucodes, SqlDbType.VarChar).Value = strplucodes
                End If

                ' Runs the single INSERT inside the caller's transaction. The affected-row count
                ' that ExecuteNonQuery returns is not used, so the method reports success only by
                ' not throwing.
                cmdToExecute.ExecuteNonQuery()

            End Using

        Catch ex As Threading.ThreadAbortException
            ' A thread abort is rethrown unchanged instead of being wrapped, so code above still
            ' sees it as a ThreadAbortException.
            Throw

        Catch ex As Exception
            ' Every other exception becomes an ApplicationException. Its message names the class,
            ' method and table and appends the original message, and the original exception is
            ' kept as InnerException so callers can still inspect the SqlException and its
            ' details.
            Throw New ApplicationException( _
                    "clsRalbetoDbThisOrder.Insert: " & _
                    "Error inserting record to table ""ThisOrder"": " & ex.Message, ex)
        End Try

    End Sub

#End Region

#Region " Insert to database, using Datarow "

    'insert record to the table in the database, structure datarow
    Friend Shared Sub InsertManualKeys( _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal drRow As clsRalbetoDrThisOrder)

        ' As in Insert, the Try covers building the SQL, creating the command, binding the
        ' parameters and executing. A failing drRow lookup is therefore wrapped the same way as a
        ' server error.
        Try

            ' The column list, placeholders and their order are identical to those in Insert. Any
            ' column added, removed or renamed must be changed in both methods, and in the binding
            ' section below, for the three to stay in step.
            Dim strSql As String = "INSERT INTO [ThisOrder] ([" & FieldNamebfqty & "], [" & FieldNamebfcomment & "], " & _
                        "[" & FieldNamebfhalfqty & "], [" & FieldNamebfhalfcomment & "], " & _
                        "[" & FieldNametloinqty & "], [" & FieldNametloincomment & "], " & _
                        "[" & FieldNametloinhalfqty & "], [" & FieldNametloinhalfcomment & "], " & _
                        "[" & FieldNamedsqty & "], [" & FieldNamedscomment & "], " & _
                        "[" & FieldNamedshalfqty & "], [" & FieldNamedshalfcomment & "], " & _
                        "[" & FieldNamewqty & "], [" & FieldNamewcomment & "], " & _
                        "[" & FieldNamewhalfqty & "], [" & FieldNamewhalfcomment & "], " & _
                        "[" & FieldNamesaqty & "], [" & FieldNamesacomment & "], " & _
                        "[" & FieldNamesahalfqty & "], [" & FieldNamesahalfcomment & "], " & _
                        "[" & FieldNamethfqty & "], [" & FieldNamethfcomment & "], " & _
                        "[" & FieldNamethfhalfqty & "], [" & FieldNamethfhalfcomment & "], " & _
                        "[" & FieldNamedicedqty & "], [" & FieldNamedicedcomment & "], " & _
                        "[" & FieldNamedicedhalfqty & "], [" & FieldNamedicehalfcomment & "], " & _
                        "[" & FieldNamebirdqty & "], [" & FieldNamebirdcomment & "], " & _
                        "[" & FieldNamebirdhalfqty & "], [" & FieldNamebirdhalfcomment & "], " & _
                        "[" & FieldNamebirdsqty & "], [" & FieldNamebirdscomment & "], " & _
                        "[" & FieldNamebirdshalfqty & "], [" & FieldNamebirdshalfcomment & "], " & _
                        "[" & FieldNameplucodes & "]) " & _
                    "VALUES " & _
                        "(@" & FieldNamebfqty & ", @" & FieldNamebfcomment & ", " & _
                        "@" & FieldNamebfhalfqty & ", @" & FieldNamebfhalfcomment & ", " & _
                        "@" & FieldNametloinqty & ", @" & FieldNametloincomment & ", " & _
                        "@" & FieldNametloinhalfqty & ", @" & FieldNametloinhalfcomment & ", " & _
                        "@" & FieldNamedsqty & ", @" & FieldNamedscomment & ", " & _
                        "@" & FieldNamedshalfqty & ", @" & FieldNamedshalfcomment & ", " & _
                        "@" & FieldNamewqty & ", @" & FieldNamewcomment & ", " & _
                        "@" & FieldNamewhalfqty & ", @" & FieldNamewhalfcomment & ", " & _
                        "@" & FieldNamesaqty & ", @" & FieldNamesacomment & ", " & _
                        "@" & FieldNamesahalfqty & ", @" & FieldNamesahalfcomment & ", " & _
                        "@" & FieldNamethfqty & ", @" & FieldNamethfcomment & ", " & _
                        "@" & FieldNamethfhalfqty & ", @" & FieldNamethfhalfcomment & ", " & _
                        "@" & FieldNamedicedqty & ", @" & FieldNamedicedcomment & ", " & _
                        "@" & FieldNamedicedhalfqty & ", @" & FieldNamedicehalfcomment & ", " & _
                        "@" & FieldNamebirdqty & ", @" & FieldNamebirdcomment & ", " & _
                        "@" & FieldNamebirdhalfqty & ", @" & FieldNamebirdhalfcomment & ", " & _
                        "@" & FieldNamebirdsqty & ", @" & FieldNamebirdscomment & ", " & _
                        "@" & FieldNamebirdshalfqty & ", @" & FieldNamebirdshalfcomment & ", " & _
                        "@" & FieldNameplucodes & ")"

            ' The command is again created on the caller's open connection and disposed when the
            ' block ends. The connection and the transaction are not touched.
            Using cmdToExecute As SqlCommand = scConnection.CreateCommand()

                cmdToExecute.CommandText = strSql
                cmdToExecute.CommandTimeout = 15
                ' The command is enlisted in the caller's transaction for the same reason as in
                ' Insert: without it, execution is refused while that transaction is open.
                cmdToExecute.Transaction = stTransaction

                ' Each value is taken from drRow by indexing with the same FieldName constant used
                ' for the column and placeholder. There is no Nothing check here, unlike Insert,
                ' so whatever the indexer returns for a column is exactly what is sent to the
                ' server.
                cmdToExecute.Parameters.Add( _
                        "@" & FieldNamebfqty, SqlDbType.Int).Value = drRow(FieldNamebfqty)
                cmdToExecute.Parameters.Add( _
                        "@" & FieldNamebfcomment, SqlDbType.VarChar).Value = drRow(FieldNamebfcomment)
                cmdToExecute.Parameters.Add( _
                        "@" & FieldNamebfhalfqty, SqlDbType.Int).Value = drRow(FieldNamebfhalfqty)
                cmdToExecute.Parameters.Add( _
                        "@" & FieldNamebfhalfcomment, SqlDbType.VarChar).Value = drRow(FieldNamebfhalfcomment)

                ' The tloin group is bound in the same order as the column list, with quantities
                ' as Int and comments as VarChar, matching the types used in Insert.
                cmdToExecute.Parameters.Add( _
                        "@" & FieldNametloinqty, SqlDbType.Int).Value = drRow(FieldNametloinqty)
                cmdToExecute.Parameters.Add( _
                        "@" & FieldNametloincomment, SqlDbType.VarChar).Value = drRow(FieldNametloincomment)
                cmdToExecute.Parameters.Add( _
                        "@" & FieldNametloinhalfqty, SqlDbType.Int).Value = drRow(FieldNametloinhalfqty)
                cmdToExecute.Parameters.Add( _
                        "@" & FieldNametloinhalfcomment, SqlDbType.VarChar).Value = drRow(FieldNametloinhalfcomment)

                ' The ds group reads its four values from drRow the same way. A column name the
                ' row does not recognise fails at this point, before anything is sent to the
                ' server.
                cmdToExecute.Parameters.Add( _
                        "@" & FieldNamedsqty, SqlDbType.Int).Value = drRow(FieldNamedsqty)
                cmdToExecute.Parameters.Add( _
                        "@" & FieldNamedscomment, SqlDbType.VarChar).Value = drRow(FieldNamedscomment)
                cmdToExecute.Parameters.Add( _
                        "@" & FieldNamedshalfqty, SqlDbType.Int).Value = drRow(FieldNamedshalfqty)
                cmdToExecute.Parameters.Add( _
                        "@" & FieldNamedshalfcomment, SqlDbType.VarChar).Value = drRow(FieldNamedshalfcomment)

                ' The w group is bound directly from the row. The declared SqlDbType is Int, so
                ' the value the indexer returns has to be convertible to an integer when the
                ' command runs, or execution fails and the error is wrapped below.
                cmdToExecute.Parameters.Add( _
                        "@" & FieldNamewqty, SqlDbType.Int).Value = drRow(FieldNamewqty)
                cmdToExecute.Parameters.Add( _
                        "@" & FieldNamewcomment, SqlDbType.VarChar).Value = drRow(FieldNamewcomment)
                cmdToExecute.Parameters.Add( _
                        "@" & FieldNamewhalfqty, SqlDbType.Int).Value = drRow(FieldNamewhalfqty)
                cmdToExecute.Parameters.Add( _
                        "@" & FieldNamewhalfcomment, SqlDbType.VarChar).Value = drRow(FieldNamewhalfcomment)

                ' The sa group is bound directly from the row using the same constants as strSql,
                ' so the parameter names match the placeholders by construction.
                cmdToExecute.Parameters.Add( _
                        "@" & FieldNamesaqty, SqlDbType.Int).Value = drRow(FieldNamesaqty)
                cmdToExecute.Parameters.Add( _
                        "@" & FieldNamesacomment, SqlDbType.VarChar).Value = drRow(FieldNamesacomment)
                cmdToExecute.Parameters.Add( _
                        "@" & FieldNamesahalfqty, SqlDbType.Int).Value = drRow(FieldNamesahalfqty)
                cmdToExecute.Parameters.Add( _
                        "@" & FieldNamesahalfcomment, SqlDbType.VarChar).Value = drRow(FieldNamesahalfcomment)

                ' The thf group is bound directly from the row. Each Add returns the new
                ' parameter, and its Value is set in the same statement.
                cmdToExecute.Parameters.Add( _
                        "@" & FieldNamethfqty, SqlDbType.Int).Value = drRow(FieldNamethfqty)
                cmdToExecute.Parameters.Add( _
                        "@" & FieldNamethfcomment, SqlDbType.VarChar).Value = drRow(FieldNamethfcomment)
                cmdToExecute.Parameters.Add( _
                        "@" & FieldNamethfhalfqty, SqlDbType.Int).Value = drRow(FieldNamethfhalfqty)
                cmdToExecute.Parameters.Add( _
                        "@" & FieldNamethfhalfcomment, SqlDbType.VarChar).Value = drRow(FieldNamethfhalfcomment)

                ' The diced group is bound directly from the row. Its half comment again uses
                ' FieldNamedicehalfcomment, both as the parameter name and as the key into drRow.
                cmdToExecute.Parameters.Add( _
                        "@" & FieldNamedicedqty, SqlDbType.Int).Value = drRow(FieldNamedicedqty)
                cmdToExecute.Parameters.Add( _
                        "@" & FieldNamedicedcomment, SqlDbType.VarChar).Value = drRow(FieldNamedicedcomment)
                cmdToExecute.Parameters.Add( _
                        "@" & FieldNamedicedhalfqty, SqlDbType.Int).Value = drRow(FieldNamedicedhalfqty)
                cmdToExecute.Parameters.Add( _
                        "@" & FieldNamedicehalfcomment, SqlDbType.VarChar).Value = drRow(FieldNamedicehalfcomment)

                ' The bird group is bound directly from the row, with the same four column kinds
                ' as the other groups.
                cmdToExecute.Parameters.Add( _
                        "@" & FieldNamebirdqty, SqlDbType.Int).Value = drRow(FieldNamebirdqty)
                cmdToExecute.Parameters.Add( _
                        "@" & FieldNamebirdcomment, SqlDbType.VarChar).Value = drRow(FieldNamebirdcomment)
                cmdToExecute.Parameters.Add( _
                        "@" & FieldNamebirdhalfqty, SqlDbType.Int).Value = drRow(FieldNamebirdhalfqty)
                cmdToExecute.Parameters.Add( _
                        "@" & FieldNamebirdhalfcomment, SqlDbType.VarChar).Value = drRow(FieldNamebirdhalfcomment)

                ' The birds group is bound directly from the row and is distinct from the bird
                ' group.
                cmdToExecute.Parameters.Add( _
                        "@" & FieldNamebirdsqty, SqlDbType.Int).Value = drRow(FieldNamebirdsqty)
                cmdToExecute.Parameters.Add( _
                        "@" & FieldNamebirdscomment, SqlDbType.VarChar).Value = drRow(FieldNamebirdscomment)
                cmdToExecute.Parameters.Add( _
                        "@" & FieldNamebirdshalfqty, SqlDbType.Int).Value = drRow(FieldNamebirdshalfqty)
                cmdToExecute.Parameters.Add( _
                        "@" & FieldNamebirdshalfcomment, SqlDbType.VarChar).Value = drRow(FieldNamebirdshalfcomment)

                ' plucodes is bound last, like the column list. All 37 placeholders now have a
                ' parameter, which SqlClient requires before the statement can run.
                cmdToExecute.Parameters.Add( _
                        "@" & FieldNameplucodes, SqlDbType.VarChar).Value = drRow(FieldNameplucodes)

                ' Runs the insert inside the caller's transaction and ignores the row count, as
                ' Insert does. A failure here leaves it to the caller whether to roll back.
                cmdToExecute.ExecuteNonQuery()

            End Using

        Catch ex As Threading.ThreadAbortException
            ' A thread abort is passed up unchanged, matching the handling in Insert.
            Throw

        Catch ex As Exception
            ' Other errors are wrapped in an ApplicationException that keeps the original as
            ' InnerException and uses the same message text as Insert.
            Throw New ApplicationException( _
                    "clsRalbetoDbThisOrder.Insert: " & _
                    "Error inserting record to table ""ThisOrder"": " & ex.Message, ex)
        End Try

    End Sub

#End Region

End Class
