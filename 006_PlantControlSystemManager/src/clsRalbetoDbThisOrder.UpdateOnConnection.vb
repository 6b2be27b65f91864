' Writes values into the ThisOrder table through three Shared Update overloads that all follow one
' pattern: build an UPDATE statement, bind each value as a SqlParameter, run it once on a
' connection the caller supplies, and wrap any failure in an ApplicationException. The first
' overload takes every column as a separate argument and turns Nothing or an empty Nullable into
' DBNull. The second copies the same columns from a clsRalbetoDrThisOrder row. The third writes
' only the columns named by the parameters it is given. None of the statements has a WHERE clause,
' so each call sets the chosen columns on every row the table holds, and the connection is neither
' opened nor closed here, so the caller must open it first and keeps ownership of it.
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbThisOrder


    ''' <summary>
    ''' Sets all 37 columns of ThisOrder from arguments. For each of nine product groups there are
    ''' four arguments: an Integer quantity, a String comment, a half quantity and a half comment.
    ''' The list ends with plucodes. A Nullable without a value, or a String that is Nothing, is
    ''' stored as SQL NULL. An empty string is not Nothing and is stored as an empty string, and a
    ''' quantity of 0 is stored as 0. The arguments are positional and many share a type, so
    ''' swapping two of them at a call site compiles without any warning.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, _
        ByVal intbfqty As System.Nullable(Of Integer), _
        ByVal strbfcomment As String, _
        ByVal intbfhalfqty As System.Nullable(Of Integer), _
        ByVal strbfhalfcomment As String, _
        ByVal inttloinqty As System.Nullable(Of Integer), _
        ByVal strtloincomment As String, _
        ByVal inttloinhalfqty As System.Nullable(Of Integer), _
        ByVal strtloinhalfcomment As String, _
        ByVal intdsqty As System.Nullable(Of Integer), _
        ByVal strdscomment As String, _
        ByVal intdshalfqty As System.Nullable(Of Integer), _
        ByVal strdshalfcomment As String, _
        ByVal intwqty As System.Nullable(Of Integer), _
        ByVal strwcomment As String, _
        ByVal intwhalfqty As System.Nullable(Of Integer), _
        ByVal strwhalfcomment As String, _
        ByVal intsaqty As System.Nullable(Of Integer), _
        ByVal strsacomment As String, _
        ByVal intsahalfqty As System.Nullable(Of Integer), _
        ByVal strsahalfcomment As String, _
        ByVal intthfqty As System.Nullable(Of Integer), _
        ByVal strthfcomment As String, _
        ByVal intthfhalfqty As System.Nullable(Of Integer), _
        ByVal strthfhalfcomment As String, _
        ByVal intdicedqty As System.Nullable(Of Integer), _
        ByVal strdicedcomment As String, _
        ByVal intdicedhalfqty As System.Nullable(Of Integer), _
        ByVal strdicehalfcomment As String, _
        ByVal intbirdqty As System.Nullable(Of Integer), _
        ByVal strbirdcomment As String, _
        ByVal intbirdhalfqty As System.Nullable(Of Integer), _
        ByVal strbirdhalfcomment As String, _
        ByVal intbirdsqty As System.Nullable(Of Integer), _
        ByVal strbirdscomment As String, _
        ByVal intbirdshalfqty As System.Nullable(Of Integer), _
        ByVal strbirdshalfcomment As String, _
        ByVal strplucodes As String)

        ' Every @name in this text must match a parameter added below. SqlClient binds by name, so
        ' the order of the Add calls does not matter, but a placeholder with no matching parameter
        ' makes the server reject the statement. One column is spelled dicehalfcomment, unlike
        ' dicedhalfqty, and its parameter follows the column spelling.
        Const strSqlStatement As String = _
            "UPDATE [ThisOrder] " & _
                "SET [bfqty] = @bfqty, " & _
                    "[bfcomment] = @bfcomment, " & _
                    "[bfhalfqty] = @bfhalfqty, " & _
                    "[bfhalfcomment] = @bfhalfcomment, " & _
                    "[tloinqty] = @tloinqty, " & _
                    "[tloincomment] = @tloincomment, " & _
                    "[tloinhalfqty] = @tloinhalfqty, " & _
                    "[tloinhalfcomment] = @tloinhalfcomment, " & _
                    "[dsqty] = @dsqty, " & _
                    "[dscomment] = @dscomment, " & _
                    "[dshalfqty] = @dshalfqty, " & _
                    "[dshalfcomment] = @dshalfcomment, " & _
                    "[wqty] = @wqty, " & _
                    "[wcomment] = @wcomment, " & _
                    "[whalfqty] = @whalfqty, " & _
                    "[whalfcomment] = @whalfcomment, " & _
                    "[saqty] = @saqty, " & _
                    "[sacomment] = @sacomment, " & _
                    "[sahalfqty] = @sahalfqty, " & _
                    "[sahalfcomment] = @sahalfcomment, " & _
                    "[thfqty] = @thfqty, " & _
                    "[thfcomment] = @thfcomment, " & _
                    "[thfhalfqty] = @thfhalfqty, " & _
                    "[thfhalfcomment] = @thfhalfcomment, " & _
                    "[dicedqty] = @dicedqty, " & _
                    "[dicedcomment] = @dicedcomment, " & _
                    "[dicedhalfqty] = @dicedhalfqty, " & _
                    "[dicehalfcomment] = @dicehalfcomment, " & _
                    "[birdqty] = @birdqty, " & _
                    "[birdcomment] = @birdcomment, " & _
                    "[birdhalfqty] = @birdhalfqty, " & _
                    "[birdhalfcomment] = @birdhalfcomment, " & _
                    "[birdsqty] = @birdsqty, " & _
                    "[birdscomment] = @birdscomment, " & _
                    "[birdshalfqty] = @birdshalfqty, " & _
                    "[birdshalfcomment] = @birdshalfcomment, " & _
                    "[plucodes] = @plucodes"

        ' The command setup and its execution both sit inside the Try, so any failure reaches the
        ' wrapping Catch below. This includes a closed connection, a timeout, or a server error.
        Try

            ' Using disposes only the command. The connection passed in stays open afterwards for
            ' the caller to reuse or close.
            Using scCmd As New SqlCommand(strSqlStatement, scConnection)
                ' Fifteen seconds instead of the SqlCommand default of 30. If a lock on ThisOrder
                ' is held longer than this, the call ends with a timeout exception, which the
                ' Catch wraps.
                scCmd.CommandTimeout = 15

                ' Each Nullable quantity is checked with HasValue so that a missing value becomes
                ' DBNull.Value. Assigning an empty Nullable straight to Value boxes to Nothing,
                ' and a parameter whose Value is Nothing is not sent, so the server reports it as
                ' not supplied.
                If Not intbfqty.HasValue Then
                    scCmd.Parameters.Add("@bfqty", SqlDbType.Int).Value = DBNull.Value
                Else
                    scCmd.Parameters.Add("@bfqty", SqlDbType.Int).Value = intbfqty
                End If
                ' Comments are tested only against Nothing. The VarChar parameter is given no
                ' Size, so SqlClient sizes each value from the string itself, and the column width
                ' is enforced only by the server.
                If strbfcomment Is Nothing Then
                    scCmd.Parameters.Add("@bfcomment", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCmd.Parameters.Add("@bfcomment", SqlDbType.VarChar).Value = strbfcomment
                End If
                If Not intbfhalfqty.HasValue Then
                    scCmd.Parameters.Add("@bfhalfqty", SqlDbType.Int).Value = DBNull.Value
                Else
                    scCmd.Parameters.Add("@bfhalfqty", SqlDbType.Int).Value = intbfhalfqty
                End If
                If strbfhalfcomment Is Nothing Then
                    scCmd.Parameters.Add("@bfhalfcomment", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCmd.Parameters.Add("@bfhalfcomment", SqlDbType.VarChar).Value = strbfhalfcomment
                End If
                If Not inttloinqty.HasValue Then
                    scCmd.Parameters.Add("@tloinqty", SqlDbType.Int).Value = DBNull.Value
                Else
                    scCmd.Parameters.Add("@tloinqty", SqlDbType.Int).Value = inttloinqty
                End If
                If strtloincomment Is Nothing Then
                    scCmd.Parameters.Add("@tloincomment", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCmd.Parameters.Add("@tloincomment", SqlDbType.VarChar).Value = strtloincomment
                End If
                If Not inttloinhalfqty.HasValue Then
                    scCmd.Parameters.Add("@tloinhalfqty", SqlDbType.Int).Value = DBNull.Value
                Else
                    scCmd.Parameters.Add("@tloinhalfqty", SqlDbType.Int).Value = inttloinhalfqty
                End If
                If strtloinhalfcomment Is Nothing Then
                    scCmd.Parameters.Add("@tloinhalfcomment", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCmd.Parameters.Add("@tloinhalfcomment", SqlDbType.VarChar).Value = strtloinhalfcomment
                End If
                If Not intdsqty.HasValue Then
                    scCmd.Parameters.Add("@dsqty", SqlDbType.Int).Value = DBNull.Value
                Else
                    scCmd.Parameters.Add("@dsqty", SqlDbType.Int).Value = intdsqty
                End If
                If strdscomment Is Nothing Then
                    scCmd.Parameters.Add("@dscomment", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCmd.Parameters.Add("@dscomment", SqlDbType.VarChar).Value = strdscomment
                End If
                If Not intdshalfqty.HasValue Then
                    scCmd.Parameters.Add("@dshalfqty", SqlDbType.Int).Value = DBNull.Value
                Else
                    scCmd.Parameters.Add("@dshalfqty", SqlDbType.Int).Value = intdshalfqty
                End If
                If strdshalfcomment Is Nothing Then
                    scCmd.Parameters.Add("@dshalfcomment", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCmd.Parameters.Add("@dshalfcomment", SqlDbType.VarChar).Value = strdshalfcomment
                End If
                If Not intwqty.HasValue Then
                    scCmd.Parameters.Add("@wqty", SqlDbType.Int).Value = DBNull.Value
                Else
                    scCmd.Parameters.Add("@wqty", SqlDbType.Int).Value = intwqty
                End If
                If strwcomment Is Nothing Then
                    scCmd.Parameters.Add("@wcomment", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCmd.Parameters.Add("@wcomment", SqlDbType.VarChar).Value = strwcomment
                End If
                If Not intwhalfqty.HasValue Then
                    scCmd.Parameters.Add("@whalfqty", SqlDbType.Int).Value = DBNull.Value
                Else
                    scCmd.Parameters.Add("@whalfqty", SqlDbType.Int).Value = intwhalfqty
                End If
                If strwhalfcomment Is Nothing Then
                    scCmd.Parameters.Add("@whalfcomment", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCmd.Parameters.Add("@whalfcomment", SqlDbType.VarChar).Value = strwhalfcomment
                End If
                If Not intsaqty.HasValue Then
                    scCmd.Parameters.Add("@saqty", SqlDbType.Int).Value = DBNull.Value
                Else
                    scCmd.Parameters.Add("@saqty", SqlDbType.Int).Value = intsaqty
                End If
                If strsacomment Is Nothing Then
                    scCmd.Parameters.Add("@sacomment", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCmd.Parameters.Add("@sacomment", SqlDbType.VarChar).Value = strsacomment
                End If
                If Not intsahalfqty.HasValue Then
                    scCmd.Parameters.Add("@sahalfqty", SqlDbType.Int).Value = DBNull.Value
                Else
                    scCmd.Parameters.Add("@sahalfqty", SqlDbType.Int).Value = intsahalfqty
                End If
                If strsahalfcomment Is Nothing Then
                    scCmd.Parameters.Add("@sahalfcomment", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCmd.Parameters.Add("@sahalfcomment", SqlDbType.VarChar).Value = strsahalfcomment
                End If
                If Not intthfqty.HasValue Then
                    scCmd.Parameters.Add("@thfqty", SqlDbType.Int).Value = DBNull.Value
                Else
                    scCmd.Parameters.Add("@thfqty", SqlDbType.Int).Value = intthfqty
                End If
                If strthfcomment Is Nothing Then
                    scCmd.Parameters.Add("@thfcomment", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCmd.Parameters.Add("@thfcomment", SqlDbType.VarChar).Value = strthfcomment
                End If
                If Not intthfhalfqty.HasValue Then
                    scCmd.Parameters.Add("@thfhalfqty", SqlDbType.Int).Value = DBNull.Value
                Else
                    scCmd.Parameters.Add("@thfhalfqty", SqlDbType.Int).Value = intthfhalfqty
                End If
                If strthfhalfcomment Is Nothing Then
                    scCmd.Parameters.Add("@thfhalfcomment", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCmd.Parameters.Add("@thfhalfcomment", SqlDbType.VarChar).Value = strthfhalfcomment
                End If
                If Not intdicedqty.HasValue Then
                    scCmd.Parameters.Add("@dicedqty", SqlDbType.Int).Value = DBNull.Value
                Else
                    scCmd.Parameters.Add("@dicedqty", SqlDbType.Int).Value = intdicedqty
                End If
                If strdicedcomment Is Nothing Then
                    scCmd.Parameters.Add("@dicedcomment", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCmd.Parameters.Add("@dicedcomment", SqlDbType.VarChar).Value = strdicedcomment
                End If
                If Not intdicedhalfqty.HasValue Then
                    scCmd.Parameters.Add("@dicedhalfqty", SqlDbType.Int).Value = DBNull.Value
                Else
                    scCmd.Parameters.Add("@dicedhalfqty", SqlDbType.Int).Value = intdicedhalfqty
                End If
                If strdicehalfcomment Is Nothing Then
                    scCmd.Parameters.Add("@dicehalfcomment", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCmd.Parameters.Add("@dicehalfcomment", SqlDbType.VarChar).Value = strdicehalfcomment
                End If
                If Not intbirdqty.HasValue Then
                    scCmd.Parameters.Add("@birdqty", SqlDbType.Int).Value = DBNull.Value
                Else
                    scCmd.Parameters.Add("@birdqty", SqlDbType.Int).Value = intbirdqty
                End If
                If strbirdcomment Is Nothing Then
                    scCmd.Parameters.Add("@birdcomment", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCmd.Parameters.Add("@birdcomment", SqlDbType.VarChar).Value = strbirdcomment
                End If
                If Not intbirdhalfqty.HasValue Then
                    scCmd.Parameters.Add("@birdhalfqty", SqlDbType.Int).Value = DBNull.Value
                Else
                    scCmd.Parameters.Add("@birdhalfqty", SqlDbType.Int).Value = intbirdhalfqty
                End If
                If strbirdhalfcomment Is Nothing Then
                    scCmd.Parameters.Add("@birdhalfcomment", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCmd.Parameters.Add("@birdhalfcomment", SqlDbType.VarChar).Value = strbirdhalfcomment
                End If
                If Not intbirdsqty.HasValue Then
                    scCmd.Parameters.Add("@birdsqty", SqlDbType.Int).Value = DBNull.Value
                Else
                    scCmd.Parameters.Add("@birdsqty", SqlDbType.Int).Value = intbirdsqty
                End If
                If strbirdscomment Is Nothing Then
                    scCmd.Parameters.Add("@birdscomment", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCmd.Parameters.Add("@birdscomment", SqlDbType.VarChar).Value = strbirdscomment
                End If
                If Not intbirdshalfqty.HasValue Then
                    scCmd.Parameters.Add("@birdshalfqty", SqlDbType.Int).Value = DBNull.Value
                Else
                    scCmd.Parameters.Add("@birdshalfqty", SqlDbType.Int).Value = intbirdshalfqty
                End If
                If strbirdshalfcomment Is Nothing Then
                    scCmd.Parameters.Add("@birdshalfcomment", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCmd.Parameters.Add("@birdshalfcomment", SqlDbType.VarChar).Value = strbirdshalfcomment
                End If
                ' plucodes is the only column outside the quantity and comment groups. It follows
                ' the same rule: Nothing becomes DBNull, and any other string is written as given.
                If strplucodes Is Nothing Then
                    scCmd.Parameters.Add("@plucodes", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCmd.Parameters.Add("@plucodes", SqlDbType.VarChar).Value = strplucodes
                End If



                ' The row count returned by ExecuteNonQuery is discarded. An empty table therefore
                ' gives the same silent success as one with many rows.
                scCmd.ExecuteNonQuery()

            End Using

        Catch eThreadAbort As Threading.ThreadAbortException
            ' A thread abort is rethrown unchanged so that it is not reported as a database error
            ' by the general Catch below. The runtime would raise it again at the end of this
            ' Catch anyway.
            Throw
        Catch e As Exception
            ' Every other exception, whether it comes from SqlClient or from building the
            ' parameters, becomes an ApplicationException. Its message names the method and the
            ' table, then appends the original message, and the original exception stays reachable
            ' through InnerException. A caller that catches SqlException directly will not see one
            ' come out of this method.
            Throw New ApplicationException("clsRalbetoDbThisOrder.Update: Error updating record in table ""ThisOrder"": " & e.Message, e)
        End Try

    End Sub

    ''' <summary>
    ''' Writes the same 37 columns as the overload above, but takes each value from the given row by
    ''' its FieldName constant. Values go to the parameters exactly as the row returns them, without
    ''' the HasValue and Nothing checks used above. An empty field therefore reaches the server as
    ''' SQL NULL only if Item yields DBNull for it.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal drRow As clsRalbetoDrThisOrder)
        ' The statement text is identical to the one in the first overload. A column added or
        ' renamed in one must also be changed in the other, and in both parameter lists.
        Const strSqlStatement As String = _
            "UPDATE [ThisOrder] " & _
                "SET [bfqty] = @bfqty, " & _
                    "[bfcomment] = @bfcomment, " & _
                    "[bfhalfqty] = @bfhalfqty, " & _
                    "[bfhalfcomment] = @bfhalfcomment, " & _
                    "[tloinqty] = @tloinqty, " & _
                    "[tloincomment] = @tloincomment, " & _
                    "[tloinhalfqty] = @tloinhalfqty, " & _
                    "[tloinhalfcomment] = @tloinhalfcomment, " & _
                    "[dsqty] = @dsqty, " & _
                    "[dscomment] = @dscomment, " & _
                    "[dshalfqty] = @dshalfqty, " & _
                    "[dshalfcomment] = @dshalfcomment, " & _
                    "[wqty] = @wqty, " & _
                    "[wcomment] = @wcomment, " & _
                    "[whalfqty] = @whalfqty, " & _
                    "[whalfcomment] = @whalfcomment, " & _
                    "[saqty] = @saqty, " & _
                    "[sacomment] = @sacomment, " & _
                    "[sahalfqty] = @sahalfqty, " & _
                    "[sahalfcomment] = @sahalfcomment, " & _
                    "[thfqty] = @thfqty, " & _
                    "[thfcomment] = @thfcomment, " & _
                    "[thfhalfqty] = @thfhalfqty, " & _
                    "[thfhalfcomment] = @thfhalfcomment, " & _
                    "[dicedqty] = @dicedqty, " & _
                    "[dicedcomment] = @dicedcomment, " & _
                    "[dicedhalfqty] = @dicedhalfqty, " & _
                    "[dicehalfcomment] = @dicehalfcomment, " & _
                    "[birdqty] = @birdqty, " & _
                    "[birdcomment] = @birdcomment, " & _
                    "[birdhalfqty] = @birdhalfqty, " & _
                    "[birdhalfcomment] = @birdhalfcomment, " & _
                    "[birdsqty] = @birdsqty, " & _
                    "[birdscomment] = @birdscomment, " & _
                    "[birdshalfqty] = @birdshalfqty, " & _
                    "[birdshalfcomment] = @birdshalfcomment, " & _
                    "[plucodes] = @plucodes"

        Try
            Using scCmd As New SqlCommand(strSqlStatement, scConnection)
                scCmd.CommandTimeout = 15
                ' The SqlDbType set here controls how each value is sent. If the row holds
                ' something that cannot convert to Int, such as non-numeric text, the conversion
                ' fails when the command runs, and the Catch below wraps that failure.
                scCmd.Parameters.Add("@bfqty", SqlDbType.Int).Value = drRow.Item(FieldNamebfqty)
                scCmd.Parameters.Add("@bfcomment", SqlDbType.VarChar).Value = drRow.Item(FieldNamebfcomment)
                scCmd.Parameters.Add("@bfhalfqty", SqlDbType.Int).Value = drRow.Item(FieldNamebfhalfqty)
                scCmd.Parameters.Add("@bfhalfcomment", SqlDbType.VarChar).Value = drRow.Item(FieldNamebfhalfcomment)
                scCmd.Parameters.Add("@tloinqty", SqlDbType.Int).Value = drRow.Item(FieldNametloinqty)
                scCmd.Parameters.Add("@tloincomment", SqlDbType.VarChar).Value = drRow.Item(FieldNametloincomment)
                scCmd.Parameters.Add("@tloinhalfqty", SqlDbType.Int).Value = drRow.Item(FieldNametloinhalfqty)
                scCmd.Parameters.Add("@tloinhalfcomment", SqlDbType.VarChar).Value = drRow.Item(FieldNametloinhalfcomment)
                scCmd.Parameters.Add("@dsqty", SqlDbType.Int).Value = drRow.Item(FieldNamedsqty)
                scCmd.Parameters.Add("@dscomment", SqlDbType.VarChar).Value = drRow.Item(FieldNamedscomment)
                scCmd.Parameters.Add("@dshalfqty", SqlDbType.Int).Value = drRow.Item(FieldNamedshalfqty)
                scCmd.Parameters.Add("@dshalfcomment", SqlDbType.VarChar).Value = drRow.Item(FieldNamedshalfcomment)
                scCmd.Parameters.Add("@wqty", SqlDbType.Int).Value = drRow.Item(FieldNamewqty)
                scCmd.Parameters.Add("@wcomment", SqlDbType.VarChar).Value = drRow.Item(FieldNamewcomment)
                scCmd.Parameters.Add("@whalfqty", SqlDbType.Int).Value = drRow.Item(FieldNamewhalfqty)
                scCmd.Parameters.Add("@whalfcomment", SqlDbType.VarChar).Value = drRow.Item(FieldNamewhalfcomment)
                scCmd.Parameters.Add("@saqty", SqlDbType.Int).Value = drRow.Item(FieldNamesaqty)
                scCmd.Parameters.Add("@sacomment", SqlDbType.VarChar).Value = drRow.Item(FieldNamesacomment)
                scCmd.Parameters.Add("@sahalfqty", SqlDbType.Int).Value = drRow.Item(FieldNamesahalfqty)
                scCmd.Parameters.Add("@sahalfcomment", SqlDbType.VarChar).Value = drRow.Item(FieldNamesahalfcomment)
                scCmd.Parameters.Add("@thfqty", SqlDbType.Int).Value = drRow.Item(FieldNamethfqty)
                scCmd.Parameters.Add("@thfcomment", SqlDbType.VarChar).Value = drRow.Item(FieldNamethfcomment)
                scCmd.Parameters.Add("@thfhalfqty", SqlDbType.Int).Value = drRow.Item(FieldNamethfhalfqty)
                scCmd.Parameters.Add("@thfhalfcomment", SqlDbType.VarChar).Value = drRow.Item(FieldNamethfhalfcomment)
                scCmd.Parameters.Add("@dicedqty", SqlDbType.Int).Value = drRow.Item(FieldNamedicedqty)
                scCmd.Parameters.Add("@dicedcomment", SqlDbType.VarChar).Value = drRow.Item(FieldNamedicedcomment)
                scCmd.Parameters.Add("@dicedhalfqty", SqlDbType.Int).Value = drRow.Item(FieldNamedicedhalfqty)
                ' The field constant, the parameter and the column all use the dicehalfcomment
                ' spelling here. Any rename must keep all three in step with the SET clause.
                scCmd.Parameters.Add("@dicehalfcomment", SqlDbType.VarChar).Value = drRow.Item(FieldNamedicehalfcomment)
                scCmd.Parameters.Add("@birdqty", SqlDbType.Int).Value = drRow.Item(FieldNamebirdqty)
                scCmd.Parameters.Add("@birdcomment", SqlDbType.VarChar).Value = drRow.Item(FieldNamebirdcomment)
                scCmd.Parameters.Add("@birdhalfqty", SqlDbType.Int).Value = drRow.Item(FieldNamebirdhalfqty)
                scCmd.Parameters.Add("@birdhalfcomment", SqlDbType.VarChar).Value = drRow.Item(FieldNamebirdhalfcomment)
                scCmd.Parameters.Add("@birdsqty", SqlDbType.Int).Value = drRow.Item(FieldNamebirdsqty)
                scCmd.Parameters.Add("@birdscomment", SqlDbType.VarChar).Value = drRow.Item(FieldNamebirdscomment)
                scCmd.Parameters.Add("@birdshalfqty", SqlDbType.Int).Value = drRow.Item(FieldNamebirdshalfqty)
                scCmd.Parameters.Add("@birdshalfcomment", SqlDbType.VarChar).Value = drRow.Item(FieldNamebirdshalfcomment)
                scCmd.Parameters.Add("@plucodes", SqlDbType.VarChar).Value = drRow.Item(FieldNameplucodes)

                ' The command is given no Transaction. SqlClient therefore refuses to run it while
                ' a local transaction started with BeginTransaction is pending on this connection,
                ' and the same holds for the other two overloads.
                scCmd.ExecuteNonQuery()
            End Using
        Catch eThreadAbort As Threading.ThreadAbortException
            ' As in the first overload, a thread abort passes through unwrapped.
            Throw
        Catch e As Exception
            ' The message prefix is the same in all three overloads, so the text alone does not
            ' show which overload failed. The stack trace of the InnerException does show it.
            Throw New ApplicationException("clsRalbetoDbThisOrder.Update: Error updating record in table ""ThisOrder"": " & e.Message, e)
        End Try
    End Sub

    ''' <summary>
    ''' Updates only the columns the caller names, one column per parameter, using each parameter
    ''' name without its leading @ as the column name. Column names come from the caller rather than
    ''' from a fixed list. A name that is not a column of ThisOrder is reported by the server only
    ''' when the statement runs. Each parameter keeps the type, size and value the caller gave it,
    ''' and DBNull is needed to write NULL.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        ' Collects one "[column] = @name" fragment per parameter, in the order the parameters were
        ' passed.
        Dim strChangeStatements As New List(Of String)
        Dim strSqlStatement As String

        Try

            For Each scParam As SqlParameter In aspParams
                ' A name without a leading @ is refused before any SQL is built. The exception is
                ' thrown inside the Try, so the Catch below wraps it again, and the final message
                ' holds the method prefix followed by this text.
                If Not scParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & scParam.ParameterName)
                Else
                    ' TrimStart removes the leading @ to form the bracketed column name, while the
                    ' full name stays as the placeholder. For example, @bfqty produces [bfqty] =
                    ' @bfqty.
                    strChangeStatements.Add("[" & scParam.ParameterName.TrimStart("@"c) & "] = " & scParam.ParameterName)
                End If
            Next

            ' For example, passing @wqty and @wcomment yields UPDATE [ThisOrder] SET [wqty] =
            ' @wqty, [wcomment] = @wcomment. With no parameters at all, the text ends at SET with
            ' nothing after it. The server rejects that as a syntax error, which is then wrapped
            ' like any other failure.
            strSqlStatement = "UPDATE [ThisOrder] SET " & String.Join(", ", strChangeStatements.ToArray) & ""

            ' As above, only the command is disposed, and the caller's connection stays open.
            Using scCmd As New SqlCommand(strSqlStatement, scConnection)
                scCmd.CommandTimeout = 15
                ' AddRange puts the caller's own SqlParameter objects into this command. SqlClient
                ' lets a SqlParameter belong to only one parameter collection, and disposing the
                ' command does not remove them. Reusing the same objects in another command
                ' therefore fails with an ArgumentException.
                scCmd.Parameters.AddRange(aspParams)

                ' The affected-row count is ignored here too. Every row of ThisOrder receives the
                ' listed values, and the columns not named keep their current contents.
                scCmd.ExecuteNonQuery()
            End Using

        Catch eThreadAbort As Threading.ThreadAbortException
            ' A thread abort passes through unwrapped, matching the other two overloads.
            Throw
        Catch e As Exception
            ' This also wraps the missing-@ exception thrown above. That message ends up nested
            ' after the method prefix, and the earlier ApplicationException becomes the
            ' InnerException.
            Throw New ApplicationException("clsRalbetoDbThisOrder.Update: Error updating record in table ""ThisOrder"": " & e.Message, e)
        End Try
    End Sub

End Class
