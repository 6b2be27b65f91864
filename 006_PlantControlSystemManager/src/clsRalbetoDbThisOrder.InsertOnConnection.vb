' Writes one row into the ThisOrder table over a SqlConnection the caller supplies, in two forms
' that send the same INSERT text. Insert takes each column value as its own argument and maps
' Nothing to DBNull itself. The values come as a nullable Int32 quantity and a string comment for
' each group, plus a final plucodes string. InsertManualKeys reads the same 37 columns from a
' clsRalbetoDrThisOrder row, keyed by the class's FieldName constants. Both bind values only as
' named parameters, run the command once and leave opening, closing and transactions on the
' connection to the caller. Any failure other than a thread abort comes back as an
' ApplicationException that keeps the original as InnerException.
Partial Friend NotInheritable Class clsRalbetoDbThisOrder

    ''' <summary>
    ''' Inserts exactly one row from its 37 value arguments. Nothing here opens scConnection, and
    ''' ExecuteNonQuery throws InvalidOperationException on a closed connection, so the caller must
    ''' pass it open. SqlClient also refuses to run a command on a connection with a pending
    ''' SqlTransaction unless the command's Transaction is set, and this method never sets it. No
    ''' row count or key is returned, so the caller learns of success only from the absence of an
    ''' exception.
    ''' </summary>
    Friend Shared Sub Insert(ByVal scConnection As SqlClient.SqlConnection, _
        ByVal intbfqty As System.Nullable(Of Int32), _
        ByVal strbfcomment As String, _
        ByVal intbfhalfqty As System.Nullable(Of Int32), _
        ByVal strbfhalfcomment As String, _
        ByVal inttloinqty As System.Nullable(Of Int32), _
        ByVal strtloincomment As String, _
        ByVal inttloinhalfqty As System.Nullable(Of Int32), _
        ByVal strtloinhalfcomment As String, _
        ByVal intdsqty As System.Nullable(Of Int32), _
        ByVal strdscomment As String, _
        ByVal intdshalfqty As System.Nullable(Of Int32), _
        ByVal strdshalfcomment As String, _
        ByVal intwqty As System.Nullable(Of Int32), _
        ByVal strwcomment As String, _
        ByVal intwhalfqty As System.Nullable(Of Int32), _
        ByVal strwhalfcomment As String, _
        ByVal intsaqty As System.Nullable(Of Int32), _
        ByVal strsacomment As String, _
        ByVal intsahalfqty As System.Nullable(Of Int32), _
        ByVal strsahalfcomment As String, _
        ByVal intthfqty As System.Nullable(Of Int32), _
        ByVal strthfcomment As String, _
        ByVal intthfhalfqty As System.Nullable(Of Int32), _
        ByVal strthfhalfcomment As String, _
        ByVal intdicedqty As System.Nullable(Of Int32), _
        ByVal strdicedcomment As String, _
        ByVal intdicedhalfqty As System.Nullable(Of Int32), _
        ByVal strdicehalfcomment As String, _
        ByVal intbirdqty As System.Nullable(Of Int32), _
        ByVal strbirdcomment As String, _
        ByVal intbirdhalfqty As System.Nullable(Of Int32), _
        ByVal strbirdhalfcomment As String, _
        ByVal intbirdsqty As System.Nullable(Of Int32), _
        ByVal strbirdscomment As String, _
        ByVal intbirdshalfqty As System.Nullable(Of Int32), _
        ByVal strbirdshalfcomment As String, _
        ByVal strplucodes As String)
        ' The Try covers building the SQL text as well as running it, so an error from either step
        ' reaches the caller in the same wrapped form.
        Try
            ' Column names are concatenated in from the class's FieldName constants inside square
            ' brackets, and every value travels as a parameter. The column list and the VALUES
            ' list pair up by position, so the Nth bracketed name receives the Nth @ name. Adding,
            ' removing or reordering a column means editing both lists in step. The parameter
            ' names added below must match these @ names exactly, or SQL Server rejects the batch
            ' for an undeclared variable.
            Dim strSql As String = "INSERT INTO [ThisOrder] ([" & _
                FieldNamebfqty & "], [" & _
                FieldNamebfcomment & "], [" & _
                FieldNamebfhalfqty & "], [" & _
                FieldNamebfhalfcomment & "], [" & _
                FieldNametloinqty & "], [" & _
                FieldNametloincomment & "], [" & _
                FieldNametloinhalfqty & "], [" & _
                FieldNametloinhalfcomment & "], [" & _
                FieldNamedsqty & "], [" & _
                FieldNamedscomment & "], [" & _
                FieldNamedshalfqty & "], [" & _
                FieldNamedshalfcomment & "], [" & _
                FieldNamewqty & "], [" & _
                FieldNamewcomment & "], [" & _
                FieldNamewhalfqty & "], [" & _
                FieldNamewhalfcomment & "], [" & _
                FieldNamesaqty & "], [" & _
                FieldNamesacomment & "], [" & _
                FieldNamesahalfqty & "], [" & _
                FieldNamesahalfcomment & "], [" & _
                FieldNamethfqty & "], [" & _
                FieldNamethfcomment & "], [" & _
                FieldNamethfhalfqty & "], [" & _
                FieldNamethfhalfcomment & "], [" & _
                FieldNamedicedqty & "], [" & _
                FieldNamedicedcomment & "], [" & _
                FieldNamedicedhalfqty & "], [" & _
                FieldNamedicehalfcomment & "], [" & _
                FieldNamebirdqty & "], [" & _
                FieldNamebirdcomment & "], [" & _
                FieldNamebirdhalfqty & "], [" & _
                FieldNamebirdhalfcomment & "], [" & _
                FieldNamebirdsqty & "], [" & _
                FieldNamebirdscomment & "], [" & _
                FieldNamebirdshalfqty & "], [" & _
                FieldNamebirdshalfcomment & "], [" & _
                FieldNameplucodes & "]) VALUES (@bfqty, @bfcomment, @bfhalfqty, @bfhalfcomment, @tloinqty, @tloincomment, @tloinhalfqty, @tloinhalfcomment, @dsqty, @dscomment, @dshalfqty, @dshalfcomment, @wqty, @wcomment, @whalfqty, @whalfcomment, @saqty, @sacomment, @sahalfqty, @sahalfcomment, @thfqty, @thfcomment, @thfhalfqty, @thfhalfcomment, @dicedqty, @dicedcomment, @dicedhalfqty, @dicehalfcomment, @birdqty, @birdcomment, @birdhalfqty, @birdhalfcomment, @birdsqty, @birdscomment, @birdshalfqty, @birdshalfcomment, @plucodes)"

            ' The Using block disposes the command whether it finishes or throws, but the
            ' connection passed in stays open because it belongs to the caller.
            Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSql, scConnection)
                ' Fifteen seconds is half of SqlCommand's default of 30. A statement that runs
                ' longer, for example while waiting on a lock on ThisOrder, raises a SqlException
                ' that the catch below wraps.
                cmdToExecute.CommandTimeout = 15
                ' For a Nullable(Of Int32), Is Nothing is true when it holds no value, so this
                ' acts as a HasValue test. With intbfqty = 5 the parameter gets the integer 5;
                ' with an empty Nullable the Else branch binds DBNull instead.
                If Not intbfqty Is Nothing Then
                    cmdToExecute.Parameters.Add("@bfqty", SqlDbType.Int).Value = intbfqty
                Else
                    ' A parameter whose Value is Nothing counts as not supplied and makes SQL
                    ' Server reject the statement, so DBNull.Value is what turns a missing
                    ' quantity into SQL NULL. Because bfqty is named in the column list, that NULL
                    ' is stored even where the table declares a default for the column.
                    cmdToExecute.Parameters.Add("@bfqty", SqlDbType.Int).Value = System.DBNull.Value
                End If
                ' Strings follow the same rule: only Nothing becomes NULL, and any other string is
                ' sent as given, with no trimming or length check here. VarChar with no Size lets
                ' SqlClient size the parameter from the value, so a text longer than the column
                ' fails on the server rather than in this method.
                If Not strbfcomment Is Nothing Then
                    ' VarChar sends the text as non-Unicode, so characters outside the column's
                    ' code page may not be stored as typed.
                    cmdToExecute.Parameters.Add("@bfcomment", SqlDbType.VarChar).Value = strbfcomment
                Else
                    cmdToExecute.Parameters.Add("@bfcomment", SqlDbType.VarChar).Value = System.DBNull.Value
                End If
                ' The half quantity is bound on its own: either quantity, both or neither may be
                ' NULL, and nothing here checks one against the other.
                If Not intbfhalfqty Is Nothing Then
                    cmdToExecute.Parameters.Add("@bfhalfqty", SqlDbType.Int).Value = intbfhalfqty
                Else
                    cmdToExecute.Parameters.Add("@bfhalfqty", SqlDbType.Int).Value = System.DBNull.Value
                End If
                If Not strbfhalfcomment Is Nothing Then
                    cmdToExecute.Parameters.Add("@bfhalfcomment", SqlDbType.VarChar).Value = strbfhalfcomment
                Else
                    cmdToExecute.Parameters.Add("@bfhalfcomment", SqlDbType.VarChar).Value = System.DBNull.Value
                End If
                ' The same bind-or-DBNull pattern repeats for every group. The order of these Add
                ' calls does not matter to the server, because SqlClient matches parameters by
                ' name, not by position.
                If Not inttloinqty Is Nothing Then
                    cmdToExecute.Parameters.Add("@tloinqty", SqlDbType.Int).Value = inttloinqty
                Else
                    cmdToExecute.Parameters.Add("@tloinqty", SqlDbType.Int).Value = System.DBNull.Value
                End If
                If Not strtloincomment Is Nothing Then
                    cmdToExecute.Parameters.Add("@tloincomment", SqlDbType.VarChar).Value = strtloincomment
                Else
                    cmdToExecute.Parameters.Add("@tloincomment", SqlDbType.VarChar).Value = System.DBNull.Value
                End If
                If Not inttloinhalfqty Is Nothing Then
                    cmdToExecute.Parameters.Add("@tloinhalfqty", SqlDbType.Int).Value = inttloinhalfqty
                Else
                    cmdToExecute.Parameters.Add("@tloinhalfqty", SqlDbType.Int).Value = System.DBNull.Value
                End If
                If Not strtloinhalfcomment Is Nothing Then
                    cmdToExecute.Parameters.Add("@tloinhalfcomment", SqlDbType.VarChar).Value = strtloinhalfcomment
                Else
                    cmdToExecute.Parameters.Add("@tloinhalfcomment", SqlDbType.VarChar).Value = System.DBNull.Value
                End If
                If Not intdsqty Is Nothing Then
                    cmdToExecute.Parameters.Add("@dsqty", SqlDbType.Int).Value = intdsqty
                Else
                    cmdToExecute.Parameters.Add("@dsqty", SqlDbType.Int).Value = System.DBNull.Value
                End If
                If Not strdscomment Is Nothing Then
                    cmdToExecute.Parameters.Add("@dscomment", SqlDbType.VarChar).Value = strdscomment
                Else
                    cmdToExecute.Parameters.Add("@dscomment", SqlDbType.VarChar).Value = System.DBNull.Value
                End If
                If Not intdshalfqty Is Nothing Then
                    cmdToExecute.Parameters.Add("@dshalfqty", SqlDbType.Int).Value = intdshalfqty
                Else
                    cmdToExecute.Parameters.Add("@dshalfqty", SqlDbType.Int).Value = System.DBNull.Value
                End If
                If Not strdshalfcomment Is Nothing Then
                    cmdToExecute.Parameters.Add("@dshalfcomment", SqlDbType.VarChar).Value = strdshalfcomment
                Else
                    cmdToExecute.Parameters.Add("@dshalfcomment", SqlDbType.VarChar).Value = System.DBNull.Value
                End If
                If Not intwqty Is Nothing Then
                    cmdToExecute.Parameters.Add("@wqty", SqlDbType.Int).Value = intwqty
                Else
                    cmdToExecute.Parameters.Add("@wqty", SqlDbType.Int).Value = System.DBNull.Value
                End If
                If Not strwcomment Is Nothing Then
                    cmdToExecute.Parameters.Add("@wcomment", SqlDbType.VarChar).Value = strwcomment
                Else
                    cmdToExecute.Parameters.Add("@wcomment", SqlDbType.VarChar).Value = System.DBNull.Value
                End If
                If Not intwhalfqty Is Nothing Then
                    cmdToExecute.Parameters.Add("@whalfqty", SqlDbType.Int).Value = intwhalfqty
                Else
                    cmdToExecute.Parameters.Add("@whalfqty", SqlDbType.Int).Value = System.DBNull.Value
                End If
                If Not strwhalfcomment Is Nothing Then
                    cmdToExecute.Parameters.Add("@whalfcomment", SqlDbType.VarChar).Value = strwhalfcomment
                Else
                    cmdToExecute.Parameters.Add("@whalfcomment", SqlDbType.VarChar).Value = System.DBNull.Value
                End If
                If Not intsaqty Is Nothing Then
                    cmdToExecute.Parameters.Add("@saqty", SqlDbType.Int).Value = intsaqty
                Else
                    cmdToExecute.Parameters.Add("@saqty", SqlDbType.Int).Value = System.DBNull.Value
                End If
                If Not strsacomment Is Nothing Then
                    cmdToExecute.Parameters.Add("@sacomment", SqlDbType.VarChar).Value = strsacomment
                Else
                    cmdToExecute.Parameters.Add("@sacomment", SqlDbType.VarChar).Value = System.DBNull.Value
                End If
                If Not intsahalfqty Is Nothing Then
                    cmdToExecute.Parameters.Add("@sahalfqty", SqlDbType.Int).Value = intsahalfqty
                Else
                    cmdToExecute.Parameters.Add("@sahalfqty", SqlDbType.Int).Value = System.DBNull.Value
                End If
                If Not strsahalfcomment Is Nothing Then
                    cmdToExecute.Parameters.Add("@sahalfcomment", SqlDbType.VarChar).Value = strsahalfcomment
                Else
                    cmdToExecute.Parameters.Add("@sahalfcomment", SqlDbType.VarChar).Value = System.DBNull.Value
                End If
                If Not intthfqty Is Nothing Then
                    cmdToExecute.Parameters.Add("@thfqty", SqlDbType.Int).Value = intthfqty
                Else
                    cmdToExecute.Parameters.Add("@thfqty", SqlDbType.Int).Value = System.DBNull.Value
                End If
                If Not strthfcomment Is Nothing Then
                    cmdToExecute.Parameters.Add("@thfcomment", SqlDbType.VarChar).Value = strthfcomment
                Else
                    cmdToExecute.Parameters.Add("@thfcomment", SqlDbType.VarChar).Value = System.DBNull.Value
                End If
                If Not intthfhalfqty Is Nothing Then
                    cmdToExecute.Parameters.Add("@thfhalfqty", SqlDbType.Int).Value = intthfhalfqty
                Else
                    cmdToExecute.Parameters.Add("@thfhalfqty", SqlDbType.Int).Value = System.DBNull.Value
                End If
                If Not strthfhalfcomment Is Nothing Then
                    cmdToExecute.Parameters.Add("@thfhalfcomment", SqlDbType.VarChar).Value = strthfhalfcomment
                Else
                    cmdToExecute.Parameters.Add("@thfhalfcomment", SqlDbType.VarChar).Value = System.DBNull.Value
                End If
                If Not intdicedqty Is Nothing Then
                    cmdToExecute.Parameters.Add("@dicedqty", SqlDbType.Int).Value = intdicedqty
                Else
                    cmdToExecute.Parameters.Add("@dicedqty", SqlDbType.Int).Value = System.DBNull.Value
                End If
                If Not strdicedcomment Is Nothing Then
                    cmdToExecute.Parameters.Add("@dicedcomment", SqlDbType.VarChar).Value = strdicedcomment
                Else
                    cmdToExecute.Parameters.Add("@dicedcomment", SqlDbType.VarChar).Value = System.DBNull.Value
                End If
                If Not intdicedhalfqty Is Nothing Then
                    cmdToExecute.Parameters.Add("@dicedhalfqty", SqlDbType.Int).Value = intdicedhalfqty
                Else
                    cmdToExecute.Parameters.Add("@dicedhalfqty", SqlDbType.Int).Value = System.DBNull.Value
                End If
                ' The argument, the @dicehalfcomment parameter and FieldNamedicehalfcomment all
                ' lack the d that the neighbouring diced names carry. The VALUES list uses the
                ' same spelling, so renaming any one of them means renaming all of them together.
                If Not strdicehalfcomment Is Nothing Then
                    cmdToExecute.Parameters.Add("@dicehalfcomment", SqlDbType.VarChar).Value = strdicehalfcomment
                Else
                    cmdToExecute.Parameters.Add("@dicehalfcomment", SqlDbType.VarChar).Value = System.DBNull.Value
                End If
                ' bird and birds are separate groups, each with its own four columns. Values
                ' passed in the other group's argument slots would still insert and land in the
                ' wrong columns, since nothing here checks them.
                If Not intbirdqty Is Nothing Then
                    cmdToExecute.Parameters.Add("@birdqty", SqlDbType.Int).Value = intbirdqty
                Else
                    cmdToExecute.Parameters.Add("@birdqty", SqlDbType.Int).Value = System.DBNull.Value
                End If
                If Not strbirdcomment Is Nothing Then
                    cmdToExecute.Parameters.Add("@birdcomment", SqlDbType.VarChar).Value = strbirdcomment
                Else
                    cmdToExecute.Parameters.Add("@birdcomment", SqlDbType.VarChar).Value = System.DBNull.Value
                End If
                If Not intbirdhalfqty Is Nothing Then
                    cmdToExecute.Parameters.Add("@birdhalfqty", SqlDbType.Int).Value = intbirdhalfqty
                Else
                    cmdToExecute.Parameters.Add("@birdhalfqty", SqlDbType.Int).Value = System.DBNull.Value
                End If
                If Not strbirdhalfcomment Is Nothing Then
                    cmdToExecute.Parameters.Add("@birdhalfcomment", SqlDbType.VarChar).Value = strbirdhalfcomment
                Else
                    cmdToExecute.Parameters.Add("@birdhalfcomment", SqlDbType.VarChar).Value = System.DBNull.Value
                End If
                If Not intbirdsqty Is Nothing Then
                    cmdToExecute.Parameters.Add("@birdsqty", SqlDbType.Int).Value = intbirdsqty
                Else
                    cmdToExecute.Parameters.Add("@birdsqty", SqlDbType.Int).Value = System.DBNull.Value
                End If
                If Not strbirdscomment Is Nothing Then
                    cmdToExecute.Parameters.Add("@birdscomment", SqlDbType.VarChar).Value = strbirdscomment
                Else
                    cmdToExecute.Parameters.Add("@birdscomment", SqlDbType.VarChar).Value = System.DBNull.Value
                End If
                If Not intbirdshalfqty Is Nothing Then
                    cmdToExecute.Parameters.Add("@birdshalfqty", SqlDbType.Int).Value = intbirdshalfqty
                Else
                    cmdToExecute.Parameters.Add("@birdshalfqty", SqlDbType.Int).Value = System.DBNull.Value
                End If
                If Not strbirdshalfcomment Is Nothing Then
                    cmdToExecute.Parameters.Add("@birdshalfcomment", SqlDbType.VarChar).Value = strbirdshalfcomment
                Else
                    cmdToExecute.Parameters.Add("@birdshalfcomment", SqlDbType.VarChar).Value = System.DBNull.Value
                End If
                ' plucodes is the only column outside the quantity-and-comment groups. It closes
                ' both SQL lists and is bound as VarChar like the comments.
                If Not strplucodes Is Nothing Then
                    cmdToExecute.Parameters.Add("@plucodes", SqlDbType.VarChar).Value = strplucodes
                Else
                    cmdToExecute.Parameters.Add("@plucodes", SqlDbType.VarChar).Value = System.DBNull.Value
                End If
                ' Runs the single INSERT and discards its affected-row count. A constraint
                ' violation, a conversion failure or a timeout surfaces here as an exception and
                ' goes to the catch, and this method has done no earlier writes that would need
                ' undoing.
                cmdToExecute.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' A ThreadAbortException is rethrown unchanged, keeping its type and stack trace,
            ' before the general handler below could wrap it.
            Throw
        Catch ex As Exception
            ' Every other error becomes an ApplicationException naming the method and the table,
            ' with the original message appended and the original exception kept as
            ' InnerException. A caller that wants to react to a SqlException must therefore look
            ' at InnerException, because the top-level type is always ApplicationException.
            Throw New System.ApplicationException("clsRalbetoDbThisOrder.Insert: Error inserting record to table ""ThisOrder"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Inserts one row taken from drRow. For each of the same 37 columns it reads drRow.Item by the
    ''' matching FieldName constant and binds whatever that returns. Unlike Insert, no
    ''' Nothing-to-DBNull mapping happens here, so what the row yields for an empty column decides
    ''' whether NULL is stored or the statement is rejected. The same open-connection and
    ''' no-pending-transaction conditions apply as for Insert.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlClient.SqlConnection, ByVal drRow As clsRalbetoDrThisOrder)
        Try
            ' This text matches the one built in Insert character for character. Each method
            ' builds its own copy, so a column change made in one must also be made in the other.
            Dim strSql As String = "INSERT INTO [ThisOrder] ([" & _
                FieldNamebfqty & "], [" & _
                FieldNamebfcomment & "], [" & _
                FieldNamebfhalfqty & "], [" & _
                FieldNamebfhalfcomment & "], [" & _
                FieldNametloinqty & "], [" & _
                FieldNametloincomment & "], [" & _
                FieldNametloinhalfqty & "], [" & _
                FieldNametloinhalfcomment & "], [" & _
                FieldNamedsqty & "], [" & _
                FieldNamedscomment & "], [" & _
                FieldNamedshalfqty & "], [" & _
                FieldNamedshalfcomment & "], [" & _
                FieldNamewqty & "], [" & _
                FieldNamewcomment & "], [" & _
                FieldNamewhalfqty & "], [" & _
                FieldNamewhalfcomment & "], [" & _
                FieldNamesaqty & "], [" & _
                FieldNamesacomment & "], [" & _
                FieldNamesahalfqty & "], [" & _
                FieldNamesahalfcomment & "], [" & _
                FieldNamethfqty & "], [" & _
                FieldNamethfcomment & "], [" & _
                FieldNamethfhalfqty & "], [" & _
                FieldNamethfhalfcomment & "], [" & _
                FieldNamedicedqty & "], [" & _
                FieldNamedicedcomment & "], [" & _
                FieldNamedicedhalfqty & "], [" & _
                FieldNamedicehalfcomment & "], [" & _
                FieldNamebirdqty & "], [" & _
                FieldNamebirdcomment & "], [" & _
                FieldNamebirdhalfqty & "], [" & _
                FieldNamebirdhalfcomment & "], [" & _
                FieldNamebirdsqty & "], [" & _
                FieldNamebirdscomment & "], [" & _
                FieldNamebirdshalfqty & "], [" & _
                FieldNamebirdshalfcomment & "], [" & _
                FieldNameplucodes & "]) VALUES (@bfqty, @bfcomment, @bfhalfqty, @bfhalfcomment, @tloinqty, @tloincomment, @tloinhalfqty, @tloinhalfcomment, @dsqty, @dscomment, @dshalfqty, @dshalfcomment, @wqty, @wcomment, @whalfqty, @whalfcomment, @saqty, @sacomment, @sahalfqty, @sahalfcomment, @thfqty, @thfcomment, @thfhalfqty, @thfhalfcomment, @dicedqty, @dicedcomment, @dicedhalfqty, @dicehalfcomment, @birdqty, @birdcomment, @birdhalfqty, @birdhalfcomment, @birdsqty, @birdscomment, @birdshalfqty, @birdshalfcomment, @plucodes)"

            ' As in Insert, only the command is disposed here; the connection is left open for the
            ' caller.
            Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSql, scConnection)
                ' The same fifteen-second limit as Insert, so both paths time out alike.
                cmdToExecute.CommandTimeout = 15
                ' Item returns Object, and SqlClient converts each value to the declared SqlDbType
                ' only when the command runs. A value that cannot become an Int, such as
                ' non-numeric text, therefore fails at ExecuteNonQuery rather than at this Add,
                ' and reaches the caller wrapped.
                cmdToExecute.Parameters.Add("@bfqty", SqlDbType.Int).Value = drRow.Item(FieldNamebfqty)
                ' Comment values are bound as VarChar with no Size, so, as in Insert, their length
                ' is checked only by the server.
                cmdToExecute.Parameters.Add("@bfcomment", SqlDbType.VarChar).Value = drRow.Item(FieldNamebfcomment)
                cmdToExecute.Parameters.Add("@bfhalfqty", SqlDbType.Int).Value = drRow.Item(FieldNamebfhalfqty)
                cmdToExecute.Parameters.Add("@bfhalfcomment", SqlDbType.VarChar).Value = drRow.Item(FieldNamebfhalfcomment)
                cmdToExecute.Parameters.Add("@tloinqty", SqlDbType.Int).Value = drRow.Item(FieldNametloinqty)
                cmdToExecute.Parameters.Add("@tloincomment", SqlDbType.VarChar).Value = drRow.Item(FieldNametloincomment)
                cmdToExecute.Parameters.Add("@tloinhalfqty", SqlDbType.Int).Value = drRow.Item(FieldNametloinhalfqty)
                cmdToExecute.Parameters.Add("@tloinhalfcomment", SqlDbType.VarChar).Value = drRow.Item(FieldNametloinhalfcomment)
                cmdToExecute.Parameters.Add("@dsqty", SqlDbType.Int).Value = drRow.Item(FieldNamedsqty)
                cmdToExecute.Parameters.Add("@dscomment", SqlDbType.VarChar).Value = drRow.Item(FieldNamedscomment)
                cmdToExecute.Parameters.Add("@dshalfqty", SqlDbType.Int).Value = drRow.Item(FieldNamedshalfqty)
                cmdToExecute.Parameters.Add("@dshalfcomment", SqlDbType.VarChar).Value = drRow.Item(FieldNamedshalfcomment)
                cmdToExecute.Parameters.Add("@wqty", SqlDbType.Int).Value = drRow.Item(FieldNamewqty)
                cmdToExecute.Parameters.Add("@wcomment", SqlDbType.VarChar).Value = drRow.Item(FieldNamewcomment)
                cmdToExecute.Parameters.Add("@whalfqty", SqlDbType.Int).Value = drRow.Item(FieldNamewhalfqty)
                cmdToExecute.Parameters.Add("@whalfcomment", SqlDbType.VarChar).Value = drRow.Item(FieldNamewhalfcomment)
                cmdToExecute.Parameters.Add("@saqty", SqlDbType.Int).Value = drRow.Item(FieldNamesaqty)
                cmdToExecute.Parameters.Add("@sacomment", SqlDbType.VarChar).Value = drRow.Item(FieldNamesacomment)
                cmdToExecute.Parameters.Add("@sahalfqty", SqlDbType.Int).Value = drRow.Item(FieldNamesahalfqty)
                cmdToExecute.Parameters.Add("@sahalfcomment", SqlDbType.VarChar).Value = drRow.Item(FieldNamesahalfcomment)
                cmdToExecute.Parameters.Add("@thfqty", SqlDbType.Int).Value = drRow.Item(FieldNamethfqty)
                cmdToExecute.Parameters.Add("@thfcomment", SqlDbType.VarChar).Value = drRow.Item(FieldNamethfcomment)
                cmdToExecute.Parameters.Add("@thfhalfqty", SqlDbType.Int).Value = drRow.Item(FieldNamethfhalfqty)
                cmdToExecute.Parameters.Add("@thfhalfcomment", SqlDbType.VarChar).Value = drRow.Item(FieldNamethfhalfcomment)
                cmdToExecute.Parameters.Add("@dicedqty", SqlDbType.Int).Value = drRow.Item(FieldNamedicedqty)
                cmdToExecute.Parameters.Add("@dicedcomment", SqlDbType.VarChar).Value = drRow.Item(FieldNamedicedcomment)
                cmdToExecute.Parameters.Add("@dicedhalfqty", SqlDbType.Int).Value = drRow.Item(FieldNamedicedhalfqty)
                ' The column is read through FieldNamedicehalfcomment and bound to
                ' @dicehalfcomment, the same spelling that Insert and the SQL text use.
                cmdToExecute.Parameters.Add("@dicehalfcomment", SqlDbType.VarChar).Value = drRow.Item(FieldNamedicehalfcomment)
                cmdToExecute.Parameters.Add("@birdqty", SqlDbType.Int).Value = drRow.Item(FieldNamebirdqty)
                cmdToExecute.Parameters.Add("@birdcomment", SqlDbType.VarChar).Value = drRow.Item(FieldNamebirdcomment)
                cmdToExecute.Parameters.Add("@birdhalfqty", SqlDbType.Int).Value = drRow.Item(FieldNamebirdhalfqty)
                cmdToExecute.Parameters.Add("@birdhalfcomment", SqlDbType.VarChar).Value = drRow.Item(FieldNamebirdhalfcomment)
                cmdToExecute.Parameters.Add("@birdsqty", SqlDbType.Int).Value = drRow.Item(FieldNamebirdsqty)
                cmdToExecute.Parameters.Add("@birdscomment", SqlDbType.VarChar).Value = drRow.Item(FieldNamebirdscomment)
                cmdToExecute.Parameters.Add("@birdshalfqty", SqlDbType.Int).Value = drRow.Item(FieldNamebirdshalfqty)
                cmdToExecute.Parameters.Add("@birdshalfcomment", SqlDbType.VarChar).Value = drRow.Item(FieldNamebirdshalfcomment)
                ' plucodes comes last here too, matching the end of both SQL lists.
                cmdToExecute.Parameters.Add("@plucodes", SqlDbType.VarChar).Value = drRow.Item(FieldNameplucodes)
                ' Runs once and discards the affected-row count, as Insert does.
                cmdToExecute.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' Rethrown unchanged, as in Insert, so a thread abort is never wrapped in
            ' ApplicationException.
            Throw
        Catch ex As Exception
            ' The message begins "clsRalbetoDbThisOrder.Insert" for this method too. The text alone
            ' does not tell the two callers apart, but the inner exception and its stack trace do.
            Throw New System.ApplicationException("clsRalbetoDbThisOrder.Insert: Error inserting record to table ""ThisOrder"": " & ex.Message, ex)
        End Try
    End Sub

End Class
