' Reads and writes rows of the ProductionEvents table through SqlClient, moving data between the
' database and the strongly typed clsDrProductionEvents rows and clsDtProductionEvents tables.
' Update comes in three forms: fixed values, a typed row, or a caller-built list of column
' parameters. Each form can open its own connection, use a caller's open connection, or use a
' caller's connection plus transaction; those last two never open, close or commit anything. The
' read methods always open a short-lived connection of their own. They return the first row of a
' plain, filtered or LIKE-filtered SELECT, a row by ID, or the whole table, optionally ordered.
' Every method rethrows ThreadAbortException as it is and wraps any other failure in an
' ApplicationException that keeps the original as InnerException.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions


Partial Friend NotInheritable Class clsDbProductionEvents


#Region "Field Name Constants"

#End Region


#Region "Update"

    ''' <summary>
    ''' Writes the date, operator code, note and acknowledged flag from drRow back to the database
    ''' row whose fldProductionEventID equals the row's own ID value, using a connection it opens
    ''' and disposes itself.
    ''' </summary>
    Friend Shared Sub Update(drRow As clsDrProductionEvents)

        Try

            ' The ID appears only in the WHERE clause, so this statement can change the other four
            ' columns but never the key itself.
            Dim strSQL As String = _
              "UPDATE [ProductionEvents] " & _
              "SET [fldProductionEventDate] = @fldProductionEventDate," & _
              " [fldOperatorCode] = @fldOperatorCode," & _
              " [fldProductionEventNote] = @fldProductionEventNote," & _
              " [fldProductionEventAcknowledged] = @fldProductionEventAcknowledged" & _
              " WHERE [fldProductionEventID] = @fldProductionEventID"

            ' The connection string comes from Connection.PcsConnectionString. The connection
            ' lives only for this call and is disposed by the Using block even when the command
            ' throws.
            Using cnConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)

                cnConnection.Open()

                Using cmCommand As New SqlClient.SqlCommand(strSQL, cnConnection)

                    cmCommand.CommandTimeout = 30

                    ' Values are read from the row through the indexer with the column-name
                    ' constants. A DBNull value in the row reaches the server as SQL NULL. A value
                    ' that cannot convert to the declared SqlDbType fails at execution and is
                    ' wrapped below.
                    cmCommand.Parameters.Add("@fldProductionEventID", SqlDbType.BigInt).Value = drRow(FieldNamefldProductionEventID)

                    cmCommand.Parameters.Add("@fldProductionEventDate", SqlDbType.DateTime).Value = drRow(FieldNamefldProductionEventDate)

                    cmCommand.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = drRow(FieldNamefldOperatorCode)

                    cmCommand.Parameters.Add("@fldProductionEventNote", SqlDbType.VarChar).Value = drRow(FieldNamefldProductionEventNote)

                    cmCommand.Parameters.Add("@fldProductionEventAcknowledged", SqlDbType.Bit).Value = drRow(FieldNamefldProductionEventAcknowledged)

                    ' The affected-row count is discarded. An ID with no matching row therefore
                    ' updates nothing and raises no error.
                    cmCommand.ExecuteNonQuery()

                End Using

                cnConnection.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            ' A thread abort is passed on unchanged so that it is not hidden inside an
            ' ApplicationException.
            Throw

        Catch ex As Exception

            ' Every other failure, including conversion and SQL errors, becomes an
            ' ApplicationException whose message begins with the method name, with the original
            ' exception kept as InnerException.
            Throw New ApplicationException("clsDbProductionEvents.Update: Error updating record in table ""ProductionEvents"": " & _
                                           ex.Message, ex)

        End Try

    End Sub


    ' Update using explicit column-values. ' 
    ' This overload allows explicitly setting column values to NULL. '
    ' Non-column values in list generates SQL error. '
    Friend Shared Sub Update(lngfldProductionEventID As Long, ParamArray aspParams() As SqlParameter)

        ' Holds one "[column] = @column" fragment per parameter; the fragments become the SET
        ' clause, so only the columns passed are touched.
        Dim alstUpdates As New List(Of String)
        Try

            For Each spParam As SqlParameter In aspParams
                ' The column name is derived from the parameter name, so a name without "@" could
                ' not be both a bracketed column and a valid SQL variable; it is rejected before
                ' any connection is opened.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' For example "@fldOperatorCode" becomes "[fldOperatorCode] = @fldOperatorCode".
                ' TrimStart removes only leading "@" characters.
                alstUpdates.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
            Next


            ' With two parameters the clause reads "SET [a] = @a, [b] = @b". With no parameters it
            ' reads "SET  WHERE ...", which the server rejects as a syntax error and which reaches
            ' the caller wrapped in ApplicationException.
            Dim strSQL As String = _
                "UPDATE [ProductionEvents] " & _
                "SET " & String.Join(", ", alstUpdates.ToArray()) & _
                " WHERE [fldProductionEventID] = @fldProductionEventID"

            Using cnConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)

                cnConnection.Open()

                Using cmCommand As New SqlClient.SqlCommand(strSQL, cnConnection)

                    cmCommand.CommandTimeout = 30

                    ' The key is added as its own BigInt parameter. A caller who also lists
                    ' "@fldProductionEventID" in aspParams puts the key into the SET clause and
                    ' adds a second parameter of the same name to the command.
                    cmCommand.Parameters.Add("@fldProductionEventID", SqlDbType.BigInt).Value = lngfldProductionEventID

                    ' The caller's SqlParameter objects are attached as they are, so their types,
                    ' sizes and values decide what is sent. To store NULL the value must be
                    ' DBNull.Value; a parameter whose Value is Nothing is treated by SqlClient as
                    ' not supplied.
                    cmCommand.Parameters.AddRange(aspParams)

                    cmCommand.ExecuteNonQuery()

                End Using

                cnConnection.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbProductionEvents.Update: Error updating record in table ""ProductionEvents"": " & _
                                            ex.Message, ex)

        End Try

    End Sub


    ' Update using live connection.  '
    ' The live connection is used and left open by the function. '
    Friend Shared Sub Update(scConnection As SqlClient.SqlConnection, _
                             lngfldProductionEventID As Long, _
                             dtfldProductionEventDate As DateTime, _
                             shtfldOperatorCode As Short, _
                             strfldProductionEventNote As String, _
                             blnfldProductionEventAcknowledged As Boolean)

        ' Same fixed four-column update as the row overload, but the values come as arguments and
        ' the command runs on the caller's connection.
        Try

            Dim strSQL As String = _
              "UPDATE [ProductionEvents] " & _
              "SET [fldProductionEventDate] = @fldProductionEventDate," & _
              " [fldOperatorCode] = @fldOperatorCode," & _
              " [fldProductionEventNote] = @fldProductionEventNote," & _
              " [fldProductionEventAcknowledged] = @fldProductionEventAcknowledged" & _
              " WHERE [fldProductionEventID] = @fldProductionEventID"

            ' The caller's connection must already be open. If it has a pending local transaction,
            ' SqlClient refuses a command that is not enlisted in it; the transaction overloads
            ' cover that case.
            Using cmCommand As New SqlClient.SqlCommand(strSQL, scConnection)

                cmCommand.CommandTimeout = 30

                cmCommand.Parameters.Add("@fldProductionEventID", SqlDbType.BigInt).Value = lngfldProductionEventID

                cmCommand.Parameters.Add("@fldProductionEventDate", SqlDbType.DateTime).Value = dtfldProductionEventDate

                cmCommand.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = shtfldOperatorCode

                ' VarChar is added without a size, so SqlClient sizes it from the string. A
                ' Nothing note leaves the parameter value Nothing, which is sent as "not supplied"
                ' rather than as NULL and makes the statement fail.
                cmCommand.Parameters.Add("@fldProductionEventNote", SqlDbType.VarChar).Value = strfldProductionEventNote

                cmCommand.Parameters.Add("@fldProductionEventAcknowledged", SqlDbType.Bit).Value = blnfldProductionEventAcknowledged

                cmCommand.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbProductionEvents.Update: Error updating record in table ""ProductionEvents"": " & _
                                           ex.Message, ex)

        End Try

    End Sub


    ' Update using DataRow directly and live connection. ' 
    ' The live connection is used and left opened by the function. '
    Friend Shared Sub Update(scConnection As SqlClient.SqlConnection, drRow As clsDrProductionEvents)

        ' Row-based update on the caller's open connection; the connection's state is left exactly
        ' as it was passed in.
        Try

            Dim strSQL As String = _
              "UPDATE [ProductionEvents] " & _
              "SET [fldProductionEventDate] = @fldProductionEventDate," & _
              " [fldOperatorCode] = @fldOperatorCode," & _
              " [fldProductionEventNote] = @fldProductionEventNote," & _
              " [fldProductionEventAcknowledged] = @fldProductionEventAcknowledged" & _
              " WHERE [fldProductionEventID] = @fldProductionEventID"

            Using cmCommand As New SqlClient.SqlCommand(strSQL, scConnection)

                cmCommand.CommandTimeout = 30

                ' The row supplies both the key for WHERE and the four new values, so editing the
                ' ID in the row redirects the update to another record.
                cmCommand.Parameters.Add("@fldProductionEventID", SqlDbType.BigInt).Value = drRow(FieldNamefldProductionEventID)

                cmCommand.Parameters.Add("@fldProductionEventDate", SqlDbType.DateTime).Value = drRow(FieldNamefldProductionEventDate)

                cmCommand.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = drRow(FieldNamefldOperatorCode)

                cmCommand.Parameters.Add("@fldProductionEventNote", SqlDbType.VarChar).Value = drRow(FieldNamefldProductionEventNote)

                cmCommand.Parameters.Add("@fldProductionEventAcknowledged", SqlDbType.Bit).Value = drRow(FieldNamefldProductionEventAcknowledged)

                cmCommand.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbProductionEvents.Update: Error updating record in table ""ProductionEvents"": " & _
                                           ex.Message, ex)

        End Try

    End Sub


    ' Update using explicit column-values, live connection. ' 
    ' This overload allows explicitly setting column values to NULL. '
    ' Non-column values in list generates SQL error. '
    ' The live connection is used and left opened by the function. '
    Friend Shared Sub Update(scConnection As SqlClient.SqlConnection, lngfldProductionEventID As Long, ParamArray aspParams() As SqlParameter)

        ' Column-list update on the caller's open connection. It builds the SET clause and
        ' enforces the "@" rule the same way as the overload that opens its own connection.
        Dim alstUpdates As New List(Of String)
        Try

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Example: parameters "@fldProductionEventNote" and
                ' "@fldProductionEventAcknowledged" give "[fldProductionEventNote] =
                ' @fldProductionEventNote, [fldProductionEventAcknowledged] =
                ' @fldProductionEventAcknowledged".
                alstUpdates.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
            Next


            Dim strSQL As String = _
                "UPDATE [ProductionEvents] " & _
                "SET " & String.Join(", ", alstUpdates.ToArray()) & _
                " WHERE [fldProductionEventID] = @fldProductionEventID"

            Using cmCommand As New SqlClient.SqlCommand(strSQL, scConnection)

                cmCommand.CommandTimeout = 30

                cmCommand.Parameters.Add("@fldProductionEventID", SqlDbType.BigInt).Value = lngfldProductionEventID

                ' The parameter objects now belong to this command's collection.
                cmCommand.Parameters.AddRange(aspParams)

                cmCommand.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbProductionEvents.Update: Error updating record in table ""ProductionEvents"": " & _
                                            ex.Message, ex)

        End Try

    End Sub


    ' Update using live connection and transaction.  '
    ' The live connection is used and left open by the function. '
    Friend Shared Sub Update(scConnection As SqlClient.SqlConnection, _
                             stTransaction As SqlClient.SqlTransaction, _
                             lngfldProductionEventID As Long, _
                             dtfldProductionEventDate As DateTime, _
                             shtfldOperatorCode As Short, _
                             strfldProductionEventNote As String, _
                             blnfldProductionEventAcknowledged As Boolean)

        ' Fixed-value update that enlists in the caller's transaction. Committing or rolling back
        ' stays with the caller, so a later rollback undoes this write.
        Try

            Dim strSQL As String = _
              "UPDATE [ProductionEvents] " & _
              "SET [fldProductionEventDate] = @fldProductionEventDate," & _
              " [fldOperatorCode] = @fldOperatorCode," & _
              " [fldProductionEventNote] = @fldProductionEventNote," & _
              " [fldProductionEventAcknowledged] = @fldProductionEventAcknowledged" & _
              " WHERE [fldProductionEventID] = @fldProductionEventID"

            ' The transaction must have been started on scConnection. SqlClient rejects a command
            ' whose transaction belongs to a different connection.
            Using cmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                cmCommand.CommandTimeout = 30

                cmCommand.Parameters.Add("@fldProductionEventID", SqlDbType.BigInt).Value = lngfldProductionEventID

                cmCommand.Parameters.Add("@fldProductionEventDate", SqlDbType.DateTime).Value = dtfldProductionEventDate

                cmCommand.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = shtfldOperatorCode

                cmCommand.Parameters.Add("@fldProductionEventNote", SqlDbType.VarChar).Value = strfldProductionEventNote

                cmCommand.Parameters.Add("@fldProductionEventAcknowledged", SqlDbType.Bit).Value = blnfldProductionEventAcknowledged

                cmCommand.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbProductionEvents.Update: Error updating record in table ""ProductionEvents"": " & _
                                           ex.Message, ex)

        End Try

    End Sub


    ' Update using DataRow directly, live connection and transaction. ' 
    ' The live connection is used and left opened by the function. '
    Friend Shared Sub Update(scConnection As SqlClient.SqlConnection, stTransaction As SqlClient.SqlTransaction, drRow As clsDrProductionEvents)

        ' Row-based update inside the caller's transaction on the caller's connection; neither
        ' object is closed or completed here.
        Try

            Dim strSQL As String = _
              "UPDATE [ProductionEvents] " & _
              "SET [fldProductionEventDate] = @fldProductionEventDate," & _
              " [fldOperatorCode] = @fldOperatorCode," & _
              " [fldProductionEventNote] = @fldProductionEventNote," & _
              " [fldProductionEventAcknowledged] = @fldProductionEventAcknowledged" & _
              " WHERE [fldProductionEventID] = @fldProductionEventID"

            ' Passing the transaction keeps this statement inside the same unit of work as the
            ' caller's other commands on that connection.
            Using cmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                cmCommand.CommandTimeout = 30

                cmCommand.Parameters.Add("@fldProductionEventID", SqlDbType.BigInt).Value = drRow(FieldNamefldProductionEventID)

                cmCommand.Parameters.Add("@fldProductionEventDate", SqlDbType.DateTime).Value = drRow(FieldNamefldProductionEventDate)

                cmCommand.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = drRow(FieldNamefldOperatorCode)

                cmCommand.Parameters.Add("@fldProductionEventNote", SqlDbType.VarChar).Value = drRow(FieldNamefldProductionEventNote)

                cmCommand.Parameters.Add("@fldProductionEventAcknowledged", SqlDbType.Bit).Value = drRow(FieldNamefldProductionEventAcknowledged)

                cmCommand.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbProductionEvents.Update: Error updating record in table ""ProductionEvents"": " & _
                                           ex.Message, ex)

        End Try

    End Sub


    ' Update using explicit column-values, live connection and transaction. ' 
    ' This overload allows explicitly setting column values to NULL. '
    ' Non-column values in list generates SQL error. '
    ' The live connection is used and left opened by the function. '
    Friend Shared Sub Update(scConnection As SqlClient.SqlConnection, _
                             stTransaction As SqlClient.SqlTransaction, _
                             lngfldProductionEventID As Long, _
                             ParamArray aspParams() As SqlParameter)

        ' Column-list update inside the caller's transaction. It combines the dynamic SET clause
        ' of the ParamArray overloads with transaction enlistment.
        Dim alstUpdates As New List(Of String)
        Try

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                alstUpdates.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
            Next


            Dim strSQL As String = _
                "UPDATE [ProductionEvents] " & _
                "SET " & String.Join(", ", alstUpdates.ToArray()) & _
                " WHERE [fldProductionEventID] = @fldProductionEventID"

            ' The exception wrapping below does not roll anything back; after a failure the caller
            ' decides the fate of stTransaction.
            Using cmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                cmCommand.CommandTimeout = 30

                cmCommand.Parameters.Add("@fldProductionEventID", SqlDbType.BigInt).Value = lngfldProductionEventID

                cmCommand.Parameters.AddRange(aspParams)

                cmCommand.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbProductionEvents.Update: Error updating record in table ""ProductionEvents"": " & _
                                            ex.Message, ex)

        End Try

    End Sub

#End Region


#Region "GetDataRow"

    ' Get the first row in table as strongly typed DataRow. '
    Friend Shared Function GetDataRow() As clsDrProductionEvents

        ' Stays Nothing when the table is empty, which is how callers tell "no row" apart from a
        ' failure, since a failure throws.
        Dim drReturn As clsDrProductionEvents = Nothing

        Try

            ' Without WHERE or ORDER BY the server returns rows in an order it chooses, so "first"
            ' is not a guaranteed particular row. All rows are fetched even though only one is
            ' returned.
            Dim strSQL As String = _
              "SELECT [fldProductionEventID], [fldProductionEventDate], [fldOperatorCode], [fldProductionEventNote], [fldProductionEventAcknowledged]" & _
              " FROM [ProductionEvents]"

            Using cnConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)

                cnConnection.Open()

                Using cmCommand As New SqlClient.SqlCommand(strSQL, cnConnection)

                    cmCommand.CommandTimeout = 30

                    Using daAdapter As New SqlClient.SqlDataAdapter(cmCommand)

                        ' Filling the typed table gives rows of type clsDrProductionEvents, which
                        ' is what makes the CType cast below valid. Disposing the table at the end
                        ' of the Using does not remove its rows, so the returned row stays
                        ' readable.
                        Using dt As New clsDtProductionEvents

                            daAdapter.Fill(dt)

                            If dt.Rows.Count > 0 Then

                                drReturn = CType(dt.Rows(0), clsDrProductionEvents)

                            End If

                        End Using

                    End Using

                End Using

                cnConnection.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbProductionEvents.GetDataRow: Error retrieving data from table ""ProductionEvents"": " & _
                                            ex.Message, ex)

        End Try

        Return drReturn

    End Function


    ' Get the first matching row in table as strongly typed DataRow. '
    ' Pass column names and values as SqlParameters. '
    ' Column name is taken from SqlParameter.ParameterName, which must be '
    ' in the form @fldMyColumn (prepended with "@"). '
    ' All parameters are AND'ed together. '
    ' Example: '
    ' clsDbProductionEvents.GetDataRow(New SqlParameter("@fldMyColumn", 0)) '
    ' returns the first row WHERE [fldMyColumn] = 0. '
    Friend Shared Function GetDataRow(ParamArray aspParams() As SqlParameter) As clsDrProductionEvents

        ' Same result rules as the parameterless GetDataRow: Nothing when nothing matches,
        ' otherwise the first row the server returns.
        Dim drReturn As clsDrProductionEvents = Nothing

        Try

            Dim strSQL As String
            Dim alWhere As New List(Of String)
            Dim spParam As SqlParameter

            strSQL = "SELECT [fldProductionEventID], [fldProductionEventDate], [fldOperatorCode], [fldProductionEventNote], [fldProductionEventAcknowledged]" & _
                     " FROM [ProductionEvents]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                                                   spParam.ParameterName)
                End If

                ' Trim removes "@" from both ends of the name, so "@fldOperatorCode" yields
                ' "[fldOperatorCode] = @fldOperatorCode". A DBNull value never matches under the
                ' default ANSI_NULLS setting, because "= NULL" is never true.
                alWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            ' With no parameters no WHERE clause is added, and the call behaves like the
            ' parameterless GetDataRow.
            If alWhere.Count > 0 Then
                ' The conditions are joined with AND, so "@fldOperatorCode"=3 and
                ' "@fldProductionEventAcknowledged"=False give "WHERE [fldOperatorCode] =
                ' @fldOperatorCode AND [fldProductionEventAcknowledged] =
                ' @fldProductionEventAcknowledged".
                strSQL &= " WHERE " & Join(alWhere.ToArray, " AND ")
            End If

            Using cnConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)

                cnConnection.Open()

                Using cmCommand As New SqlClient.SqlCommand(strSQL, cnConnection)

                    cmCommand.CommandTimeout = 30

                    ' The same SqlParameter objects that named the columns now carry the values,
                    ' so the names in the WHERE text and in the collection always agree.
                    cmCommand.Parameters.AddRange(aspParams)

                    Using daAdapter As New SqlClient.SqlDataAdapter(cmCommand)

                        Using dt As New clsDtProductionEvents

                            daAdapter.Fill(dt)

                            If dt.Rows.Count > 0 Then
                                drReturn = CType(dt.Rows(0), clsDrProductionEvents)
                            End If

                        End Using

                    End Using

                End Using

                cnConnection.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbProductionEvents.GetDataRow: Error retrieving data from table ""ProductionEvents"": " & _
                                           ex.Message, ex)

        End Try

        Return drReturn

    End Function


    ' Get the first matching row in table as strongly typed DataRow using LIKE operator. '
    ' Pass column names and values as SqlParameters. '
    ' Column name is taken from SqlParameter.ParameterName, which must be '
    ' in the form @fldMyColumn (prepended with "@"). '
    ' All parameters are AND'ed together. '
    ' String parameters are tested using "LIKE" operator. '
    ' Example: '
    ' clsDbProductionEvents.GetDataRowLike(New SqlParameter("@fldMyStringColumn", "%A__B%")) '
    ' returns the first row WHERE [fldMyStringColumn] LIKE "%A__B%". '
    Friend Shared Function GetDataRowLike(ParamArray aspParams() As SqlParameter) As clsDrProductionEvents

        ' Like the ParamArray GetDataRow, except that the operator for each condition depends on
        ' the runtime type of the parameter's value.
        Dim drReturn As clsDrProductionEvents = Nothing

        Try

            Dim strSQL As String
            Dim aslWhere As New List(Of String)
            Dim spParam As SqlParameter

            strSQL = "SELECT [fldProductionEventID], [fldProductionEventDate], [fldOperatorCode], [fldProductionEventNote], [fldProductionEventAcknowledged]" & _
                     " FROM [ProductionEvents]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                                                   spParam.ParameterName)
                End If

                ' Only String values use LIKE, so "%", "_" and "[ ]" act as wildcards in them. A
                ' string without wildcards still matches by LIKE rules. Numbers, dates, booleans
                ' and DBNull keep "=".
                If TypeOf spParam.Value Is String Then
                    aslWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    aslWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If

            Next

            ' No parameters means no filter, and the first row of the whole table comes back.
            If aslWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(aslWhere.ToArray, " AND ")
            End If

            Using cnConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)

                cnConnection.Open()

                Using cmCommand As New SqlClient.SqlCommand(strSQL, cnConnection)

                    cmCommand.CommandTimeout = 30

                    cmCommand.Parameters.AddRange(aspParams)

                    Using daAdapter As New SqlClient.SqlDataAdapter(cmCommand)

                        Using dt As New clsDtProductionEvents

                            daAdapter.Fill(dt)

                            If dt.Rows.Count > 0 Then
                                drReturn = CType(dt.Rows(0), clsDrProductionEvents)
                            End If

                        End Using

                    End Using

                End Using

                cnConnection.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbProductionEvents.GetDataRow: Error retrieving data from table ""ProductionEvents"": " & _
                                           ex.Message, ex)

        End Try

        Return drReturn

    End Function


    ' Get specific row in table using PK column in table. ' 
    ' Returns the strongly typed DataRow. '
    Friend Shared Function GetDataRow(lngfldProductionEventID As Long) As clsDrProductionEvents

        ' Nothing is returned when no row has this ID.
        Dim drReturn As clsDrProductionEvents = Nothing

        Try

            Dim strSQL As String = _
              "SELECT [fldProductionEventID], [fldProductionEventDate], [fldOperatorCode], [fldProductionEventNote], [fldProductionEventAcknowledged]" & _
              " FROM [ProductionEvents]" & _
              " WHERE [fldProductionEventID] = @fldProductionEventID"

            Using cnConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)

                cnConnection.Open()

                Using cmCommand As New SqlClient.SqlCommand(strSQL, cnConnection)

                    cmCommand.CommandTimeout = 30

                    ' AddWithValue infers the SQL type from the Long argument, which maps to
                    ' BigInt, the same type the Update overloads declare for this column.
                    cmCommand.Parameters.AddWithValue("@fldProductionEventID", lngfldProductionEventID)

                    Using daAdapter As New SqlClient.SqlDataAdapter(cmCommand)

                        Using dt As New clsDtProductionEvents

                            daAdapter.Fill(dt)

                            If dt.Rows.Count > 0 Then

                                drReturn = CType(dt.Rows(0), clsDrProductionEvents)

                            End If

                        End Using

                    End Using

                End Using

                cnConnection.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbProductionEvents.GetDataRow: Error retrieving data from table ""ProductionEvents"": " & _
                                           ex.Message, ex)

        End Try

        Return drReturn

    End Function

#End Region


#Region "GetDataTable"

    ' Get a collection of all rows in table. ' 
    ' Returns strongly typed DataTable. ' 
    Friend Shared Function GetDataTable() As clsDtProductionEvents

        ' Assigned only inside the Try. Any failure throws before the Return, so a successful call
        ' never returns Nothing.
        Dim dtReturn As clsDtProductionEvents

        Try

            Dim strSQL As String = _
              "SELECT [fldProductionEventID], [fldProductionEventDate], [fldOperatorCode], [fldProductionEventNote], [fldProductionEventAcknowledged]" & _
              " FROM [ProductionEvents]"

            Using cnConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)

                cnConnection.Open()

                Using cmCommand As New SqlClient.SqlCommand(strSQL, cnConnection)

                    cmCommand.CommandTimeout = 30

                    Using daAdapter As New SqlClient.SqlDataAdapter(cmCommand)

                        ' The table is created before Fill. A query that finds no rows therefore
                        ' still returns an empty, schema-typed table rather than Nothing, and the
                        ' caller owns and disposes it.
                        dtReturn = New clsDtProductionEvents

                        daAdapter.Fill(dtReturn)

                    End Using

                End Using

                cnConnection.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbProductionEvents.GetDataTable: Error retrieving data from table ""ProductionEvents"": " & _
                                            ex.Message, ex)

        End Try

        Return dtReturn

    End Function


    ' Get a sorted collection of all rows in table.  ' 
    ' Returns strongly typed DataTable. ' 
    Friend Shared Function GetDataTableSort(strOrderBy As String) As clsDtProductionEvents

        ' The result is the full table ordered by strOrderBy.
        Dim dtReturn As clsDtProductionEvents

        Try

            ' The text is pasted into the SQL because ORDER BY column names cannot be sent as
            ' parameters, so only a comma-separated list of word-character names is accepted. Each
            ' name may be in brackets and followed by ASC or DESC, in any letter case.
            ' "fldProductionEventDate DESC, [fldOperatorCode]" passes, while "fldOperatorCode + 1"
            ' or an empty string fails.
            If Not Regex.IsMatch(strOrderBy, "^\s*\[?\w+\]?(\s+(ASC|DESC))?(\s*,\s*\[?\w+\]?(\s+(ASC|DESC))?)*\s*$", RegexOptions.IgnoreCase) Then
                ' This ArgumentException is raised inside the Try, so the general Catch below
                ' wraps it. The caller receives an ApplicationException with the ArgumentException
                ' as InnerException, and Nothing passed as strOrderBy ends the same way through
                ' Regex.
                Throw New ArgumentException("Invalid sort expression: " & strOrderBy)
            End If

            ' The pattern checks only the form of the names. A well-formed name that is not a
            ' column of ProductionEvents passes here and fails at the server.
            Dim strSQL As String = _
              "SELECT [fldProductionEventID], [fldProductionEventDate], [fldOperatorCode], [fldProductionEventNote], [fldProductionEventAcknowledged]" & _
              " FROM [ProductionEvents]" & _
              " ORDER BY " & strOrderBy

            Using cnConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)

                cnConnection.Open()

                Using cmCommand As New SqlClient.SqlCommand(strSQL, cnConnection)

                    cmCommand.CommandTimeout = 30

                    Using daAdapter As New SqlClient.SqlDataAdapter(cmCommand)

                        dtReturn = New clsDtProductionEvents

                        daAdapter.Fill(dtReturn)

                    End Using

                End Using

                cnConnection.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            ' Server errors such as an unknown sort column arrive here and are wrapped like every
            ' other failure in this file.
            Throw New ApplicationException("clsDbProductionEvents.GetDataTable: Error retrieving data from table ""ProductionEvents"": " & _
                                            ex.Message, ex)

        End Try

        Return dtReturn

    End Function

#End Region


End Class
