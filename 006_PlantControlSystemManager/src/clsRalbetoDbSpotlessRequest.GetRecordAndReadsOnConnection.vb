Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsRalbetoDbSpotlessRequest

#Region "Methods (14) "

#Region "Friend Methods (13) "

        Friend Shared Function GetRecordLike(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsSpotlessRequest

            ' Declared without a value and assigned only inside the innermost Using block, just
            ' before Fill, so a data set exists only once the query is about to run.
            Dim dsData As clsRalbetoDsSpotlessRequest
            Dim strSelectCmd As String
            ' Holds one condition string per parameter, in the caller's order, so the WHERE text
            ' lists its conditions in the same order as aspParams.
            Dim aryDbParams As New List(Of String)

            Try
                ' The column list is fixed, so the result holds these seventeen columns in this
                ' order whatever filters are given. No ORDER BY is added, so row order is whatever
                ' the server returns.
                strSelectCmd = "SELECT " & _
                    "[SpotlessRequestID], " & _
                    "[RequestType], " & _
                    "[RequestDate], " & _
                    "[RequestOrderID], " & _
                    "[RequestTotal], " & _
                    "[ShipToName], " & _
                    "[ShipToDeliverTo], " & _
                    "[ShipToStreet], " & _
                    "[ShipToCity], " & _
                    "[ShipToState], " & _
                    "[ShipToPostalCode], " & _
                    "[ShipToCountry], " & _
                    "[BillToName], " & _
                    "[PaymentTerm], " & _
                    "[CompanyCode], " & _
                    "[SpotlessOrderID], " & _
                    "[Created] " & _
                    "FROM [SpotlessRequest]"
                ' parameter
                For Each param As SqlParameter In aspParams
                    ' The name is used verbatim as the placeholder in the SQL text, so it must
                    ' carry the leading '@' for the attached parameter to bind. Trim then strips
                    ' '@' from both ends to get the column name.
                    If Not param.ParameterName.StartsWith("@") Then
                        ' This throw sits inside the Try, so Catch ex As Exception wraps it a
                        ' second time: the caller gets an ApplicationException whose
                        ' InnerException carries this message. No command has been built yet, so
                        ' nothing reaches the server.
                        Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & param.ParameterName)
                    End If
                    ' Only the runtime type of Value picks the operator, not SqlDbType.
                    ' DBNull.Value and Nothing are not String and fall through to "=". Under SQL
                    ' Server's default ANSI_NULLS setting, that comparison selects no rows.
                    If TypeOf param.Value Is String Then
                        aryDbParams.Add("[" & param.ParameterName.Trim("@"c) & "] LIKE " & param.ParameterName)
                    Else
                        ' Numbers, dates, Guids and any other non-String values get an exact
                        ' comparison. The value itself still travels only as a parameter, never as
                        ' SQL text.
                        aryDbParams.Add("[" & param.ParameterName.Trim("@"c) & "] = " & param.ParameterName)
                    End If
                Next
                If aryDbParams.Count > 0 Then
                    ' Conditions are joined with AND, so every filter must hold. An empty
                    ' ParamArray adds no WHERE and returns every row of the table.
                    strSelectCmd &= " WHERE " & Join(aryDbParams.ToArray, " AND ")
                End If

                ' Only this method opens its own connection from Connection.RalbetoConnectionString.
                ' Every other method runs on the connection the caller passes in.
                Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                    ' Opened explicitly so the connection stays open for the whole block. Fill
                    ' leaves a connection it finds open as it is, so the Close below is what ends
                    ' the session.
                    scConnection.Open()
                    ' The command text is complete at this point. The parameters added next bind
                    ' by name to the placeholders already written into it.
                    Using cmdSelCmd As New SqlCommand(strSelectCmd, scConnection)

                        ' Fifteen seconds, half the SqlCommand default of 30. A slower query fails
                        ' and surfaces as the wrapped ApplicationException below.
                        cmdSelCmd.CommandTimeout = 15

                        ' AddRange attaches the caller's own SqlParameter objects. SqlClient
                        ' refuses a parameter that already belongs to another command's
                        ' collection, so each call needs freshly built parameters.
                        cmdSelCmd.Parameters.AddRange(aspParams)

                        ' The adapter takes cmdSelCmd as its SelectCommand and runs it during
                        ' Fill.
                        Using adData As New SqlDataAdapter(cmdSelCmd)
                            ' A fresh data set is created on each call, so no rows are shared
                            ' between calls.
                            dsData = New clsRalbetoDsSpotlessRequest
                            adData.Fill(dsData, "SpotlessRequest")
                        End Using ' adData As New SqlDataAdapter(cmdSelCmd)

                    End Using ' cmdSelCmd As New SqlCommand(strSelectCmd, scConnection)
                    ' End Using would also close the connection. Either way it is released before
                    ' the data set is returned.
                    scConnection.Close()
                End Using ' scConnection As New SqlConnection(Connection.RalbetoConnectionString)
            Catch ex As System.Threading.ThreadAbortException
                ' Rethrown unchanged so a thread abort is not reported as a data error. Every
                ' other failure is wrapped with the method name and keeps the original as
                ' InnerException.
                Throw
            Catch ex As Exception
                ' A missing '@', an unknown column, a timeout and a server error all arrive here
                ' and leave as one ApplicationException type. The message adds the table name and
                ' the inner text, so callers can catch ApplicationException and look at
                ' InnerException for the real cause.
                Throw New ApplicationException("clsRalbetoDbSpotlessRequest.GetRecord: Error retrieving data from table ""SpotlessRequest"": " & ex.Message, ex)
            End Try

            ' dsData is always assigned when the Try block completes, since every Catch rethrows.
            Return dsData

        End Function

        ''' <summary>
        ''' Returns the first row of the whole table, or Nothing when the table is empty.
        ''' </summary>
        Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection) As clsRalbetoDbSpotlessRequest.clsRalbetoDrSpotlessRequest

            ' Starts as Nothing so that an empty result returns Nothing. The only other assignment
            ' is Rows(0) below.
            Dim drData As clsRalbetoDbSpotlessRequest.clsRalbetoDrSpotlessRequest = Nothing
            Dim strSelCmd As String

            Try
                ' Same column list as GetRecordLike but with no WHERE clause, so Fill reads every
                ' row of the table into memory even though only one row is returned.
                strSelCmd = "SELECT " & _
                    "[SpotlessRequestID], " & _
                    "[RequestType], " & _
                    "[RequestDate], " & _
                    "[RequestOrderID], " & _
                    "[RequestTotal], " & _
                    "[ShipToName], " & _
                    "[ShipToDeliverTo], " & _
                    "[ShipToStreet], " & _
                    "[ShipToCity], " & _
                    "[ShipToState], " & _
                    "[ShipToPostalCode], " & _
                    "[ShipToCountry], " & _
                    "[BillToName], " & _
                    "[PaymentTerm], " & _
                    "[CompanyCode], " & _
                    "[SpotlessOrderID], " & _
                    "[Created] " & _
                    "FROM [SpotlessRequest]"

                ' Fill opens the caller's connection if it is closed and closes it again
                ' afterwards. An already open connection is left open, so the caller keeps
                ' ownership either way.
                Using cmdSelCmd As New SqlCommand(strSelCmd, scConnection)

                    cmdSelCmd.CommandTimeout = 15

                    ' Fill runs inside the Try, so a broken or unusable caller connection surfaces
                    ' as the wrapped ApplicationException rather than as a bare SqlException.
                    Using adData As New SqlDataAdapter(cmdSelCmd)
                        ' The table is disposed at End Using, but the returned row stays linked to
                        ' it and its values remain readable.
                        Using dtData As New clsRalbetoDbSpotlessRequest.clsRalbetoDtSpotlessRequest

                            ' All rows are loaded here. The Count check below then decides between
                            ' Nothing and the first row.
                            adData.Fill(dtData)
                            ' Checking Count first keeps Rows(0) from throwing
                            ' IndexOutOfRangeException on an empty table. That exception would
                            ' otherwise be wrapped and reported as a retrieval error instead of
                            ' returning Nothing.
                            If dtData.Rows.Count > 0 Then
                                ' Rows(0) is whichever row the server returns first, since no
                                ' ORDER BY is sent.
                                drData = dtData.Rows(0)
                            End If

                        End Using ' dtData As New clsRalbetoDbSpotlessRequest.clsRalbetoDtSpotlessRequest
                    End Using ' adData As New SqlDataAdapter(cmdSelCmd)

                End Using ' cmdSelCmd As New SqlCommand(strSelCmd, scConnection)
            Catch ex As System.Threading.ThreadAbortException
                Throw
            Catch ex As Exception
                Throw New ApplicationException("clsRalbetoDbSpotlessRequest.GetDataRow: Error retrieving data from table ""SpotlessRequest"": " & ex.Message, ex)
            End Try

            ' The result is either Nothing or a row, so callers must test for Nothing before
            ' reading any field.
            Return drData

        End Function

        Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDbSpotlessRequest.clsRalbetoDrSpotlessRequest

            ' Stays Nothing when the filters leave no rows.
            Dim drData As clsRalbetoDbSpotlessRequest.clsRalbetoDrSpotlessRequest = Nothing
            Dim strSelectCmd As String
            Dim aryDbParams As New List(Of String)

            Try
                strSelectCmd = "SELECT " & _
                    "[SpotlessRequestID], " & _
                    "[RequestType], " & _
                    "[RequestDate], " & _
                    "[RequestOrderID], " & _
                    "[RequestTotal], " & _
                    "[ShipToName], " & _
                    "[ShipToDeliverTo], " & _
                    "[ShipToStreet], " & _
                    "[ShipToCity], " & _
                    "[ShipToState], " & _
                    "[ShipToPostalCode], " & _
                    "[ShipToCountry], " & _
                    "[BillToName], " & _
                    "[PaymentTerm], " & _
                    "[CompanyCode], " & _
                    "[SpotlessOrderID], " & _
                    "[Created] " & _
                    "FROM [SpotlessRequest]"
                ' parameter
                For Each param As SqlParameter In aspParams
                    ' Same '@' precondition as in GetRecordLike. The exception raised here is
                    ' wrapped again by the Catch below.
                    If Not param.ParameterName.StartsWith("@") Then
                        Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & param.ParameterName)
                    End If
                    ' Here String values are compared with "=", so % and _ are taken literally
                    ' rather than as wildcards.
                    aryDbParams.Add("[" & param.ParameterName.Trim("@"c) & "] = " & param.ParameterName)
                Next
                ' Example: @RequestType and @CompanyCode give "WHERE [RequestType] = @RequestType
                ' AND [CompanyCode] = @CompanyCode", so a row must match both values to be
                ' returned.
                If aryDbParams.Count > 0 Then
                    strSelectCmd &= " WHERE " & Join(aryDbParams.ToArray, " AND ")
                End If

                ' An exception in the loop above means this command is never created, so nothing
                ' has been sent to the server when a bad name is reported.
                Using cmdSelCmd As New SqlCommand(strSelectCmd, scConnection)

                    cmdSelCmd.CommandTimeout = 15

                    cmdSelCmd.Parameters.AddRange(aspParams)

                    Using adData As New SqlDataAdapter(cmdSelCmd)
                        Using dtData As New clsRalbetoDbSpotlessRequest.clsRalbetoDtSpotlessRequest

                            adData.Fill(dtData)
                            If dtData.Rows.Count > 0 Then
                                ' With several matches, the returned row is whichever the server
                                ' sends first, as no ORDER BY is sent. No match returns Nothing.
                                drData = dtData.Rows(0)
                            End If

                        End Using ' dtData As New clsRalbetoDbSpotlessRequest.clsRalbetoDtSpotlessRequest
                    End Using ' adData As New SqlDataAdapter(cmdSelCmd)

                End Using ' cmdSelCmd As New SqlCommand(strSelectCmd, scConnection)
            Catch ex As System.Threading.ThreadAbortException
                Throw
            Catch ex As Exception
                Throw New ApplicationException("clsRalbetoDbSpotlessRequest.GetDataRow: Error retrieving data from table ""SpotlessRequest"": " & ex.Message, ex)
            End Try

            Return drData

        End Function

        ''' <summary>
        ''' Same as the exact-match GetDataRow, except String parameters are matched with LIKE.
        ''' </summary>
        Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDbSpotlessRequest.clsRalbetoDrSpotlessRequest

            ' Stays Nothing when no row satisfies every condition.
            Dim drData As clsRalbetoDbSpotlessRequest.clsRalbetoDrSpotlessRequest = Nothing
            Dim strSelectCmd As String
            Dim aryDbParams As New List(Of String)

            Try
                strSelectCmd = "SELECT " & _
                    "[SpotlessRequestID], " & _
                    "[RequestType], " & _
                    "[RequestDate], " & _
                    "[RequestOrderID], " & _
                    "[RequestTotal], " & _
                    "[ShipToName], " & _
                    "[ShipToDeliverTo], " & _
                    "[ShipToStreet], " & _
                    "[ShipToCity], " & _
                    "[ShipToState], " & _
                    "[ShipToPostalCode], " & _
                    "[ShipToCountry], " & _
                    "[BillToName], " & _
                    "[PaymentTerm], " & _
                    "[CompanyCode], " & _
                    "[SpotlessOrderID], " & _
                    "[Created] " & _
                    "FROM [SpotlessRequest]"
                ' parameter
                For Each param As SqlParameter In aspParams
                    If Not param.ParameterName.StartsWith("@") Then
                        Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & param.ParameterName)
                    End If
                    ' A String such as "%Street%" on @ShipToStreet matches any street containing
                    ' that text, while an Integer or Guid value on another parameter is still
                    ' compared with "=". Mixing both kinds in one call gives a WHERE clause of
                    ' LIKE and = terms joined by AND.
                    If TypeOf param.Value Is String Then
                        aryDbParams.Add("[" & param.ParameterName.Trim("@"c) & "] LIKE " & param.ParameterName)
                    Else
                        aryDbParams.Add("[" & param.ParameterName.Trim("@"c) & "] = " & param.ParameterName)
                    End If
                Next
                If aryDbParams.Count > 0 Then
                    strSelectCmd &= " WHERE " & Join(aryDbParams.ToArray, " AND ")
                End If

                Using cmdSelCmd As New SqlCommand(strSelectCmd, scConnection)

                    cmdSelCmd.CommandTimeout = 15

                    ' SqlClient binds parameters by name, so each placeholder in the text finds
                    ' its value regardless of where that parameter sits in aspParams.
                    cmdSelCmd.Parameters.AddRange(aspParams)

                    Using adData As New SqlDataAdapter(cmdSelCmd)
                        Using dtData As New clsRalbetoDbSpotlessRequest.clsRalbetoDtSpotlessRequest

                            adData.Fill(dtData)
                            If dtData.Rows.Count > 0 Then
                                ' A pattern can match many rows. Only the first one the server
                                ' returns is kept, and no match returns Nothing.
                                drData = dtData.Rows(0)
                            End If

                        End Using ' dtData As New clsRalbetoDbSpotlessRequest.clsRalbetoDtSpotlessRequest
                    End Using ' adData As New SqlDataAdapter(cmdSelCmd)

                End Using ' cmdSelCmd As New SqlCommand(strSelectCmd, scConnection)
            Catch ex As System.Threading.ThreadAbortException
                Throw
            Catch ex As Exception
                Throw New ApplicationException("clsRalbetoDbSpotlessRequest.GetDataRow: Error retrieving data from table ""SpotlessRequest"": " & ex.Message, ex)
            End Try

            Return drData

        End Function

        Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal guidSpotlessRequestID As System.Guid) As clsRalbetoDbSpotlessRequest.clsRalbetoDrSpotlessRequest

            ' Stays Nothing when no row has the given id.
            Dim drData As clsRalbetoDbSpotlessRequest.clsRalbetoDrSpotlessRequest = Nothing
            Dim strSelCmd As String

            Try
                strSelCmd = "SELECT " & _
                    "[SpotlessRequestID], " & _
                    "[RequestType], " & _
                    "[RequestDate], " & _
                    "[RequestOrderID], " & _
                    "[RequestTotal], " & _
                    "[ShipToName], " & _
                    "[ShipToDeliverTo], " & _
                    "[ShipToStreet], " & _
                    "[ShipToCity], " & _
                    "[ShipToState], " & _
                    "[ShipToPostalCode], " & _
                    "[ShipToCountry], " & _
                    "[BillToName], " & _
                    "[PaymentTerm], " & _
                    "[CompanyCode], " & _
                    "[SpotlessOrderID], " & _
                    "[Created] " & _
                    "FROM [SpotlessRequest] " & _
                    "WHERE [SpotlessRequestID] = @SpotlessRequestID"

                ' The parameter is created inside this method on each call, so unlike the
                ' ParamArray overloads the caller does not need to build a fresh SqlParameter.
                Using cmdSelCmd As New SqlCommand(strSelCmd, scConnection)

                    cmdSelCmd.CommandTimeout = 15

                    ' AddWithValue infers uniqueidentifier from the Guid argument.
                    cmdSelCmd.Parameters.AddWithValue("@SpotlessRequestID", guidSpotlessRequestID)

                    Using adData As New SqlDataAdapter(cmdSelCmd)
                        Using dtData As New clsRalbetoDbSpotlessRequest.clsRalbetoDtSpotlessRequest

                            adData.Fill(dtData)
                            If dtData.Rows.Count > 0 Then
                                ' No match returns Nothing rather than raising an error.
                                drData = dtData.Rows(0)
                            End If

                        End Using ' dtData As New clsRalbetoDbSpotlessRequest.clsRalbetoDtSpotlessRequest
                    End Using ' adData As New SqlDataAdapter(cmdSelCmd)

                End Using ' cmdSelCmd As New SqlCommand(strSelCmd, scConnection)
            Catch ex As System.Threading.ThreadAbortException
                Throw
            Catch ex As Exception
                Throw New ApplicationException("clsRalbetoDbSpotlessRequest.GetDataRow: Error retrieving data from table ""SpotlessRequest"": " & ex.Message, ex)
            End Try

            Return drData

        End Function

        Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection) As clsRalbetoDbSpotlessRequest.clsRalbetoDtSpotlessRequest

            Dim dtData As clsRalbetoDbSpotlessRequest.clsRalbetoDtSpotlessRequest
            Dim strSelCmd As String

            Try
                strSelCmd = "SELECT " & _
                    "[SpotlessRequestID], " & _
                    "[RequestType], " & _
                    "[RequestDate], " & _
                    "[RequestOrderID], " & _
                    "[RequestTotal], " & _
                    "[ShipToName], " & _
                    "[ShipToDeliverTo], " & _
                    "[ShipToStreet], " & _
                    "[ShipToCity], " & _
                    "[ShipToState], " & _
                    "[ShipToPostalCode], " & _
                    "[ShipToCountry], " & _
                    "[BillToName], " & _
                    "[PaymentTerm], " & _
                    "[CompanyCode], " & _
                    "[SpotlessOrderID], " & _
                    "[Created] " & _
                    "FROM [SpotlessRequest]"

                ' No parameters are added, because the command text has no placeholders.
                Using cmdSelCmd As New SqlCommand(strSelCmd, scConnection)

                    cmdSelCmd.CommandTimeout = 15

                    Using adData As New SqlDataAdapter(cmdSelCmd)
                        ' The table is created inside the adapter block. A failed Fill leaves
                        ' nothing to return, and the wrapped exception is raised instead.
                        dtData = New clsRalbetoDbSpotlessRequest.clsRalbetoDtSpotlessRequest
                        ' Unlike the GetDataRow methods, the filled table is returned rather than
                        ' disposed, so the caller receives the live table with all its rows.
                        adData.Fill(dtData)
                    End Using ' adData As New SqlDataAdapter(cmdSelCmd)

                End Using ' cmdSelCmd As New SqlCommand(strSelCmd, scConnection)
            Catch ex As System.Threading.ThreadAbortException
                Throw
            Catch ex As Exception
                Throw New ApplicationException("clsRalbetoDbSpotlessRequest.GetDataTable: Error retrieving data from table ""SpotlessRequest"": " & ex.Message, ex)
            End Try

            Return dtData

        End Function

        ''' <summary>
        ''' Returns every row, ordered by the caller's ORDER BY text once CheckOrderBy has accepted
        ''' it.
        ''' </summary>
        Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsRalbetoDbSpotlessRequest.clsRalbetoDtSpotlessRequest

            Dim dtData As clsRalbetoDbSpotlessRequest.clsRalbetoDtSpotlessRequest
            Dim strSelCmd As String

            Try
                strSelCmd = "SELECT " & _
                    "[SpotlessRequestID], " & _
                    "[RequestType], " & _
                    "[RequestDate], " & _
                    "[RequestOrderID], " & _
                    "[RequestTotal], " & _
                    "[ShipToName], " & _
                    "[ShipToDeliverTo], " & _
                    "[ShipToStreet], " & _
                    "[ShipToCity], " & _
                    "[ShipToState], " & _
                    "[ShipToPostalCode], " & _
                    "[ShipToCountry], " & _
                    "[BillToName], " & _
                    "[PaymentTerm], " & _
                    "[CompanyCode], " & _
                    "[SpotlessOrderID], " & _
                    "[Created] " & _
                    "FROM [SpotlessRequest] " & _
                "ORDER BY " & CheckOrderBy(strOrderBy)

                Using cmdSelCmd As New SqlCommand(strSelCmd, scConnection)

                    cmdSelCmd.CommandTimeout = 15

                    Using adData As New SqlDataAdapter(cmdSelCmd)
                        dtData = New clsRalbetoDbSpotlessRequest.clsRalbetoDtSpotlessRequest
                        ' Fill appends rows in the order the reader delivers them, so the table's
                        ' Rows collection keeps the requested sort.
                        adData.Fill(dtData)
                    End Using ' adData As New SqlDataAdapter(cmdSelCmd)

                End Using ' cmdSelCmd As New SqlCommand(strSelCmd, scConnection)
            Catch ex As System.Threading.ThreadAbortException
                Throw
            Catch ex As Exception
                Throw New ApplicationException("clsRalbetoDbSpotlessRequest.GetDataTable: Error retrieving data from table ""SpotlessRequest"": " & ex.Message, ex)
            End Try

            Return dtData

        End Function

        ''' <summary>
        ''' Returns the rows whose columns equal every parameter value. No parameters returns the
        ''' whole table.
        ''' </summary>
        Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDbSpotlessRequest.clsRalbetoDtSpotlessRequest

            Dim dtData As clsRalbetoDbSpotlessRequest.clsRalbetoDtSpotlessRequest
            Dim strSelectCmd As String
            Dim aryDbParams As New List(Of String)

            Try
                strSelectCmd = "SELECT " & _
                    "[SpotlessRequestID], " & _
                    "[RequestType], " & _
                    "[RequestDate], " & _
                    "[RequestOrderID], " & _
                    "[RequestTotal], " & _
                    "[ShipToName], " & _
                    "[ShipToDeliverTo], " & _
                    "[ShipToStreet], " & _
                    "[ShipToCity], " & _
                    "[ShipToState], " & _
                    "[ShipToPostalCode], " & _
                    "[ShipToCountry], " & _
                    "[BillToName], " & _
                    "[PaymentTerm], " & _
                    "[CompanyCode], " & _
                    "[SpotlessOrderID], " & _
                    "[Created] " & _
                    "FROM [SpotlessRequest]"
                ' parameter
                For Each param As SqlParameter In aspParams
                    If Not param.ParameterName.StartsWith("@") Then
                        Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & param.ParameterName)
                    End If
                    aryDbParams.Add("[" & param.ParameterName.Trim("@"c) & "] = " & param.ParameterName)
                Next
                If aryDbParams.Count > 0 Then
                    strSelectCmd &= " WHERE " & Join(aryDbParams.ToArray, " AND ")
                End If

                Using cmdSelCmd As New SqlCommand(strSelectCmd, scConnection)

                    cmdSelCmd.CommandTimeout = 15

                    cmdSelCmd.Parameters.AddRange(aspParams)

                    Using adData As New SqlDataAdapter(cmdSelCmd)
                        dtData = New clsRalbetoDbSpotlessRequest.clsRalbetoDtSpotlessRequest
                        ' A query with no match still returns a table with the typed columns, so
                        ' callers test Rows.Count rather than Nothing.
                        adData.Fill(dtData)
                    End Using ' adData As New SqlDataAdapter(cmdSelCmd)

                End Using ' cmdSelCmd As New SqlCommand(strSelectCmd, scConnection)
            Catch ex As System.Threading.ThreadAbortException
                Throw
            Catch ex As Exception
                Throw New ApplicationException("clsRalbetoDbSpotlessRequest.GetDataTable: Error retrieving data from table ""SpotlessRequest"": " & ex.Message, ex)
            End Try

            Return dtData

        End Function

        ''' <summary>
        ''' Exact-match filter plus a caller-supplied ORDER BY.
        ''' </summary>
        Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDbSpotlessRequest.clsRalbetoDtSpotlessRequest

            Dim dtData As clsRalbetoDbSpotlessRequest.clsRalbetoDtSpotlessRequest
            Dim strSelectCmd As String
            Dim aryDbParams As New List(Of String)

            Try
                strSelectCmd = "SELECT " & _
                    "[SpotlessRequestID], " & _
                    "[RequestType], " & _
                    "[RequestDate], " & _
                    "[RequestOrderID], " & _
                    "[RequestTotal], " & _
                    "[ShipToName], " & _
                    "[ShipToDeliverTo], " & _
                    "[ShipToStreet], " & _
                    "[ShipToCity], " & _
                    "[ShipToState], " & _
                    "[ShipToPostalCode], " & _
                    "[ShipToCountry], " & _
                    "[BillToName], " & _
                    "[PaymentTerm], " & _
                    "[CompanyCode], " & _
                    "[SpotlessOrderID], " & _
                    "[Created] " & _
                    "FROM [SpotlessRequest]"
                ' parameter
                For Each param As SqlParameter In aspParams
                    If Not param.ParameterName.StartsWith("@") Then
                        Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & param.ParameterName)
                    End If
                    aryDbParams.Add("[" & param.ParameterName.Trim("@"c) & "] = " & param.ParameterName)
                Next
                If aryDbParams.Count > 0 Then
                    ' Example: @CompanyCode with an order text gives "... WHERE [CompanyCode] =
                    ' @CompanyCode ORDER BY " followed by whatever CheckOrderBy returns. With no
                    ' parameters the ORDER BY follows FROM directly.
                    strSelectCmd &= " WHERE " & Join(aryDbParams.ToArray, " AND ")
                End If
                ' The ORDER BY must come after the WHERE clause, or SQL Server rejects the
                ' statement.
                strSelectCmd &= " ORDER BY " & CheckOrderBy(strOrderBy)

                Using cmdSelCmd As New SqlCommand(strSelectCmd, scConnection)

                    cmdSelCmd.CommandTimeout = 15

                    cmdSelCmd.Parameters.AddRange(aspParams)

                    Using adData As New SqlDataAdapter(cmdSelCmd)
                        dtData = New clsRalbetoDbSpotlessRequest.clsRalbetoDtSpotlessRequest
                        adData.Fill(dtData)
                    End Using ' adData As New SqlDataAdapter(cmdSelCmd)

                End Using ' cmdSelCmd As New SqlCommand(strSelectCmd, scConnection)
            Catch ex As System.Threading.ThreadAbortException
                Throw
            Catch ex As Exception
                Throw New ApplicationException("clsRalbetoDbSpotlessRequest.GetDataTable: Error retrieving data from table ""SpotlessRequest"": " & ex.Message, ex)
            End Try

            Return dtData

        End Function

        ''' <summary>
        ''' Same as the exact-match GetDataTable, but String values use LIKE.
        ''' </summary>
        Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDbSpotlessRequest.clsRalbetoDtSpotlessRequest

            Dim dtData As clsRalbetoDbSpotlessRequest.clsRalbetoDtSpotlessRequest
            Dim strSelectCmd As String
            Dim aryDbParams As New List(Of String)

            Try
                strSelectCmd = "SELECT " & _
                    "[SpotlessRequestID], " & _
                    "[RequestType], " & _
                    "[RequestDate], " & _
                    "[RequestOrderID], " & _
                    "[RequestTotal], " & _
                    "[ShipToName], " & _
                    "[ShipToDeliverTo], " & _
                    "[ShipToStreet], " & _
                    "[ShipToCity], " & _
                    "[ShipToState], " & _
                    "[ShipToPostalCode], " & _
                    "[ShipToCountry], " & _
                    "[BillToName], " & _
                    "[PaymentTerm], " & _
                    "[CompanyCode], " & _
                    "[SpotlessOrderID], " & _
                    "[Created] " & _
                    "FROM [SpotlessRequest]"
                ' parameter
                For Each param As SqlParameter In aspParams
                    If Not param.ParameterName.StartsWith("@") Then
                        Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & param.ParameterName)
                    End If
                    If TypeOf param.Value Is String Then
                        aryDbParams.Add("[" & param.ParameterName.Trim("@"c) & "] LIKE " & param.ParameterName)
                    Else
                        aryDbParams.Add("[" & param.ParameterName.Trim("@"c) & "] = " & param.ParameterName)
                    End If
                Next
                If aryDbParams.Count > 0 Then
                    strSelectCmd &= " WHERE " & Join(aryDbParams.ToArray, " AND ")
                End If

                Using cmdSelCmd As New SqlCommand(strSelectCmd, scConnection)

                    cmdSelCmd.CommandTimeout = 15

                    cmdSelCmd.Parameters.AddRange(aspParams)

                    Using adData As New SqlDataAdapter(cmdSelCmd)
                        dtData = New clsRalbetoDbSpotlessRequest.clsRalbetoDtSpotlessRequest
                        ' Every matching row is returned, not only the first as in GetDataRowLike.
                        ' A pattern of "%" on a String column therefore returns every row where
                        ' that column is not NULL.
                        adData.Fill(dtData)
                    End Using ' adData As New SqlDataAdapter(cmdSelCmd)

                End Using ' cmdSelCmd As New SqlCommand(strSelectCmd, scConnection)
            Catch ex As System.Threading.ThreadAbortException
                Throw
            Catch ex As Exception
                Throw New ApplicationException("clsRalbetoDbSpotlessRequest.GetDataTable: Error retrieving data from table ""SpotlessRequest"": " & ex.Message, ex)
            End Try

            Return dtData

        End Function

        ''' <summary>
        ''' LIKE filter plus a caller-supplied ORDER BY, appended after the WHERE clause.
        ''' </summary>
        Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDbSpotlessRequest.clsRalbetoDtSpotlessRequest

            Dim dtData As clsRalbetoDbSpotlessRequest.clsRalbetoDtSpotlessRequest
            Dim strSelectCmd As String
            Dim aryDbParams As New List(Of String)

            Try
                strSelectCmd = "SELECT " & _
                    "[SpotlessRequestID], " & _
                    "[RequestType], " & _
                    "[RequestDate], " & _
                    "[RequestOrderID], " & _
                    "[RequestTotal], " & _
                    "[ShipToName], " & _
                    "[ShipToDeliverTo], " & _
                    "[ShipToStreet], " & _
                    "[ShipToCity], " & _
                    "[ShipToState], " & _
                    "[ShipToPostalCode], " & _
                    "[ShipToCountry], " & _
                    "[BillToName], " & _
                    "[PaymentTerm], " & _
                    "[CompanyCode], " & _
                    "[SpotlessOrderID], " & _
                    "[Created] " & _
                    "FROM [SpotlessRequest]"
                ' parameter
                For Each param As SqlParameter In aspParams
                    If Not param.ParameterName.StartsWith("@") Then
                        Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & param.ParameterName)
                    End If
                    If TypeOf param.Value Is String Then
                        aryDbParams.Add("[" & param.ParameterName.Trim("@"c) & "] LIKE " & param.ParameterName)
                    Else
                        aryDbParams.Add("[" & param.ParameterName.Trim("@"c) & "] = " & param.ParameterName)
                    End If
                Next
                ' Conditions are joined the same way as in GetDataTableLike. Only the ORDER BY
                ' appended next sets this method apart.
                If aryDbParams.Count > 0 Then
                    strSelectCmd &= " WHERE " & Join(aryDbParams.ToArray, " AND ")
                End If
                ' Appended last, after any WHERE, for the same reason as in GetDataTableSort.
                strSelectCmd &= " ORDER BY " & CheckOrderBy(strOrderBy)

                Using cmdSelCmd As New SqlCommand(strSelectCmd, scConnection)

                    cmdSelCmd.CommandTimeout = 15

                    cmdSelCmd.Parameters.AddRange(aspParams)

                    Using adData As New SqlDataAdapter(cmdSelCmd)
                        dtData = New clsRalbetoDbSpotlessRequest.clsRalbetoDtSpotlessRequest
                        ' The table holds the rows that pass both the LIKE and the = conditions,
                        ' in the order set by the ORDER BY.
                        adData.Fill(dtData)
                    End Using ' adData As New SqlDataAdapter(cmdSelCmd)

                End Using ' cmdSelCmd As New SqlCommand(strSelectCmd, scConnection)
            Catch ex As System.Threading.ThreadAbortException
                Throw
            Catch ex As Exception
                Throw New ApplicationException("clsRalbetoDbSpotlessRequest.GetDataTable: Error retrieving data from table ""SpotlessRequest"": " & ex.Message, ex)
            End Try

            Return dtData

        End Function

        ''' <summary>
        ''' Returns a table holding the rows with this id, or an empty table when none match.
        ''' </summary>
        Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal guidSpotlessRequestID As System.Guid) As clsRalbetoDbSpotlessRequest.clsRalbetoDtSpotlessRequest

            Dim dtData As clsRalbetoDbSpotlessRequest.clsRalbetoDtSpotlessRequest
            Dim strSelCmd As String

            Try
                strSelCmd = "SELECT " & _
                    "[SpotlessRequestID], " & _
                    "[RequestType], " & _
                    "[RequestDate], " & _
                    "[RequestOrderID], " & _
                    "[RequestTotal], " & _
                    "[ShipToName], " & _
                    "[ShipToDeliverTo], " & _
                    "[ShipToStreet], " & _
                    "[ShipToCity], " & _
                    "[ShipToState], " & _
                    "[ShipToPostalCode], " & _
                    "[ShipToCountry], " & _
                    "[BillToName], " & _
                    "[PaymentTerm], " & _
                    "[CompanyCode], " & _
                    "[SpotlessOrderID], " & _
                    "[Created] " & _
                    "FROM [SpotlessRequest] " & _
                    "WHERE [SpotlessRequestID] = @SpotlessRequestID"

                ' Same fixed-id query as the Guid overload of GetDataRow, but every matching row
                ' is kept in the returned table instead of only the first.
                Using cmdSelCmd As New SqlCommand(strSelCmd, scConnection)

                    cmdSelCmd.CommandTimeout = 15

                    cmdSelCmd.Parameters.AddWithValue("@SpotlessRequestID", guidSpotlessRequestID)

                    Using adData As New SqlDataAdapter(cmdSelCmd)
                        dtData = New clsRalbetoDbSpotlessRequest.clsRalbetoDtSpotlessRequest
                        ' No match yields an empty table rather than Nothing, and one match yields
                        ' a one-row table.
                        adData.Fill(dtData)
                    End Using ' adData As New SqlDataAdapter(cmdSelCmd)

                End Using ' cmdSelCmd As New SqlCommand(strSelCmd, scConnection)
            Catch ex As System.Threading.ThreadAbortException
                Throw
            Catch ex As Exception
                Throw New ApplicationException("clsRalbetoDbSpotlessRequest.GetDataTable: Error retrieving data from table ""SpotlessRequest"": " & ex.Message, ex)
            End Try

            Return dtData

        End Function

        ''' <summary>
        ''' The sort only changes the result when several rows share the id.
        ''' </summary>
        Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal guidSpotlessRequestID As System.Guid) As clsRalbetoDbSpotlessRequest.clsRalbetoDtSpotlessRequest

            Dim dtData As clsRalbetoDbSpotlessRequest.clsRalbetoDtSpotlessRequest
            Dim strSelCmd As String

            Try
                strSelCmd = "SELECT " & _
                    "[SpotlessRequestID], " & _
                    "[RequestType], " & _
                    "[RequestDate], " & _
                    "[RequestOrderID], " & _
                    "[RequestTotal], " & _
                    "[ShipToName], " & _
                    "[ShipToDeliverTo], " & _
                    "[ShipToStreet], " & _
                    "[ShipToCity], " & _
                    "[ShipToState], " & _
                    "[ShipToPostalCode], " & _
                    "[ShipToCountry], " & _
                    "[BillToName], " & _
                    "[PaymentTerm], " & _
                    "[CompanyCode], " & _
                    "[SpotlessOrderID], " & _
                    "[Created] " & _
                    "FROM [SpotlessRequest] " & _
                        "WHERE [SpotlessRequestID] = @SpotlessRequestID " & _
                    "ORDER BY " & CheckOrderBy(strOrderBy)

                Using cmdSelCmd As New SqlCommand(strSelCmd, scConnection)

                    cmdSelCmd.CommandTimeout = 15

                    cmdSelCmd.Parameters.AddWithValue("@SpotlessRequestID", guidSpotlessRequestID)

                    Using adData As New SqlDataAdapter(cmdSelCmd)
                        dtData = New clsRalbetoDbSpotlessRequest.clsRalbetoDtSpotlessRequest
                        adData.Fill(dtData)
                    End Using ' adData As New SqlDataAdapter(cmdSelCmd)

                End Using ' cmdSelCmd As New SqlCommand(strSelCmd, scConnection)
            Catch ex As System.Threading.ThreadAbortException
                Throw
            Catch ex As Exception
                Throw New ApplicationException("clsRalbetoDbSpotlessRequest.GetDataTable: Error retrieving data from table ""SpotlessRequest"": " & ex.Message, ex)
            End Try

            ' Returns the rows for this id in the requested order, or an empty table when the id
            ' has none.
            Return dtData

        End Function

#End Region ' Friend Methods (13)

#Region "Private Methods (1) "

#End Region ' Private Methods (1)

#End Region ' Methods 

End Class ' clsRalbetoDbSpotlessRequest
