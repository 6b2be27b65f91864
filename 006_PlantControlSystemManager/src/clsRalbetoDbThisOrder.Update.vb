' Writes quantities, comments and PLU codes into the ThisOrder table through three Update
' overloads. Each overload builds a parameterized UPDATE, opens its own SqlConnection from
' modGlobals.Connection.RalbetoConnectionString, runs the command once and closes it. The first
' overload takes every column as a separate argument and turns Nothing into DBNull. The second
' reads the same 37 columns from a row object through the class's FieldName constants, and the
' third builds its SET list from whatever SqlParameter objects it is given. None of the statements
' has a WHERE clause, so each call writes the same values into every row of the table. All three
' rethrow a thread abort unchanged and wrap any other failure in an ApplicationException; no state
' is kept between calls.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbThisOrder

#Region " Public Field Name Constants "

#End Region

#Region " Public Static Methods "

    ''' <summary>
    ''' Sets all 37 columns of ThisOrder from explicit arguments: nine item groups with a quantity,
    ''' a comment, a half quantity and a half comment each, plus the PLU codes. Every argument may
    ''' be Nothing, and a Nothing argument stores NULL in its column rather than leaving the column
    ''' as it was. To change only some columns, use the ParamArray overload instead.
    ''' </summary>
    Friend Shared Sub Update( _
        ByVal intbfqty As System.Nullable(Of Int32), ByVal strbfcomment As String, _
        ByVal intbfhalfqty As System.Nullable(Of Int32), ByVal strbfhalfcomment As String, _
        ByVal inttloinqty As System.Nullable(Of Int32), ByVal strtloincomment As String, _
        ByVal inttloinhalfqty As System.Nullable(Of Int32), ByVal strtloinhalfcomment As String, _
        ByVal intdsqty As System.Nullable(Of Int32), ByVal strdscomment As String, _
        ByVal intdshalfqty As System.Nullable(Of Int32), ByVal strdshalfcomment As String, _
        ByVal intwqty As System.Nullable(Of Int32), ByVal strwcomment As String, _
        ByVal intwhalfqty As System.Nullable(Of Int32), ByVal strwhalfcomment As String, _
        ByVal intsaqty As System.Nullable(Of Int32), ByVal strsacomment As String, _
        ByVal intsahalfqty As System.Nullable(Of Int32), ByVal strsahalfcomment As String, _
        ByVal intthfqty As System.Nullable(Of Int32), ByVal strthfcomment As String, _
        ByVal intthfhalfqty As System.Nullable(Of Int32), ByVal strthfhalfcomment As String, _
        ByVal intdicedqty As System.Nullable(Of Int32), ByVal strdicedcomment As String, _
        ByVal intdicedhalfqty As System.Nullable(Of Int32), ByVal strdicehalfcomment As String, _
        ByVal intbirdqty As System.Nullable(Of Int32), ByVal strbirdcomment As String, _
        ByVal intbirdhalfqty As System.Nullable(Of Int32), ByVal strbirdhalfcomment As String, _
        ByVal intbirdsqty As System.Nullable(Of Int32), ByVal strbirdscomment As String, _
        ByVal intbirdshalfqty As System.Nullable(Of Int32), ByVal strbirdshalfcomment As String, _
        ByVal strplucodes As String _
    )

        ' The whole body sits in one Try, so a failure to open the connection and a failure of the
        ' statement both reach the same wrapping handler.
        Try
            ' Each placeholder has the same name as its column, and the parameters added below
            ' must match these names one for one. Because there is no WHERE clause, the values are
            ' applied to every row currently in ThisOrder.
            Dim strQuery As String = _
                "UPDATE [ThisOrder] SET " & _
                  "[bfqty] = @bfqty, " & _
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

            ' A new connection is made for each call and disposed by Using even when an exception
            ' leaves the block early. No transaction is opened, so the UPDATE commits as soon as
            ' it runs.
            Using scnMain As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scnMain.Open()

                ' The command comes from the connection, so it is already bound to it and only
                ' needs its text and parameters.
                Using cmdToExecute As SqlCommand = scnMain.CreateCommand
                    cmdToExecute.CommandText = strQuery
                    ' A limit of 15 seconds is shorter than the SqlCommand default of 30; a
                    ' statement that runs longer raises a SqlException, which the handler below
                    ' wraps.
                    cmdToExecute.CommandTimeout = 15

                    ' Nullable integers are tested with Is Nothing. A value of HasValue = False
                    ' cannot be passed to SQL Server as it is, so it is swapped for DBNull.Value,
                    ' which stores NULL.
                    If intbfqty Is Nothing Then
                        cmdToExecute.Parameters.Add("@bfqty", SqlDbType.Int).Value = DBNull.Value
                    Else
                        ' Assigning a Nullable(Of Int32) that has a value to the Object-typed
                        ' Value boxes the plain Int32. For example, intbfqty = 12 sends the
                        ' integer 12.
                        cmdToExecute.Parameters.Add("@bfqty", SqlDbType.Int).Value = intbfqty
                    End If

                    ' For strings only Nothing becomes NULL; a zero-length string is sent as a
                    ' zero-length VarChar, so the two cases stay distinct in the table.
                    If strbfcomment Is Nothing Then
                        cmdToExecute.Parameters.Add("@bfcomment", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        ' No size is given for the VarChar parameter, so ADO.NET sizes it from the
                        ' length of the string each time.
                        cmdToExecute.Parameters.Add("@bfcomment", SqlDbType.VarChar).Value = strbfcomment
                    End If

                    ' The same pattern repeats for every remaining column: an integer quantity or
                    ' a VarChar comment, with Nothing mapped to DBNull.
                    If intbfhalfqty Is Nothing Then
                        cmdToExecute.Parameters.Add("@bfhalfqty", SqlDbType.Int).Value = DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@bfhalfqty", SqlDbType.Int).Value = intbfhalfqty
                    End If

                    If strbfhalfcomment Is Nothing Then
                        cmdToExecute.Parameters.Add("@bfhalfcomment", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@bfhalfcomment", SqlDbType.VarChar).Value = strbfhalfcomment
                    End If

                    If inttloinqty Is Nothing Then
                        cmdToExecute.Parameters.Add("@tloinqty", SqlDbType.Int).Value = DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@tloinqty", SqlDbType.Int).Value = inttloinqty
                    End If

                    If strtloincomment Is Nothing Then
                        cmdToExecute.Parameters.Add("@tloincomment", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@tloincomment", SqlDbType.VarChar).Value = strtloincomment
                    End If

                    If inttloinhalfqty Is Nothing Then
                        cmdToExecute.Parameters.Add("@tloinhalfqty", SqlDbType.Int).Value = DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@tloinhalfqty", SqlDbType.Int).Value = inttloinhalfqty
                    End If

                    If strtloinhalfcomment Is Nothing Then
                        cmdToExecute.Parameters.Add("@tloinhalfcomment", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@tloinhalfcomment", SqlDbType.VarChar).Value = strtloinhalfcomment
                    End If

                    If intdsqty Is Nothing Then
                        cmdToExecute.Parameters.Add("@dsqty", SqlDbType.Int).Value = DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@dsqty", SqlDbType.Int).Value = intdsqty
                    End If

                    If strdscomment Is Nothing Then
                        cmdToExecute.Parameters.Add("@dscomment", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@dscomment", SqlDbType.VarChar).Value = strdscomment
                    End If

                    If intdshalfqty Is Nothing Then
                        cmdToExecute.Parameters.Add("@dshalfqty", SqlDbType.Int).Value = DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@dshalfqty", SqlDbType.Int).Value = intdshalfqty
                    End If

                    If strdshalfcomment Is Nothing Then
                        cmdToExecute.Parameters.Add("@dshalfcomment", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@dshalfcomment", SqlDbType.VarChar).Value = strdshalfcomment
                    End If

                    If intwqty Is Nothing Then
                        cmdToExecute.Parameters.Add("@wqty", SqlDbType.Int).Value = DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@wqty", SqlDbType.Int).Value = intwqty
                    End If

                    If strwcomment Is Nothing Then
                        cmdToExecute.Parameters.Add("@wcomment", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@wcomment", SqlDbType.VarChar).Value = strwcomment
                    End If

                    If intwhalfqty Is Nothing Then
                        cmdToExecute.Parameters.Add("@whalfqty", SqlDbType.Int).Value = DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@whalfqty", SqlDbType.Int).Value = intwhalfqty
                    End If

                    If strwhalfcomment Is Nothing Then
                        cmdToExecute.Parameters.Add("@whalfcomment", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@whalfcomment", SqlDbType.VarChar).Value = strwhalfcomment
                    End If

                    If intsaqty Is Nothing Then
                        cmdToExecute.Parameters.Add("@saqty", SqlDbType.Int).Value = DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@saqty", SqlDbType.Int).Value = intsaqty
                    End If

                    If strsacomment Is Nothing Then
                        cmdToExecute.Parameters.Add("@sacomment", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@sacomment", SqlDbType.VarChar).Value = strsacomment
                    End If

                    If intsahalfqty Is Nothing Then
                        cmdToExecute.Parameters.Add("@sahalfqty", SqlDbType.Int).Value = DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@sahalfqty", SqlDbType.Int).Value = intsahalfqty
                    End If

                    If strsahalfcomment Is Nothing Then
                        cmdToExecute.Parameters.Add("@sahalfcomment", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@sahalfcomment", SqlDbType.VarChar).Value = strsahalfcomment
                    End If

                    If intthfqty Is Nothing Then
                        cmdToExecute.Parameters.Add("@thfqty", SqlDbType.Int).Value = DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@thfqty", SqlDbType.Int).Value = intthfqty
                    End If

                    If strthfcomment Is Nothing Then
                        cmdToExecute.Parameters.Add("@thfcomment", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@thfcomment", SqlDbType.VarChar).Value = strthfcomment
                    End If

                    If intthfhalfqty Is Nothing Then
                        cmdToExecute.Parameters.Add("@thfhalfqty", SqlDbType.Int).Value = DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@thfhalfqty", SqlDbType.Int).Value = intthfhalfqty
                    End If

                    If strthfhalfcomment Is Nothing Then
                        cmdToExecute.Parameters.Add("@thfhalfcomment", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@thfhalfcomment", SqlDbType.VarChar).Value = strthfhalfcomment
                    End If

                    If intdicedqty Is Nothing Then
                        cmdToExecute.Parameters.Add("@dicedqty", SqlDbType.Int).Value = DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@dicedqty", SqlDbType.Int).Value = intdicedqty
                    End If

                    If strdicedcomment Is Nothing Then
                        cmdToExecute.Parameters.Add("@dicedcomment", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@dicedcomment", SqlDbType.VarChar).Value = strdicedcomment
                    End If

                    If intdicedhalfqty Is Nothing Then
                        cmdToExecute.Parameters.Add("@dicedhalfqty", SqlDbType.Int).Value = DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@dicedhalfqty", SqlDbType.Int).Value = intdicedhalfqty
                    End If

                    ' The column and parameter are named dicehalfcomment while the quantity
                    ' columns use diced; the name must stay exactly as written to match the table.
                    If strdicehalfcomment Is Nothing Then
                        cmdToExecute.Parameters.Add("@dicehalfcomment", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@dicehalfcomment", SqlDbType.VarChar).Value = strdicehalfcomment
                    End If

                    If intbirdqty Is Nothing Then
                        cmdToExecute.Parameters.Add("@birdqty", SqlDbType.Int).Value = DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@birdqty", SqlDbType.Int).Value = intbirdqty
                    End If

                    If strbirdcomment Is Nothing Then
                        cmdToExecute.Parameters.Add("@birdcomment", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@birdcomment", SqlDbType.VarChar).Value = strbirdcomment
                    End If

                    If intbirdhalfqty Is Nothing Then
                        cmdToExecute.Parameters.Add("@birdhalfqty", SqlDbType.Int).Value = DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@birdhalfqty", SqlDbType.Int).Value = intbirdhalfqty
                    End If

                    If strbirdhalfcomment Is Nothing Then
                        cmdToExecute.Parameters.Add("@birdhalfcomment", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@birdhalfcomment", SqlDbType.VarChar).Value = strbirdhalfcomment
                    End If

                    If intbirdsqty Is Nothing Then
                        cmdToExecute.Parameters.Add("@birdsqty", SqlDbType.Int).Value = DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@birdsqty", SqlDbType.Int).Value = intbirdsqty
                    End If

                    If strbirdscomment Is Nothing Then
                        cmdToExecute.Parameters.Add("@birdscomment", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@birdscomment", SqlDbType.VarChar).Value = strbirdscomment
                    End If

                    If intbirdshalfqty Is Nothing Then
                        cmdToExecute.Parameters.Add("@birdshalfqty", SqlDbType.Int).Value = DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@birdshalfqty", SqlDbType.Int).Value = intbirdshalfqty
                    End If

                    If strbirdshalfcomment Is Nothing Then
                        cmdToExecute.Parameters.Add("@birdshalfcomment", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@birdshalfcomment", SqlDbType.VarChar).Value = strbirdshalfcomment
                    End If

                    ' The PLU codes travel as one VarChar value; this method does not parse or
                    ' check their format.
                    If strplucodes Is Nothing Then
                        cmdToExecute.Parameters.Add("@plucodes", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@plucodes", SqlDbType.VarChar).Value = strplucodes
                    End If


                    ' The row count returned by ExecuteNonQuery is discarded, so a table with no
                    ' rows leaves the call successful without writing anything.
                    cmdToExecute.ExecuteNonQuery()
                End Using

                ' Closing here returns the connection as soon as the command is done; if an
                ' exception skips this line, the enclosing Using still disposes the connection.
                scnMain.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' A bare Throw lets a ThreadAbortException pass up unwrapped, so thread abort handling
            ' higher up still sees its real type.
            Throw
        Catch ex As Exception
            ' Every other failure is rewrapped with the method name and table in front of the
            ' original text, and ex is kept as InnerException. For example, a timeout reads
            ' "clsRalbetoDbThisOrder.Update: Error updating record in table "ThisOrder": "
            ' followed by the SqlException message.
            Throw New ApplicationException( _
                "clsRalbetoDbThisOrder.Update: Error updating record in table ""ThisOrder"": " & ex.Message, _
                ex _
            )
        End Try
    End Sub

    ''' <summary>
    ''' Same statement as the argument overload, but each value comes from the row's indexer keyed
    ''' by the class's FieldName constants. No Nothing-to-DBNull mapping is done here, so whatever
    ''' the indexer returns goes straight into the parameter.
    ''' </summary>
    Friend Shared Sub Update(ByVal drRow As clsRalbetoDbThisOrder.clsRalbetoDrThisOrder)
        Try
            ' This text must stay in step with the argument overload above; a column added to one
            ' statement and not the other makes the two overloads write different sets of columns.
            Dim strQuery As String = _
                "UPDATE [ThisOrder] SET " & _
                  "[bfqty] = @bfqty, " & _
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

            ' Same connection lifetime as the first overload: one connection for each call,
            ' disposed by Using.
            Using scnMain As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scnMain.Open()

                Using cmdToExecute As SqlCommand = scnMain.CreateCommand
                    cmdToExecute.CommandText = strQuery
                    cmdToExecute.CommandTimeout = 15

                    ' The parameter types are still declared as Int and VarChar, so the value
                    ' taken from the row must be convertible to that type or the call fails when
                    ' it executes.
                    cmdToExecute.Parameters.Add("@bfqty", SqlDbType.Int).Value = drRow(FieldNamebfqty)
                    cmdToExecute.Parameters.Add("@bfcomment", SqlDbType.VarChar).Value = drRow(FieldNamebfcomment)
                    cmdToExecute.Parameters.Add("@bfhalfqty", SqlDbType.Int).Value = drRow(FieldNamebfhalfqty)
                    cmdToExecute.Parameters.Add("@bfhalfcomment", SqlDbType.VarChar).Value = drRow(FieldNamebfhalfcomment)
                    cmdToExecute.Parameters.Add("@tloinqty", SqlDbType.Int).Value = drRow(FieldNametloinqty)
                    cmdToExecute.Parameters.Add("@tloincomment", SqlDbType.VarChar).Value = drRow(FieldNametloincomment)
                    cmdToExecute.Parameters.Add("@tloinhalfqty", SqlDbType.Int).Value = drRow(FieldNametloinhalfqty)
                    cmdToExecute.Parameters.Add("@tloinhalfcomment", SqlDbType.VarChar).Value = drRow(FieldNametloinhalfcomment)
                    cmdToExecute.Parameters.Add("@dsqty", SqlDbType.Int).Value = drRow(FieldNamedsqty)
                    cmdToExecute.Parameters.Add("@dscomment", SqlDbType.VarChar).Value = drRow(FieldNamedscomment)
                    cmdToExecute.Parameters.Add("@dshalfqty", SqlDbType.Int).Value = drRow(FieldNamedshalfqty)
                    cmdToExecute.Parameters.Add("@dshalfcomment", SqlDbType.VarChar).Value = drRow(FieldNamedshalfcomment)
                    cmdToExecute.Parameters.Add("@wqty", SqlDbType.Int).Value = drRow(FieldNamewqty)
                    cmdToExecute.Parameters.Add("@wcomment", SqlDbType.VarChar).Value = drRow(FieldNamewcomment)
                    cmdToExecute.Parameters.Add("@whalfqty", SqlDbType.Int).Value = drRow(FieldNamewhalfqty)
                    cmdToExecute.Parameters.Add("@whalfcomment", SqlDbType.VarChar).Value = drRow(FieldNamewhalfcomment)
                    cmdToExecute.Parameters.Add("@saqty", SqlDbType.Int).Value = drRow(FieldNamesaqty)
                    cmdToExecute.Parameters.Add("@sacomment", SqlDbType.VarChar).Value = drRow(FieldNamesacomment)
                    cmdToExecute.Parameters.Add("@sahalfqty", SqlDbType.Int).Value = drRow(FieldNamesahalfqty)
                    cmdToExecute.Parameters.Add("@sahalfcomment", SqlDbType.VarChar).Value = drRow(FieldNamesahalfcomment)
                    cmdToExecute.Parameters.Add("@thfqty", SqlDbType.Int).Value = drRow(FieldNamethfqty)
                    cmdToExecute.Parameters.Add("@thfcomment", SqlDbType.VarChar).Value = drRow(FieldNamethfcomment)
                    cmdToExecute.Parameters.Add("@thfhalfqty", SqlDbType.Int).Value = drRow(FieldNamethfhalfqty)
                    cmdToExecute.Parameters.Add("@thfhalfcomment", SqlDbType.VarChar).Value = drRow(FieldNamethfhalfcomment)
                    cmdToExecute.Parameters.Add("@dicedqty", SqlDbType.Int).Value = drRow(FieldNamedicedqty)
                    cmdToExecute.Parameters.Add("@dicedcomment", SqlDbType.VarChar).Value = drRow(FieldNamedicedcomment)
                    cmdToExecute.Parameters.Add("@dicedhalfqty", SqlDbType.Int).Value = drRow(FieldNamedicedhalfqty)
                    ' The parameter name dicehalfcomment is paired with FieldNamedicehalfcomment;
                    ' a rename must change the statement text, this line and the constant
                    ' together.
                    cmdToExecute.Parameters.Add("@dicehalfcomment", SqlDbType.VarChar).Value = drRow(FieldNamedicehalfcomment)
                    cmdToExecute.Parameters.Add("@birdqty", SqlDbType.Int).Value = drRow(FieldNamebirdqty)
                    cmdToExecute.Parameters.Add("@birdcomment", SqlDbType.VarChar).Value = drRow(FieldNamebirdcomment)
                    cmdToExecute.Parameters.Add("@birdhalfqty", SqlDbType.Int).Value = drRow(FieldNamebirdhalfqty)
                    cmdToExecute.Parameters.Add("@birdhalfcomment", SqlDbType.VarChar).Value = drRow(FieldNamebirdhalfcomment)
                    cmdToExecute.Parameters.Add("@birdsqty", SqlDbType.Int).Value = drRow(FieldNamebirdsqty)
                    cmdToExecute.Parameters.Add("@birdscomment", SqlDbType.VarChar).Value = drRow(FieldNamebirdscomment)
                    cmdToExecute.Parameters.Add("@birdshalfqty", SqlDbType.Int).Value = drRow(FieldNamebirdshalfqty)
                    cmdToExecute.Parameters.Add("@birdshalfcomment", SqlDbType.VarChar).Value = drRow(FieldNamebirdshalfcomment)
                    ' The PLU codes are the last entry in the SET list, so this is the last
                    ' parameter; a missing parameter would make the statement fail, not skip the
                    ' column.
                    cmdToExecute.Parameters.Add("@plucodes", SqlDbType.VarChar).Value = drRow(FieldNameplucodes)


                    ' As in the first overload, the affected row count is not checked.
                    cmdToExecute.ExecuteNonQuery()
                End Using

                ' Early close as above; Using still covers the path where an exception is thrown.
                scnMain.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' A thread abort passes through unwrapped here too, so the three overloads behave the
            ' same for callers.
            Throw
        Catch ex As Exception
            ' The message prefix is the same in all three overloads, so callers cannot tell from
            ' the text which overload failed; the inner exception holds the original detail.
            Throw New ApplicationException( _
                "clsRalbetoDbThisOrder.Update: Error updating record in table ""ThisOrder"": " & ex.Message, _
                ex _
            )
        End Try
    End Sub

    Friend Shared Sub Update(ByVal ParamArray aspParams As SqlClient.SqlParameter())
        ' strQuery is assembled after the loop, so it is complete only when every parameter has
        ' passed the '@' check.
        Dim strQuery As String
        ' Collects one "[column] = @name" fragment for each parameter, in the order the caller
        ' passed them.
        Dim strParams As New List(Of String)

        Try
            ' With no arguments the loop does nothing and the SET list stays empty, which produces
            ' a statement SQL Server rejects; that error reaches the caller wrapped like any
            ' other.
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    ' This throw is inside the Try, so the general handler wraps it again. Callers
                    ' see the "clsRalbetoDbThisOrder.Update: Error updating record" prefix followed by
                    ' this message.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' TrimStart removes every leading '@' character, so "@bfqty" gives the column
                ' bfqty; the full parameter name, '@' included, stays on the right side so it
                ' matches the parameter added to the command. The name is placed between brackets
                ' without any other change, so it must be an exact column name of ThisOrder.
                strParams.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
            Next

            ' String.Join puts ", " only between fragments, so one parameter gives "SET [x] = @x"
            ' with no trailing comma. Passing the same name twice repeats the column in the SET
            ' list, which SQL Server rejects.
            strQuery = "UPDATE [ThisOrder] SET " & String.Join(", ", strParams.ToArray()) & ""

            ' Same connection pattern as the other overloads; the connection is opened only after
            ' the statement text has been built.
            Using scnMain As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scnMain.Open()

                Using cmdToExecute As SqlCommand = scnMain.CreateCommand
                    cmdToExecute.CommandText = strQuery
                    cmdToExecute.CommandTimeout = 15

                    ' The caller's own SqlParameter objects are attached to this command rather
                    ' than copied. A parameter that already belongs to another command's
                    ' collection cannot be added here, so the caller must supply parameters that
                    ' belong to no other command.
                    cmdToExecute.Parameters.AddRange(aspParams)

                    ' As in the other overloads, the row count is discarded.
                    cmdToExecute.ExecuteNonQuery()
                End Using

                ' Early close; Using still handles the exception path.
                scnMain.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' A thread abort is rethrown unwrapped, matching the other two overloads.
            Throw
        Catch ex As Exception
            ' Also catches the missing '@' exception thrown inside the loop, so that message
            ' reaches the caller behind the same prefix and with its original exception kept as
            ' InnerException.
            Throw New ApplicationException( _
                "clsRalbetoDbThisOrder.Update: Error updating record in table ""ThisOrder"": " & ex.Message, _
                ex _
            )
        End Try
    End Sub

#End Region

End Class
