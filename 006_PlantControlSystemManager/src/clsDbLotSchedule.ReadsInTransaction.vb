' Builds SELECT statements over the sixteen columns of the LotSchedule table and loads the result
' into a new clsDtLotSchedule or a new clsDsLotSchedule, optionally inside a caller's transaction.
' A filter comes either from one Long ID bound to @fldLotScheduleID or from caller SqlParameters.
' For those parameters, each name with '@' trimmed becomes a bracketed column, and the clauses are
' joined with AND; the Like variants use LIKE for String values and = for anything else. Sort
' variants append ORDER BY after any WHERE, using OrderByTerm. Each method rethrows
' ThreadAbortException unchanged and wraps other failures in an ApplicationException that keeps
' the original as InnerException.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbLotSchedule
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    '''     Retrieves rows from the LotSchedule table corresponding to the 
    '''     designated keys into a new datatable.  If no field in the database 
    '''     matches the parameter name (minus leading "@"), it will not be retrieved.
    '''     If a String value is provided, the "fld LIKE @fld" format will be used.
    '''     Otherwise, it will create a "fld = @fld" clause for the 
    '''     corresponding value (minus leading "@").
    ''' </summary>
    ''' <param name="scConnection">An open connection to the database to query 
    '''     upon.</param>
    ''' <param name="stTransaction">[May be Nothing] An active 
    '''     transaction object on the passed connection.</param>
    ''' <param name="aspParams">An array of parameters representing the fields 
    '''     whose data will be returned.  Only "AND" conditions are assumed.</param>
    ''' <returns>A new datatable containing all records matched and with all 
    '''     columns for each record.</returns>
    ''' -----------------------------------------------------------------------------
    Friend Shared Function GetDataTableLike( _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ParamArray ByVal aspParams() As SqlParameter) _
            As clsDbLotSchedule.clsDtLotSchedule

        ' The build-and-fill sequence runs inside one Try. The ApplicationException raised for a
        ' parameter name without '@' therefore reaches the general Catch below and is wrapped
        ' again, so callers see the outer message with the '@' message as its InnerException.
        Try
            Dim strSQL As String
            Dim aspSupplied As New List(Of String)

            ' Start the basic strSQL statement.
            strSQL = "SELECT [fldLotScheduleID], [fldLotScheduleDeliveryDate], " & _
                     "[fldLotScheduleKillDate], [fldLotScheduleBoneDate], " & _
                     "[fldLotScheduleClosed], [fldProducerID], [fldAgentID], " & _
                     "[fldProcessorID], [fldLotScheduleNote], [fldLotScheduleCount], " & _
                     "[fldLotScheduleMalePrice], [fldLotScheduleFemalePrice], " & _
                     "[fldLotScheduleBone], [fldLotScheduleOver], [fldSpecieCode], " & _
                     "[fldGradeFedCode] " & _
                     "FROM [LotSchedule]"
            ' Add "WHERE" parameters for each parameter passed in.
            For Each spCheck As SqlParameter In aspParams
                ' The same ParameterName is written into the SQL text as the placeholder, so the
                ' '@' is required. Without it, a name such as "fldAgentID" would produce
                ' "[fldAgentID] = fldAgentID", which compares the column with itself instead of
                ' with the bound value.
                If Not spCheck.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                            "Parameter name missing leading '@'. " & _
                            "Parameter: " & spCheck.ParameterName)
                End If
                ' LIKE is chosen only when the value's runtime type is String. Nothing, DBNull,
                ' numbers and dates all take the "=" branch. For example, @fldLotScheduleNote =
                ' "late%" gives "[fldLotScheduleNote] LIKE @fldLotScheduleNote", while @fldAgentID
                ' = 7 gives "[fldAgentID] = @fldAgentID".
                If TypeOf spCheck.Value Is String Then
                    ' Trim strips '@' from both ends of the name, so "@fldProducerID" becomes the
                    ' column name "fldProducerID". The untrimmed name stays on the right-hand side
                    ' as the placeholder that AddRange binds further down.
                    aspSupplied.Add("[" & spCheck.ParameterName.Trim(New Char() {"@"}) & _
                                    "] LIKE " & spCheck.ParameterName)
                Else
                    aspSupplied.Add("[" & spCheck.ParameterName.Trim(New Char() {"@"}) & _
                                    "] = " & spCheck.ParameterName)
                End If
            Next

            ' With an empty aspParams the list stays empty and no WHERE is written, so the query
            ' returns every row of LotSchedule.
            If aspSupplied.Count > 0 Then
                ' The leading space is needed because the base text ends at "[LotSchedule]" with
                ' no trailing space. Clauses keep the order of aspParams; two parameters give, for
                ' example, "FROM [LotSchedule] WHERE [fldProducerID] = @fldProducerID AND
                ' [fldLotScheduleNote] LIKE @fldLotScheduleNote".
                strSQL &= " WHERE " & Join(aspSupplied.ToArray, " AND ")
            End If

            ' Passing stTransaction enlists the command in it. SqlClient refuses to execute if
            ' that transaction belongs to another connection, or if the connection has a pending
            ' transaction and stTransaction is Nothing. Callers already inside a transaction must
            ' therefore pass it here.
            Using sqlComm As New SqlCommand(strSQL, scConnection, stTransaction)
                ' The timeout is in seconds; 30 equals the SqlCommand default.
                sqlComm.CommandTimeout = 30

                ' The parameters bound here are the same objects whose names were written into the
                ' WHERE text, so each placeholder finds its value. If a name appears twice in
                ' aspParams, it produces two clauses joined by AND.
                sqlComm.Parameters.AddRange(aspParams)

                ' The adapter is given only a select command, so it can fill but holds no insert,
                ' update or delete commands.
                Using sqlAdapt As New SqlDataAdapter(sqlComm)
                    Dim dt As New clsDtLotSchedule
                    ' Fill runs the query and loads every returned row into dt. If scConnection is
                    ' closed, Fill opens it and closes it again after loading.
                    sqlAdapt.Fill(dt)

                    ' Returning from inside both Using blocks still disposes the adapter and the
                    ' command; dt keeps the loaded rows and remains usable afterwards.
                    Return dt
                End Using ' sqlAdapt
            End Using ' sqlComm

        Catch thrdEx As System.Threading.ThreadAbortException
            ' This Catch must stay ahead of the general one. Otherwise the Exception handler would
            ' catch the thread abort and wrap it in an ApplicationException.
            Throw
        Catch ex As Exception
            ' All four methods here that return clsDtLotSchedule use this same prefix text. The
            ' stack trace and InnerException, not the prefix, show which one failed.
            Throw New ApplicationException("clsDbLotSchedule.GetDataTable: Error retrieving " & _
                                           "data from table ""LotSchedule"": " & _
                                           ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Uses the same WHERE building as GetDataTableLike and then appends ORDER BY from
    ''' OrderByTerm(strOrderBy). As in every Sort variant, strOrderBy is the first argument so that
    ''' the ParamArray can stay last, as Visual Basic requires.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort( _
            ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal ParamArray aspParams() As SqlParameter) _
            As clsDbLotSchedule.clsDtLotSchedule

        ' Any failure while building or running the statement is caught at the end and rethrown
        ' with the shared clsDtLotSchedule prefix text.
        Try
            Dim strSQL As String
            Dim aspSupplied As New List(Of String)

            ' Start the basic strSQL statement.
            strSQL = "SELECT [fldLotScheduleID], [fldLotScheduleDeliveryDate], " & _
                     "[fldLotScheduleKillDate], [fldLotScheduleBoneDate], " & _
                     "[fldLotScheduleClosed], [fldProducerID], [fldAgentID], " & _
                     "[fldProcessorID], [fldLotScheduleNote], [fldLotScheduleCount], " & _
                     "[fldLotScheduleMalePrice], [fldLotScheduleFemalePrice], " & _
                     "[fldLotScheduleBone], [fldLotScheduleOver], [fldSpecieCode], " & _
                     "[fldGradeFedCode] " & _
                     "FROM [LotSchedule]"
            ' Add "WHERE" parameters for each parameter passed in.
            For Each spCheck As SqlParameter In aspParams
                ' Parameters are checked one at a time in order. Earlier parameters may already
                ' have produced clauses, but the throw abandons the statement before anything is
                ' sent to the database.
                If Not spCheck.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                            "Parameter name missing leading '@'. " & _
                            "Parameter: " & spCheck.ParameterName)
                End If
                ' A String value is used as a LIKE pattern. For example, "A%" for @fldSpecieCode
                ' matches any code starting with A, while a value with no % or _ matches only
                ' equal text under the column's collation.
                If TypeOf spCheck.Value Is String Then
                    aspSupplied.Add("[" & spCheck.ParameterName.Trim(New Char() {"@"}) & _
                                    "] LIKE " & spCheck.ParameterName)
                Else
                    aspSupplied.Add("[" & spCheck.ParameterName.Trim(New Char() {"@"}) & _
                                    "] = " & spCheck.ParameterName)
                End If
            Next

            If aspSupplied.Count > 0 Then
                strSQL &= " WHERE " & Join(aspSupplied.ToArray, " AND ")
            End If
            ' ORDER BY has to follow the WHERE clause, so it is added only once the filter is
            ' complete. strOrderBy is inserted unchanged because column names cannot be passed as
            ' parameters.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' By this point strSQL ends with the ORDER BY text, which is part of the command text
            ' itself; only the aspParams values are bound as parameters.
            Using sqlComm As New SqlCommand(strSQL, scConnection, stTransaction)
                sqlComm.CommandTimeout = 30

                ' Binding happens after the text is complete, and the ORDER BY portion needs no
                ' parameter of its own.
                sqlComm.Parameters.AddRange(aspParams)

                Using sqlAdapt As New SqlDataAdapter(sqlComm)
                    Dim dt As New clsDtLotSchedule
                    ' Fill appends the rows to dt in the order the server returns them, so the
                    ' ORDER BY carries through to the row order of the table.
                    sqlAdapt.Fill(dt)

                    Return dt
                End Using ' sqlAdapt
            End Using ' sqlComm

        Catch thrdEx As System.Threading.ThreadAbortException
            ' A bare Throw keeps the original stack trace of the abort.
            Throw
        Catch ex As Exception
            ' ex.Message is appended to the text. For example, a parameter name that matches no
            ' column arrives as "...from table "LotSchedule": Invalid column name 'fldX'." rather
            ' than being ignored.
            Throw New ApplicationException("clsDbLotSchedule.GetDataTable: Error retrieving " & _
                                           "data from table ""LotSchedule"": " & _
                                           ex.Message, ex)
        End Try
    End Function

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    '''     Retrieves rows from the LotSchedule table 
    '''     using the parameters passed in as filter
    ''' </summary>
    ''' <param name="scConnection">[Required] An open connection to the database</param>
    ''' <param name="stTransaction">[May be Nothing] An active 
    '''     transaction object on the passed connection.</param>
    ''' <param name="lngfldLotScheduleID">[Required] The lngfldLotScheduleID to filter with</param>
    ''' <returns>A new datatable containing all records matched and with all 
    '''     columns for each record.</returns>
    Friend Shared Function GetDataTable( _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal lngfldLotScheduleID As Long) _
            As clsDbLotSchedule.clsDtLotSchedule

        ' Both parts of the statement are constants, and the only variable input travels as the
        ' @fldLotScheduleID parameter.
        Try
            Const strSELECT_FROM As String = _
                     "SELECT [fldLotScheduleID], [fldLotScheduleDeliveryDate], " & _
                     "[fldLotScheduleKillDate], [fldLotScheduleBoneDate], " & _
                     "[fldLotScheduleClosed], [fldProducerID], [fldAgentID], " & _
                     "[fldProcessorID], [fldLotScheduleNote], [fldLotScheduleCount], " & _
                     "[fldLotScheduleMalePrice], [fldLotScheduleFemalePrice], " & _
                     "[fldLotScheduleBone], [fldLotScheduleOver], [fldSpecieCode], " & _
                     "[fldGradeFedCode] " & _
                     "FROM [LotSchedule]"
            ' This placeholder must match the name passed to AddWithValue below exactly, including
            ' the '@'.
            Const strWHERE As String = " WHERE [fldLotScheduleID] = @fldLotScheduleID"

            Using sqlComm As New SqlCommand(strSELECT_FROM & strWHERE, scConnection, stTransaction)
                sqlComm.CommandTimeout = 30

                ' AddWithValue infers SqlDbType.BigInt from the Long, so an ID of 42 is sent as
                ' bigint 42 without any type being set explicitly.
                sqlComm.Parameters.AddWithValue("@fldLotScheduleID", lngfldLotScheduleID)

                Using sqlAdapt As New SqlDataAdapter(sqlComm)
                    Dim dt As New clsDtLotSchedule
                    ' When no row has this ID, Fill leaves dt empty and raises no error, so
                    ' callers must check the row count themselves.
                    sqlAdapt.Fill(dt)

                    Return dt
                End Using ' sqlAdapt
            End Using ' sqlComm

        Catch thrdEx As System.Threading.ThreadAbortException
            ' Rethrown unchanged so that a thread abort is not turned into an ApplicationException
            ' by the Catch below.
            Throw
        Catch ex As Exception
            ' The original exception is kept as InnerException, so SqlException details such as
            ' Number remain reachable through it.
            Throw New ApplicationException("clsDbLotSchedule.GetDataTable: Error retrieving " & _
                                           "data from table ""LotSchedule"": " & _
                                           ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Performs the same single-ID lookup as GetDataTable, with ORDER BY from
    ''' OrderByTerm(strOrderBy) appended after the fixed WHERE clause.
    ''' </summary>
    Friend Shared Function GetDataTableSort( _
            ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal lngfldLotScheduleID As Long) _
            As clsDbLotSchedule.clsDtLotSchedule

        ' Only the ORDER BY text varies between calls; the SELECT and WHERE parts are compile-time
        ' constants.
        Try
            Const strSELECT_FROM As String = _
                     "SELECT [fldLotScheduleID], [fldLotScheduleDeliveryDate], " & _
                     "[fldLotScheduleKillDate], [fldLotScheduleBoneDate], " & _
                     "[fldLotScheduleClosed], [fldProducerID], [fldAgentID], " & _
                     "[fldProcessorID], [fldLotScheduleNote], [fldLotScheduleCount], " & _
                     "[fldLotScheduleMalePrice], [fldLotScheduleFemalePrice], " & _
                     "[fldLotScheduleBone], [fldLotScheduleOver], [fldSpecieCode], " & _
                     "[fldGradeFedCode] " & _
                     "FROM [LotSchedule]"
            ' The WHERE clause has to come before the ORDER BY that is concatenated onto it in the
            ' command below.
            Const strWHERE As String = " WHERE [fldLotScheduleID] = @fldLotScheduleID"

            ' ORDER BY is placed after the WHERE clause.
            Using sqlComm As New SqlCommand(strSELECT_FROM & strWHERE & _
                                            " ORDER BY " & OrderByTerm(strOrderBy), scConnection, stTransaction)
                sqlComm.CommandTimeout = 30

                ' This is the only bound value; the sort term is already part of the command text.
                sqlComm.Parameters.AddWithValue("@fldLotScheduleID", lngfldLotScheduleID)

                Using sqlAdapt As New SqlDataAdapter(sqlComm)
                    Dim dt As New clsDtLotSchedule
                    ' The rows land in the new clsDtLotSchedule in the order produced by the ORDER
                    ' BY.
                    sqlAdapt.Fill(dt)

                    Return dt
                End Using ' sqlAdapt
            End Using ' sqlComm

        Catch thrdEx As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Shares its prefix text with the other three methods that return clsDtLotSchedule.
            Throw New ApplicationException("clsDbLotSchedule.GetDataTable: Error retrieving " & _
                                           "data from table ""LotSchedule"": " & _
                                           ex.Message, ex)
        End Try
    End Function

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    '''     Retrieves all rows from the LotSchedule table into a new DataSet
    ''' </summary>
    ''' <param name="scConnection">[Required] An open connection to the database</param>
    ''' <param name="stTransaction">[May be Nothing] An active 
    '''     transaction object on the passed connection.</param>
    ''' <returns>New DataSet containing all records in the LotSchedule table.</returns>
    Friend Shared Function GetDataSet( _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction) _
            As clsDsLotSchedule

        ' With no WHERE clause, this reads every row of LotSchedule into memory in one Fill.
        Try
            Const strSELECT_FROM As String = _
                     "SELECT [fldLotScheduleID], [fldLotScheduleDeliveryDate], " & _
                     "[fldLotScheduleKillDate], [fldLotScheduleBoneDate], " & _
                     "[fldLotScheduleClosed], [fldProducerID], [fldAgentID], " & _
                     "[fldProcessorID], [fldLotScheduleNote], [fldLotScheduleCount], " & _
                     "[fldLotScheduleMalePrice], [fldLotScheduleFemalePrice], " & _
                     "[fldLotScheduleBone], [fldLotScheduleOver], [fldSpecieCode], " & _
                     "[fldGradeFedCode] " & _
                     "FROM [LotSchedule]"

            ' No parameters are added, because the text contains no placeholders.
            Using sqlComm As New SqlCommand(strSELECT_FROM, scConnection, stTransaction)
                sqlComm.CommandTimeout = 30

                Using sqlAdapt As New SqlDataAdapter(sqlComm)
                    Dim ds As New clsDsLotSchedule
                    ' Fill with a table name loads rows into the dataset table called
                    ' "LotSchedule". It creates that table if the dataset has none by that name
                    ' and adds rows if one exists. Code reading ds.Tables("LotSchedule") depends
                    ' on this name.
                    sqlAdapt.Fill(ds, "LotSchedule")

                    Return ds
                End Using ' sqlAdapt
            End Using ' sqlComm

        Catch thrdEx As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Each of the seven methods that return clsDsLotSchedule and are not named GetRecord
            ' uses this prefix.
            Throw New ApplicationException("clsDbLotSchedule.GetDataSet: Error retrieving " & _
                                           "data from table ""LotSchedule"": " & _
                                           ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Reads every row unfiltered, sorted by the term from OrderByTerm(strOrderBy). With no WHERE,
    ''' the ORDER BY follows FROM directly.
    ''' </summary>
    Friend Shared Function GetDataSetSort( _
            ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction) _
            As clsDsLotSchedule

        Try
            Const strSELECT_FROM As String = _
                     "SELECT [fldLotScheduleID], [fldLotScheduleDeliveryDate], " & _
                     "[fldLotScheduleKillDate], [fldLotScheduleBoneDate], " & _
                     "[fldLotScheduleClosed], [fldProducerID], [fldAgentID], " & _
                     "[fldProcessorID], [fldLotScheduleNote], [fldLotScheduleCount], " & _
                     "[fldLotScheduleMalePrice], [fldLotScheduleFemalePrice], " & _
                     "[fldLotScheduleBone], [fldLotScheduleOver], [fldSpecieCode], " & _
                     "[fldGradeFedCode] " & _
                     "FROM [LotSchedule]"

            ' The ORDER BY text is joined at run time, so the full command text is not a constant
            ' the way strSELECT_FROM is.
            Using sqlComm As New SqlCommand(strSELECT_FROM & _
                                            " ORDER BY " & OrderByTerm(strOrderBy), scConnection, stTransaction)
                sqlComm.CommandTimeout = 30

                Using sqlAdapt As New SqlDataAdapter(sqlComm)
                    Dim ds As New clsDsLotSchedule
                    ' The sorted rows are added to the "LotSchedule" table of the new dataset in
                    ' server order.
                    sqlAdapt.Fill(ds, "LotSchedule")

                    Return ds
                End Using ' sqlAdapt
            End Using ' sqlComm

        Catch thrdEx As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' The failure text and the original exception are kept together, as in the other
            ' dataset readers.
            Throw New ApplicationException("clsDbLotSchedule.GetDataSet: Error retrieving " & _
                                           "data from table ""LotSchedule"": " & _
                                           ex.Message, ex)
        End Try
    End Function

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    '''     Retrieves all rows from the LotSchedule table corresponding to the 
    '''     designated keys into a new DataSet.  If no field in the database 
    '''     matches the parameter name (minus leading "@"), it will not be retrieved.
    '''     A "fld = @fld" clause is created for each value
    '''     (minus leading "@").
    ''' </summary>
    ''' <param name="scConnection">[Required] An open connection to the database</param>
    ''' <param name="stTransaction">[May be Nothing] An active 
    '''     transaction object on the passed connection.</param>
    ''' <param name="aspParams">An array of parameters representing the fields 
    '''     whose data will be returned.  Only "AND" and "=" conditions 
    '''     are assumed.</param>
    ''' <returns>A new DataSet containing all LotSchedule records matched.</returns>
    Friend Shared Function GetDataSet( _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal ParamArray aspParams() As SqlParameter) _
            As clsDsLotSchedule

        ' The signature matches GetDataSet with a Long, but a ParamArray of SqlParameter selects
        ' this overload.
        Try
            Dim strSQL As String
            Dim aspSupplied As New List(Of String)

            ' Start the basic strSQL statement.
            strSQL = "SELECT [fldLotScheduleID], [fldLotScheduleDeliveryDate], " & _
                     "[fldLotScheduleKillDate], [fldLotScheduleBoneDate], " & _
                     "[fldLotScheduleClosed], [fldProducerID], [fldAgentID], " & _
                     "[fldProcessorID], [fldLotScheduleNote], [fldLotScheduleCount], " & _
                     "[fldLotScheduleMalePrice], [fldLotScheduleFemalePrice], " & _
                     "[fldLotScheduleBone], [fldLotScheduleOver], [fldSpecieCode], " & _
                     "[fldGradeFedCode] " & _
                     "FROM [LotSchedule]"
            ' Add "WHERE" parameters for each parameter passed in.
            For Each spCheck As SqlParameter In aspParams
                ' The name check is the only validation performed; the value and type of each
                ' parameter are passed through unchanged.
                If Not spCheck.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                            "Parameter name missing leading '@'. " & _
                            "Parameter: " & spCheck.ParameterName)
                End If
                ' Unlike the Like variants, every parameter here becomes an equality test whatever
                ' its type. A String value "late%" matches only text equal to "late%", with '%'
                ' taken literally.
                aspSupplied.Add("[" & spCheck.ParameterName.Trim(New Char() {"@"}) & _
                                "] = " & spCheck.ParameterName)
            Next

            If aspSupplied.Count > 0 Then
                strSQL &= " WHERE " & Join(aspSupplied.ToArray, " AND ")
            End If

            Using sqlComm As New SqlCommand(strSQL, scConnection, stTransaction)
                sqlComm.CommandTimeout = 30

                ' Binding follows the text build, so each "= @name" placeholder written above has
                ' its value attached before Fill runs.
                sqlComm.Parameters.AddRange(aspParams)

                Using sqlAdapt As New SqlDataAdapter(sqlComm)
                    Dim ds As New clsDsLotSchedule
                    ' Zero matches still produce a dataset; only its "LotSchedule" table holds no
                    ' rows.
                    sqlAdapt.Fill(ds, "LotSchedule")

                    Return ds
                End Using ' sqlAdapt
            End Using ' sqlComm

        Catch thrdEx As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbLotSchedule.GetDataSet: Error retrieving " & _
                                           "data from table ""LotSchedule"": " & _
                                           ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Applies the equality filter of GetDataSet with parameters, plus ORDER BY. With no
    ''' parameters, the statement is "... FROM [LotSchedule] ORDER BY " followed by the result of
    ''' OrderByTerm.
    ''' </summary>
    Friend Shared Function GetDataSetSort( _
            ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal ParamArray aspParams() As SqlParameter) _
            As clsDsLotSchedule

        Try
            Dim strSQL As String
            Dim aspSupplied As New List(Of String)

            ' Start the basic strSQL statement.
            strSQL = "SELECT [fldLotScheduleID], [fldLotScheduleDeliveryDate], " & _
                     "[fldLotScheduleKillDate], [fldLotScheduleBoneDate], " & _
                     "[fldLotScheduleClosed], [fldProducerID], [fldAgentID], " & _
                     "[fldProcessorID], [fldLotScheduleNote], [fldLotScheduleCount], " & _
                     "[fldLotScheduleMalePrice], [fldLotScheduleFemalePrice], " & _
                     "[fldLotScheduleBone], [fldLotScheduleOver], [fldSpecieCode], " & _
                     "[fldGradeFedCode] " & _
                     "FROM [LotSchedule]"
            ' Add "WHERE" parameters for each parameter passed in.
            For Each spCheck As SqlParameter In aspParams
                If Not spCheck.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                            "Parameter name missing leading '@'. " & _
                            "Parameter: " & spCheck.ParameterName)
                End If
                aspSupplied.Add("[" & spCheck.ParameterName.Trim(New Char() {"@"}) & _
                                "] = " & spCheck.ParameterName)
            Next

            If aspSupplied.Count > 0 Then
                strSQL &= " WHERE " & Join(aspSupplied.ToArray, " AND ")
            End If
            ' Appended whether or not a WHERE was added, so the sort applies both to filtered and
            ' to unfiltered reads.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using sqlComm As New SqlCommand(strSQL, scConnection, stTransaction)
                sqlComm.CommandTimeout = 30

                ' The bound values cover only the WHERE placeholders; nothing in the ORDER BY is
                ' bound.
                sqlComm.Parameters.AddRange(aspParams)

                Using sqlAdapt As New SqlDataAdapter(sqlComm)
                    Dim ds As New clsDsLotSchedule
                    sqlAdapt.Fill(ds, "LotSchedule")

                    Return ds
                End Using ' sqlAdapt
            End Using ' sqlComm

        Catch thrdEx As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbLotSchedule.GetDataSet: Error retrieving " & _
                                           "data from table ""LotSchedule"": " & _
                                           ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Dataset counterpart of GetDataTableLike. String values get LIKE and other values get =, and
    ''' the rows go into the dataset's "LotSchedule" table instead of a standalone clsDtLotSchedule.
    ''' </summary>
    Friend Shared Function GetDataSetLike( _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal ParamArray aspParams() As SqlParameter) _
            As clsDsLotSchedule

        Try
            Dim strSQL As String
            Dim aspSupplied As New List(Of String)

            ' Start the basic strSQL statement.
            strSQL = "SELECT [fldLotScheduleID], [fldLotScheduleDeliveryDate], " & _
                     "[fldLotScheduleKillDate], [fldLotScheduleBoneDate], " & _
                     "[fldLotScheduleClosed], [fldProducerID], [fldAgentID], " & _
                     "[fldProcessorID], [fldLotScheduleNote], [fldLotScheduleCount], " & _
                     "[fldLotScheduleMalePrice], [fldLotScheduleFemalePrice], " & _
                     "[fldLotScheduleBone], [fldLotScheduleOver], [fldSpecieCode], " & _
                     "[fldGradeFedCode] " & _
                     "FROM [LotSchedule]"
            ' Add "WHERE" parameters for each parameter passed in.
            For Each spCheck As SqlParameter In aspParams
                If Not spCheck.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                            "Parameter name missing leading '@'. " & _
                            "Parameter: " & spCheck.ParameterName)
                End If
                ' A numeric value passed as text, such as "7" for @fldAgentID, is a String and
                ' therefore produces a LIKE clause rather than "=".
                If TypeOf spCheck.Value Is String Then
                    aspSupplied.Add("[" & spCheck.ParameterName.Trim(New Char() {"@"}) & _
                                    "] LIKE " & spCheck.ParameterName)
                Else
                    aspSupplied.Add("[" & spCheck.ParameterName.Trim(New Char() {"@"}) & _
                                    "] = " & spCheck.ParameterName)
                End If
            Next

            If aspSupplied.Count > 0 Then
                ' Mixed clauses join freely, for example "[fldSpecieCode] LIKE @fldSpecieCode AND
                ' [fldAgentID] = @fldAgentID".
                strSQL &= " WHERE " & Join(aspSupplied.ToArray, " AND ")
            End If

            Using sqlComm As New SqlCommand(strSQL, scConnection, stTransaction)
                sqlComm.CommandTimeout = 30

                sqlComm.Parameters.AddRange(aspParams)

                Using sqlAdapt As New SqlDataAdapter(sqlComm)
                    Dim ds As New clsDsLotSchedule
                    ' The dataset starts empty, so the table it ends with holds only the rows from
                    ' this query.
                    sqlAdapt.Fill(ds, "LotSchedule")

                    Return ds
                End Using ' sqlAdapt
            End Using ' sqlComm

        Catch thrdEx As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbLotSchedule.GetDataSet: Error retrieving " & _
                                           "data from table ""LotSchedule"": " & _
                                           ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Combines the LIKE-or-equals filter of GetDataSetLike with an ORDER BY taken from
    ''' OrderByTerm(strOrderBy).
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort( _
            ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal ParamArray aspParams() As SqlParameter) _
            As clsDsLotSchedule

        Try
            Dim strSQL As String
            Dim aspSupplied As New List(Of String)

            ' Start the basic strSQL statement.
            strSQL = "SELECT [fldLotScheduleID], [fldLotScheduleDeliveryDate], " & _
                     "[fldLotScheduleKillDate], [fldLotScheduleBoneDate], " & _
                     "[fldLotScheduleClosed], [fldProducerID], [fldAgentID], " & _
                     "[fldProcessorID], [fldLotScheduleNote], [fldLotScheduleCount], " & _
                     "[fldLotScheduleMalePrice], [fldLotScheduleFemalePrice], " & _
                     "[fldLotScheduleBone], [fldLotScheduleOver], [fldSpecieCode], " & _
                     "[fldGradeFedCode] " & _
                     "FROM [LotSchedule]"
            ' Add "WHERE" parameters for each parameter passed in.
            For Each spCheck As SqlParameter In aspParams
                If Not spCheck.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                            "Parameter name missing leading '@'. " & _
                            "Parameter: " & spCheck.ParameterName)
                End If
                ' This is the same per-value choice as in GetDataSetLike, so the two methods
                ' select the same rows and differ only in their order.
                If TypeOf spCheck.Value Is String Then
                    aspSupplied.Add("[" & spCheck.ParameterName.Trim(New Char() {"@"}) & _
                                    "] LIKE " & spCheck.ParameterName)
                Else
                    aspSupplied.Add("[" & spCheck.ParameterName.Trim(New Char() {"@"}) & _
                                    "] = " & spCheck.ParameterName)
                End If
            Next

            If aspSupplied.Count > 0 Then
                strSQL &= " WHERE " & Join(aspSupplied.ToArray, " AND ")
            End If
            ' ORDER BY follows the WHERE clause, and an empty strOrderBy leaves the rows
            ' unsorted.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using sqlComm As New SqlCommand(strSQL, scConnection, stTransaction)
                sqlComm.CommandTimeout = 30

                ' Parameters are added after the ORDER BY is in place; the order of these two
                ' steps does not affect binding, because binding is by name.
                sqlComm.Parameters.AddRange(aspParams)

                Using sqlAdapt As New SqlDataAdapter(sqlComm)
                    Dim ds As New clsDsLotSchedule
                    ' Rows enter the "LotSchedule" table in sorted order, so iterating its Rows
                    ' collection follows the ORDER BY.
                    sqlAdapt.Fill(ds, "LotSchedule")

                    Return ds
                End Using ' sqlAdapt
            End Using ' sqlComm

        Catch thrdEx As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbLotSchedule.GetDataSet: Error retrieving " & _
                                           "data from table ""LotSchedule"": " & _
                                           ex.Message, ex)
        End Try
    End Function

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    '''     Retrieves rows from the LotSchedule table
    '''     using the parameters passed in as filter
    ''' </summary>
    ''' <param name="scConnection">[Required] An open connection to the database</param>
    ''' <param name="stTransaction">[May be Nothing] An active 
    '''     transaction object on the passed connection.</param>
    ''' <param name="lngfldLotScheduleID">[Required] The lngfldLotScheduleID to filter with</param>
    ''' <returns>New DataSet containing the single desired record in the 
    '''     LotSchedule table.</returns>
    Friend Shared Function GetDataSet( _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal lngfldLotScheduleID As Long) _
            As clsDsLotSchedule

        ' Same constant SELECT and WHERE as GetDataTable, but the rows go into the "LotSchedule"
        ' table of a new clsDsLotSchedule.
        Try
            Const strSELECT_FROM As String = _
                     "SELECT [fldLotScheduleID], [fldLotScheduleDeliveryDate], " & _
                     "[fldLotScheduleKillDate], [fldLotScheduleBoneDate], " & _
                     "[fldLotScheduleClosed], [fldProducerID], [fldAgentID], " & _
                     "[fldProcessorID], [fldLotScheduleNote], [fldLotScheduleCount], " & _
                     "[fldLotScheduleMalePrice], [fldLotScheduleFemalePrice], " & _
                     "[fldLotScheduleBone], [fldLotScheduleOver], [fldSpecieCode], " & _
                     "[fldGradeFedCode] " & _
                     "FROM [LotSchedule]"
            Const strWHERE As String = " WHERE [fldLotScheduleID] = @fldLotScheduleID"

            Using sqlComm As New SqlCommand(strSELECT_FROM & strWHERE, scConnection, stTransaction)
                sqlComm.CommandTimeout = 30

                ' The Long is sent as bigint. If no row carries the ID, the returned dataset's
                ' table is empty rather than missing.
                sqlComm.Parameters.AddWithValue("@fldLotScheduleID", lngfldLotScheduleID)

                Using sqlAdapt As New SqlDataAdapter(sqlComm)
                    Dim ds As New clsDsLotSchedule
                    ' Fill creates the "LotSchedule" table in the new dataset if the dataset has
                    ' none by that name.
                    sqlAdapt.Fill(ds, "LotSchedule")

                    Return ds
                End Using 'sqlAdapt
            End Using 'sqlComm

        Catch thrdEx As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbLotSchedule.GetDataSet: Error retrieving " & _
                                           "data from table ""LotSchedule"": " & _
                                           ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Runs the same statement and Fill as GetDataSet with a Long ID; only the prefix of the
    ''' wrapping exception message differs. Switching callers between the two does not change the
    ''' rows returned.
    ''' </summary>
    Friend Shared Function GetRecord( _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal lngfldLotScheduleID As Long) _
            As clsDsLotSchedule

        Try
            Const strSELECT_FROM As String = _
                     "SELECT [fldLotScheduleID], [fldLotScheduleDeliveryDate], " & _
                     "[fldLotScheduleKillDate], [fldLotScheduleBoneDate], " & _
                     "[fldLotScheduleClosed], [fldProducerID], [fldAgentID], " & _
                     "[fldProcessorID], [fldLotScheduleNote], [fldLotScheduleCount], " & _
                     "[fldLotScheduleMalePrice], [fldLotScheduleFemalePrice], " & _
                     "[fldLotScheduleBone], [fldLotScheduleOver], [fldSpecieCode], " & _
                     "[fldGradeFedCode] " & _
                     "FROM [LotSchedule]"
            Const strWHERE As String = " WHERE [fldLotScheduleID] = @fldLotScheduleID"

            Using sqlComm As New SqlCommand(strSELECT_FROM & strWHERE, scConnection, stTransaction)
                sqlComm.CommandTimeout = 30

                ' Bound under the same name as the placeholder in strWHERE.
                sqlComm.Parameters.AddWithValue("@fldLotScheduleID", lngfldLotScheduleID)

                Using sqlAdapt As New SqlDataAdapter(sqlComm)
                    Dim ds As New clsDsLotSchedule
                    ' Every row matching the ID is loaded, not only the first.
                    sqlAdapt.Fill(ds, "LotSchedule")

                    Return ds
                End Using 'sqlAdapt
            End Using 'sqlComm

        Catch thrdEx As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' The GetRecord prefix is shared only with the parameter-list GetRecord overload
            ' below.
            Throw New ApplicationException("clsDbLotSchedule.GetRecord: Error retrieving " & _
                                           "data from table ""LotSchedule"": " & _
                                           ex.Message, ex)
        End Try
    End Function

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    '''     Retrieves all rows from the LotSchedule table corresponding to the 
    '''     designated keys into a new DataSet.  If no field in the database 
    '''     matches the parameter name (minus leading "@"), it will not be retrieved.
    '''     A "fld = @fld" clause is created for each value
    '''     (minus leading "@").
    ''' </summary>
    ''' <param name="scConnection">[Required] An open connection to the database</param>
    ''' <param name="stTransaction">[May be Nothing] An active 
    '''     transaction object on the passed connection.</param>
    ''' <param name="aspParams">An array of parameters representing the fields 
    '''     whose data will be returned.  Only "AND" and "=" conditions 
    '''     are assumed.</param>
    ''' <returns>A new DataSet containing all LotSchedule records matched.</returns>
    Friend Shared Function GetRecord( _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal ParamArray aspParams() As SqlParameter) _
            As clsDsLotSchedule

        ' Performs the same equality-only WHERE construction and Fill as GetDataSet with a
        ' ParamArray, differing only in its message prefix. Every matching row is loaded, however
        ' many there are.
        Try
            Dim strSQL As String
            Dim aspSupplied As New List(Of String)

            ' Start the basic strSQL statement.
            strSQL = "SELECT [fldLotScheduleID], [fldLotScheduleDeliveryDate], " & _
                     "[fldLotScheduleKillDate], [fldLotScheduleBoneDate], " & _
                     "[fldLotScheduleClosed], [fldProducerID], [fldAgentID], " & _
                     "[fldProcessorID], [fldLotScheduleNote], [fldLotScheduleCount], " & _
                     "[fldLotScheduleMalePrice], [fldLotScheduleFemalePrice], " & _
                     "[fldLotScheduleBone], [fldLotScheduleOver], [fldSpecieCode], " & _
                     "[fldGradeFedCode] " & _
                     "FROM [LotSchedule]"
            ' Add "WHERE" parameters for each parameter passed in.
            For Each spCheck As SqlParameter In aspParams
                ' A missing '@' is reported through the Catch below, wrapped under the GetRecord
                ' prefix.
                If Not spCheck.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                            "Parameter name missing leading '@'. " & _
                            "Parameter: " & spCheck.ParameterName)
                End If
                ' Each parameter becomes "[name] = @name" whatever the type of its value; no LIKE
                ' clause is ever produced here.
                aspSupplied.Add("[" & spCheck.ParameterName.Trim(New Char() {"@"}) & _
                                "] = " & spCheck.ParameterName)
            Next

            ' With no parameters, the statement has no WHERE and returns the whole table.
            If aspSupplied.Count > 0 Then
                strSQL &= " WHERE " & Join(aspSupplied.ToArray, " AND ")
            End If

            Using sqlComm As New SqlCommand(strSQL, scConnection, stTransaction)
                sqlComm.CommandTimeout = 30

                ' The parameters are bound to this command under the same names written into the
                ' WHERE text above.
                sqlComm.Parameters.AddRange(aspParams)

                Using sqlAdapt As New SqlDataAdapter(sqlComm)
                    Dim ds As New clsDsLotSchedule
                    ' Rows go into the dataset table named "LotSchedule", as with every dataset
                    ' reader in this class.
                    sqlAdapt.Fill(ds, "LotSchedule")

                    Return ds
                End Using ' sqlAdapt
            End Using ' sqlComm

        Catch thrdEx As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Wraps the failure with the GetRecord prefix and keeps ex as InnerException for the
            ' underlying SQL error.
            Throw New ApplicationException("clsDbLotSchedule.GetRecord: Error retrieving " & _
                                           "data from table ""LotSchedule"": " & _
                                           ex.Message, ex)
        End Try
    End Function

End Class
