Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbPosSpecials

#Region " Public Shared Methods "

    ''' <summary>
    ''' Returns the first row matching all the given filters, with string values matched by LIKE and
    ''' other values by "=". Returns Nothing when no row matches.
    ''' </summary>
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, _
                                          ByVal ParamArray aspParams() As SqlParameter) _
                                        As clsDrPosSpecials
        ' Declare variables.
        Dim objParams As New List(Of String)
        Dim strSelect As String

        ' Initialize a row object to the default value.
        GetDataRowLike = Nothing

        Try
            ' Build the SQL statement and the selection parameters.
            strSelect = "SELECT [SpecialID], [SpecialName], [SpecialTotal], " & _
                        "[SpecialEnabled] " & _
                        "FROM [PosSpecials]"
            For Each objParam As SqlParameter In aspParams
                ' Every name must start with '@', or the WHERE text would name a column with no
                ' matching parameter. This check fails before any SQL is sent. The exception is
                ' caught by the general Catch below and wrapped a second time.
                If Not objParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                                                   "Parameter: " & objParam.ParameterName)
                End If
                ' String values use LIKE, so the caller supplies any wildcards in the value
                ' itself. "Coff%" finds names starting with "Coff", while "Coffee" with no
                ' wildcard finds only that text. Any other value type uses "=".
                If TypeOf (objParam.Value) Is String Then
                    ' The column name comes from the parameter name with the '@' trimmed from both
                    ' ends. "@SpecialName" becomes "[SpecialName] LIKE @SpecialName", so parameter
                    ' names must match column names in PosSpecials. Only the value is sent as a
                    ' parameter.
                    objParams.Add("[" & objParam.ParameterName.Trim(New Char() {"@"c}) & _
                                  "] LIKE " & objParam.ParameterName)
                Else
                    ' A Nothing value is not a String, so it also takes "=". A DBNull value
                    ' compared with "=" is never true under the default ANSI_NULLS setting, so
                    ' that filter returns no rows.
                    objParams.Add("[" & objParam.ParameterName.Trim(New Char() {"@"c}) & _
                                  "] = " & objParam.ParameterName)
                End If
            Next
            If objParams.Count > 0 Then
                ' With no parameters there is no WHERE clause and every row is read. Two
                ' parameters give "WHERE [A] = @A AND [B] LIKE @B", so every filter must match.
                strSelect &= " WHERE " & Join(objParams.ToArray, " AND ")
            End If

            ' Set up the Select command object.
            Using objCommand As New SqlCommand(strSelect, scConnection)
                ' The timeout is in seconds. A query that runs longer raises a SqlException, which
                ' is wrapped below.
                objCommand.CommandTimeout = 30
                ' A SqlParameter can belong to only one parameter collection at a time, and
                ' disposing the command does not release it. Passing the same parameter objects to
                ' a second call raises an ArgumentException here, which is then wrapped below.
                ' Callers must build fresh parameters for each call.
                objCommand.Parameters.AddRange(aspParams)

                ' Set up the data adapter and data table, then fill the data table.
                Using objAdapter As New SqlDataAdapter(objCommand)
                    Using objDataTable As New clsDtPosSpecials
                        ' Fill opens the connection if it is closed and closes it again
                        ' afterwards. A connection the caller already opened is left open.
                        objAdapter.Fill(objDataTable)

                        ' Check to see that a row is returned.
                        If objDataTable.Rows.Count > 0 Then
                            ' Only the first row is returned, and without an ORDER BY the server
                            ' decides which matching row comes first. With no match the function
                            ' returns Nothing rather than throwing. The cast throws if the table
                            ' yields rows of another type, and that error is wrapped below.
                            GetDataRowLike = DirectCast(objDataTable.Rows(0), clsDrPosSpecials)
                        End If
                    End Using
                End Using
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            ' Let thread aborts pass through unchanged.
            Throw

        Catch ex As Exception
            ' The thread-abort clause must stay ahead of this one so that an abort is not wrapped
            ' here. Every other failure is wrapped with the table named, and the original
            ' exception is kept as InnerException.
            Throw New ApplicationException("clsDbPosSpecials.GetDataRow: Error retrieving data from " & _
                                           "table ""PosSpecials"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns the row whose SpecialID equals the given value, or Nothing when there is none.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
                                      ByVal guidSpecialID As Guid) _
                                    As clsDrPosSpecials
        ' Declare variables.
        Dim strSelect As String

        ' Initialize a row object to the default value.
        GetDataRow = Nothing

        Try
            ' Build the SQL statement and the selection parameters.
            strSelect = "SELECT [SpecialID], [SpecialName], [SpecialTotal], " & _
                        "[SpecialEnabled] " & _
                        "FROM [PosSpecials] " & _
                        "WHERE [SpecialID] = @SpecialID"

            ' Set up the Select command object.
            Using objCommand As New SqlCommand(strSelect, scConnection)
                objCommand.CommandTimeout = 30
                ' The Guid value makes the parameter a uniqueidentifier, matching the key column
                ' it is compared with.
                objCommand.Parameters.AddWithValue("@SpecialID", guidSpecialID)

                ' Set up the data adapter and data table, then fill the data table.
                Using objAdapter As New SqlDataAdapter(objCommand)
                    Using objDataTable As New clsDtPosSpecials
                        objAdapter.Fill(objDataTable)

                        ' Check to see that a row is returned.
                        If objDataTable.Rows.Count > 0 Then
                            GetDataRow = DirectCast(objDataTable.Rows(0), clsDrPosSpecials)
                        End If
                    End Using
                End Using
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            ' Let thread aborts pass through unchanged.
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPosSpecials.GetDataRow: Error retrieving data from " & _
                                           "table ""PosSpecials"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns every row of PosSpecials, unfiltered and in no guaranteed order.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection) As clsDtPosSpecials
        ' Declare variables.
        Dim strSelect As String

        Try
            ' Build the SQL statement.
            strSelect = "SELECT [SpecialID], [SpecialName], [SpecialTotal], " & _
                        "[SpecialEnabled] " & _
                        "FROM [PosSpecials]"

            ' Set up the Select command object.
            Using objCommand As New SqlCommand(strSelect, scConnection)
                objCommand.CommandTimeout = 30

                ' Set up the data adapter and data table, then fill the data table.
                Using objAdapter As New SqlDataAdapter(objCommand)
                    ' The table is created inside the adapter block and is not disposed here. It
                    ' is handed to the caller, who owns it afterwards.
                    GetDataTable = New clsDtPosSpecials
                    objAdapter.Fill(GetDataTable)
                End Using
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            ' Let thread aborts pass through unchanged.
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPosSpecials.GetDataTable: Error retrieving data from " & _
                                           "table ""PosSpecials"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns every row sorted by the given clause. The clause is checked before it is joined into
    ''' the statement.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                                            ByVal scConnection As SqlConnection) _
                                                   As clsDtPosSpecials
        ' Declare variables.
        Dim strSelect As String

        Try
            ' Build the SQL statement.
            CheckOrderBy(strOrderBy)
            strSelect = "SELECT [SpecialID], [SpecialName], [SpecialTotal], " & _
                        "[SpecialEnabled] " & _
                        "FROM [PosSpecials] " & _
                        "ORDER BY " & strOrderBy

            ' Set up the Select command object.
            Using objCommand As New SqlCommand(strSelect, scConnection)
                objCommand.CommandTimeout = 30

                ' Set up the data adapter and data table, then fill the data table.
                Using objAdapter As New SqlDataAdapter(objCommand)
                    GetDataTableSort = New clsDtPosSpecials
                    objAdapter.Fill(GetDataTableSort)
                End Using
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            ' Let thread aborts pass through unchanged.
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPosSpecials.GetDataTable: Error retrieving data from " & _
                                           "table ""PosSpecials"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns rows matching all the given filters, each compared with "=", string values included.
    ''' Wildcard characters in a string value are therefore matched literally. No parameters returns
    ''' the whole table.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
                                        ByVal ParamArray aspParams() As SqlParameter) _
                                        As clsDtPosSpecials
        ' Declare variables.
        Dim objParams As New List(Of String)
        Dim strSelect As String

        Try
            ' Build the SQL statement and the selection parameters.
            strSelect = "SELECT [SpecialID], [SpecialName], [SpecialTotal], " & _
                        "[SpecialEnabled] " & _
                        "FROM [PosSpecials]"
            For Each objParam As SqlParameter In aspParams
                If Not objParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                                                   "Parameter: " & objParam.ParameterName)
                End If
                ' Unlike the Like variants, string values are compared with "=" here, so partial
                ' text finds nothing unless it equals the stored value.
                objParams.Add("[" & objParam.ParameterName.Trim(New Char() {"@"c}) & _
                              "] = " & objParam.ParameterName)
            Next
            If objParams.Count > 0 Then
                strSelect &= " WHERE " & Join(objParams.ToArray, " AND ")
            End If

            ' Set up the Select command object.
            Using objCommand As New SqlCommand(strSelect, scConnection)
                objCommand.CommandTimeout = 30
                objCommand.Parameters.AddRange(aspParams)

                ' Set up the data adapter and data table, then fill the data table.
                Using objAdapter As New SqlDataAdapter(objCommand)
                    GetDataTable = New clsDtPosSpecials
                    objAdapter.Fill(GetDataTable)
                End Using
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            ' Let thread aborts pass through unchanged.
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPosSpecials.GetDataTable: Error retrieving data from " & _
                                           "table ""PosSpecials"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Exact-match filters as in GetDataTable, followed by a checked ORDER BY. Each filter is
    ''' compared with "=".
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                                            ByVal scConnection As SqlConnection, _
                                            ByVal ParamArray aspParams() As SqlParameter) _
                                      As clsDtPosSpecials
        ' Declare variables.
        Dim objParams As New List(Of String)
        Dim strSelect As String

        Try
            ' Build the SQL statement, the selection parameters, and the order parameters.
            strSelect = "SELECT [SpecialID], [SpecialName], [SpecialTotal], " & _
                        "[SpecialEnabled] " & _
                        "FROM [PosSpecials]"
            For Each objParam As SqlParameter In aspParams
                If Not objParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                                                   "Parameter: " & objParam.ParameterName)
                End If
                objParams.Add("[" & objParam.ParameterName.Trim(New Char() {"@"c}) & _
                              "] = " & objParam.ParameterName)
            Next
            If objParams.Count > 0 Then
                strSelect &= " WHERE " & Join(objParams.ToArray, " AND ")
            End If
            ' ORDER BY must follow the WHERE clause, so the sort text is checked and added only
            ' after all filters are in place.
            CheckOrderBy(strOrderBy)
            strSelect &= " ORDER BY " & strOrderBy

            ' Set up the Select command object.
            Using objCommand As New SqlCommand(strSelect, scConnection)
                objCommand.CommandTimeout = 30
                objCommand.Parameters.AddRange(aspParams)

                ' Set up the data adapter and data table, then fill the data table.
                Using objAdapter As New SqlDataAdapter(objCommand)
                    GetDataTableSort = New clsDtPosSpecials
                    objAdapter.Fill(GetDataTableSort)
                End Using
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            ' Let thread aborts pass through unchanged.
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPosSpecials.GetDataTable: Error retrieving data from " & _
                                           "table ""PosSpecials"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Same filters as GetDataRowLike, but returns every matching row instead of only the first. An
    ''' empty table means no match.
    ''' </summary>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, _
                                        ByVal ParamArray aspParams() As SqlParameter) _
                                        As clsDtPosSpecials
        ' Declare variables.
        Dim objParams As New List(Of String)
        Dim strSelect As String

        Try
            ' Build the SQL statement and the selection parameters.
            strSelect = "SELECT [SpecialID], [SpecialName], [SpecialTotal], " & _
                        "[SpecialEnabled] " & _
                        "FROM [PosSpecials]"
            For Each objParam As SqlParameter In aspParams
                If Not objParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                                                   "Parameter: " & objParam.ParameterName)
                End If
                If TypeOf (objParam.Value) Is String Then
                    objParams.Add("[" & objParam.ParameterName.Trim(New Char() {"@"c}) & _
                                  "] LIKE " & objParam.ParameterName)
                Else
                    objParams.Add("[" & objParam.ParameterName.Trim(New Char() {"@"c}) & _
                                  "] = " & objParam.ParameterName)
                End If
            Next
            If objParams.Count > 0 Then
                strSelect &= " WHERE " & Join(objParams.ToArray, " AND ")
            End If

            ' Set up the Select command object.
            Using objCommand As New SqlCommand(strSelect, scConnection)
                objCommand.CommandTimeout = 30
                objCommand.Parameters.AddRange(aspParams)

                ' Set up the data adapter and data table, then fill the data table.
                Using objAdapter As New SqlDataAdapter(objCommand)
                    GetDataTableLike = New clsDtPosSpecials
                    objAdapter.Fill(GetDataTableLike)
                End Using
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            ' Let thread aborts pass through unchanged.
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPosSpecials.GetDataTable: Error retrieving data from " & _
                                           "table ""PosSpecials"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' LIKE-or-equals filters as in GetDataTableLike, then a checked ORDER BY. A bad sort clause is
    ''' rejected only after the filter names have passed their own check.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, _
                                            ByVal scConnection As SqlConnection, _
                                            ByVal ParamArray aspParams() As SqlParameter) _
                                      As clsDtPosSpecials
        ' Declare variables.
        Dim objParams As New List(Of String)
        Dim strSelect As String

        Try
            ' Build the SQL statement, the selection parameters, and the order parameters.
            strSelect = "SELECT [SpecialID], [SpecialName], [SpecialTotal], " & _
                        "[SpecialEnabled] " & _
                        "FROM [PosSpecials]"
            For Each objParam As SqlParameter In aspParams
                If Not objParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                                                   "Parameter: " & objParam.ParameterName)
                End If
                If TypeOf (objParam.Value) Is String Then
                    objParams.Add("[" & objParam.ParameterName.Trim(New Char() {"@"c}) & _
                                  "] LIKE " & objParam.ParameterName)
                Else
                    objParams.Add("[" & objParam.ParameterName.Trim(New Char() {"@"c}) & _
                                  "] = " & objParam.ParameterName)
                End If
            Next
            If objParams.Count > 0 Then
                strSelect &= " WHERE " & Join(objParams.ToArray, " AND ")
            End If
            CheckOrderBy(strOrderBy)
            strSelect &= " ORDER BY " & strOrderBy

            ' Set up the Select command object.
            Using objCommand As New SqlCommand(strSelect, scConnection)
                objCommand.CommandTimeout = 30
                objCommand.Parameters.AddRange(aspParams)

                ' Set up the data adapter and data table, then fill the data table.
                Using objAdapter As New SqlDataAdapter(objCommand)
                    GetDataTableLikeSort = New clsDtPosSpecials
                    objAdapter.Fill(GetDataTableLikeSort)
                End Using
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            ' Let thread aborts pass through unchanged.
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPosSpecials.GetDataTable: Error retrieving data from " & _
                                           "table ""PosSpecials"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns a table holding at most the rows whose SpecialID equals the given value. No match
    ''' gives an empty table rather than Nothing.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
                                        ByVal guidSpecialID As Guid) _
                                       As clsDtPosSpecials
        ' Declare variables.
        Dim strSelect As String

        Try
            ' Build the SQL statement and the selection parameters.
            strSelect = "SELECT [SpecialID], [SpecialName], [SpecialTotal], " & _
                        "[SpecialEnabled] " & _
                        "FROM [PosSpecials] " & _
                        "WHERE [SpecialID] = @SpecialID"

            ' Set up the Select command object.
            Using objCommand As New SqlCommand(strSelect, scConnection)
                objCommand.CommandTimeout = 30
                objCommand.Parameters.AddWithValue("@SpecialID", guidSpecialID)

                ' Set up the data adapter and data table, then fill the data table.
                Using objAdapter As New SqlDataAdapter(objCommand)
                    ' Like the other table readers, this returns the filled table, which may be
                    ' empty. Only GetDataRow and GetDataRowLike turn no match into Nothing.
                    GetDataTable = New clsDtPosSpecials
                    objAdapter.Fill(GetDataTable)
                End Using
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            ' Let thread aborts pass through unchanged.
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPosSpecials.GetDataTable: Error retrieving data from " & _
                                           "table ""PosSpecials"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Single-ID lookup with a sort clause. The clause is still checked even though the result is
    ''' filtered on one SpecialID.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                                            ByVal scConnection As SqlConnection, _
                                            ByVal guidSpecialID As Guid) _
                                          As clsDtPosSpecials
        ' Declare variables.
        Dim strSelect As String

        Try
            ' Build the SQL statement and the selection parameters.
            CheckOrderBy(strOrderBy)
            ' The WHERE clause is fixed and uses only the @SpecialID parameter. The sort text is
            ' the only part joined in as plain text, which is why it is checked first.
            strSelect = "SELECT [SpecialID], [SpecialName], [SpecialTotal], " & _
                        "[SpecialEnabled] " & _
                        "FROM [PosSpecials] " & _
                        "WHERE [SpecialID] = @SpecialID " & _
                        "ORDER BY " & strOrderBy

            ' Set up the Select command object.
            Using objCommand As New SqlCommand(strSelect, scConnection)
                objCommand.CommandTimeout = 30
                objCommand.Parameters.AddWithValue("@SpecialID", guidSpecialID)

                ' Set up the data adapter and data table, then fill the data table.
                Using objAdapter As New SqlDataAdapter(objCommand)
                    GetDataTableSort = New clsDtPosSpecials
                    objAdapter.Fill(GetDataTableSort)
                End Using
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            ' Let thread aborts pass through unchanged.
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPosSpecials.GetDataTable: Error retrieving data from " & _
                                           "table ""PosSpecials"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Fills a new data set with every row of PosSpecials, unfiltered.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection) As clsDsPosSpecials
        ' Declare variables.
        Dim strSelect As String

        Try
            ' Build the SQL statement.
            strSelect = "SELECT [SpecialID], [SpecialName], [SpecialTotal], " & _
                        "[SpecialEnabled] " & _
                        "FROM [PosSpecials]"

            ' Set up the Select command object.
            Using objCommand As New SqlCommand(strSelect, scConnection)
                objCommand.CommandTimeout = 30

                ' Set up the data adapter and data set, then fill the data set.
                Using objAdapter As New SqlDataAdapter(objCommand)
                    ' The data set is created here and passed to the caller, who owns it. On
                    ' failure the function throws instead of returning a partly filled set.
                    GetDataSet = New clsDsPosSpecials
                    ' Rows go into the data set table named "PosSpecials". If the data set has no
                    ' table by that name, Fill creates one, so this name must match the data set's
                    ' own table for the typed table to receive the rows.
                    objAdapter.Fill(GetDataSet, "PosSpecials")
                End Using
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            ' Let thread aborts pass through unchanged.
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPosSpecials.GetDataSet: Error retrieving data from " & _
                                           "table ""PosSpecials"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Fills a new data set with every row, sorted by the checked clause.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
                                          ByVal scConnection As SqlConnection) As clsDsPosSpecials
        ' Declare variables.
        Dim strSelect As String

        Try
            ' Build the SQL statement.
            CheckOrderBy(strOrderBy)
            strSelect = "SELECT [SpecialID], [SpecialName], [SpecialTotal], " & _
                        "[SpecialEnabled] " & _
                        "FROM [PosSpecials] " & _
                        "ORDER BY " & strOrderBy

            ' Set up the Select command object.
            Using objCommand As New SqlCommand(strSelect, scConnection)
                objCommand.CommandTimeout = 30

                ' Set up the data adapter and data set, then fill the data set.
                Using objAdapter As New SqlDataAdapter(objCommand)
                    GetDataSetSort = New clsDsPosSpecials
                    objAdapter.Fill(GetDataSetSort, "PosSpecials")
                End Using
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            ' Let thread aborts pass through unchanged.
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPosSpecials.GetDataSet: Error retrieving data from " & _
                                           "table ""PosSpecials"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Data set form of the exact-match filter. Every value, string included, is compared with "=",
    ''' and no parameters returns all rows.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
                                      ByVal ParamArray aspParams() As SqlParameter) _
                                    As clsDsPosSpecials
        ' Declare variables.
        Dim objParams As New List(Of String)
        Dim strSelect As String

        Try
            ' Build the SQL statement and the selection parameters.
            strSelect = "SELECT [SpecialID], [SpecialName], [SpecialTotal], " & _
                        "[SpecialEnabled] " & _
                        "FROM [PosSpecials]"
            For Each objParam As SqlParameter In aspParams
                If Not objParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                                                   "Parameter: " & objParam.ParameterName)
                End If
                objParams.Add("[" & objParam.ParameterName.Trim(New Char() {"@"c}) & _
                              "] = " & objParam.ParameterName)
            Next
            If objParams.Count > 0 Then
                strSelect &= " WHERE " & Join(objParams.ToArray, " AND ")
            End If

            ' Set up the Select command object.
            Using objCommand As New SqlCommand(strSelect, scConnection)
                objCommand.CommandTimeout = 30
                objCommand.Parameters.AddRange(aspParams)

                ' Set up the data adapter and data set, then fill the data set.
                Using objAdapter As New SqlDataAdapter(objCommand)
                    GetDataSet = New clsDsPosSpecials
                    objAdapter.Fill(GetDataSet, "PosSpecials")
                End Using
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            ' Let thread aborts pass through unchanged.
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPosSpecials.GetDataSet: Error retrieving data from " & _
                                           "table ""PosSpecials"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Data set form of exact-match filtering with a checked sort. The WHERE clause is built first,
    ''' then ORDER BY is appended.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
                                          ByVal scConnection As SqlConnection, _
                                          ByVal ParamArray aspParams() As SqlParameter) _
                                        As clsDsPosSpecials
        ' Declare variables.
        Dim objParams As New List(Of String)
        Dim strSelect As String

        Try
            ' Build the SQL statement, the selection parameters, and the order parameters.
            strSelect = "SELECT [SpecialID], [SpecialName], [SpecialTotal], " & _
                        "[SpecialEnabled] " & _
                        "FROM [PosSpecials]"
            For Each objParam As SqlParameter In aspParams
                If Not objParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                                                   "Parameter: " & objParam.ParameterName)
                End If
                objParams.Add("[" & objParam.ParameterName.Trim(New Char() {"@"c}) & _
                              "] = " & objParam.ParameterName)
            Next
            If objParams.Count > 0 Then
                strSelect &= " WHERE " & Join(objParams.ToArray, " AND ")
            End If
            CheckOrderBy(strOrderBy)
            strSelect &= " ORDER BY " & strOrderBy

            ' Set up the Select command object.
            Using objCommand As New SqlCommand(strSelect, scConnection)
                objCommand.CommandTimeout = 30
                objCommand.Parameters.AddRange(aspParams)

                ' Set up the data adapter and data set, then fill the data set.
                Using objAdapter As New SqlDataAdapter(objCommand)
                    GetDataSetSort = New clsDsPosSpecials
                    objAdapter.Fill(GetDataSetSort, "PosSpecials")
                End Using
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            ' Let thread aborts pass through unchanged.
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPosSpecials.GetDataSet: Error retrieving data from " & _
                                           "table ""PosSpecials"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Data set form of the LIKE-or-equals filter. String values need their own wildcards to match
    ''' partial text.
    ''' </summary>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, _
                                      ByVal ParamArray aspParams() As SqlParameter) _
                                    As clsDsPosSpecials
        ' Declare variables.
        Dim objParams As New List(Of String)
        Dim strSelect As String

        Try
            ' Build the SQL statement and the selection parameters.
            strSelect = "SELECT [SpecialID], [SpecialName], [SpecialTotal], " & _
                        "[SpecialEnabled] " & _
                        "FROM [PosSpecials]"
            For Each objParam As SqlParameter In aspParams
                If Not objParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                                                   "Parameter: " & objParam.ParameterName)
                End If
                If TypeOf (objParam.Value) Is String Then
                    objParams.Add("[" & objParam.ParameterName.Trim(New Char() {"@"c}) & _
                                  "] LIKE " & objParam.ParameterName)
                Else
                    objParams.Add("[" & objParam.ParameterName.Trim(New Char() {"@"c}) & _
                                  "] = " & objParam.ParameterName)
                End If
            Next
            If objParams.Count > 0 Then
                strSelect &= " WHERE " & Join(objParams.ToArray, " AND ")
            End If

            ' Set up the Select command object.
            Using objCommand As New SqlCommand(strSelect, scConnection)
                objCommand.CommandTimeout = 30
                objCommand.Parameters.AddRange(aspParams)

                ' Set up the data adapter and data set, then fill the data set.
                Using objAdapter As New SqlDataAdapter(objCommand)
                    GetDataSetLike = New clsDsPosSpecials
                    objAdapter.Fill(GetDataSetLike, "PosSpecials")
                End Using
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            ' Let thread aborts pass through unchanged.
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPosSpecials.GetDataSet: Error retrieving data from " & _
                                           "table ""PosSpecials"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Data set form of the LIKE-or-equals filter with a checked sort clause appended after the
    ''' WHERE clause.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, _
                                          ByVal scConnection As SqlConnection, _
                                          ByVal ParamArray aspParams() As SqlParameter) _
                                        As clsDsPosSpecials
        ' Declare variables.
        Dim objParams As New List(Of String)
        Dim strSelect As String

        Try
            ' Build the SQL statement, the selection parameters, and the order parameters.
            strSelect = "SELECT [SpecialID], [SpecialName], [SpecialTotal], " & _
                        "[SpecialEnabled] " & _
                        "FROM [PosSpecials]"
            For Each objParam As SqlParameter In aspParams
                If Not objParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                                                   "Parameter: " & objParam.ParameterName)
                End If
                If TypeOf (objParam.Value) Is String Then
                    objParams.Add("[" & objParam.ParameterName.Trim(New Char() {"@"c}) & _
                                  "] LIKE " & objParam.ParameterName)
                Else
                    objParams.Add("[" & objParam.ParameterName.Trim(New Char() {"@"c}) & _
                                  "] = " & objParam.ParameterName)
                End If
            Next
            If objParams.Count > 0 Then
                strSelect &= " WHERE " & Join(objParams.ToArray, " AND ")
            End If
            CheckOrderBy(strOrderBy)
            strSelect &= " ORDER BY " & strOrderBy

            ' Set up the Select command object.
            Using objCommand As New SqlCommand(strSelect, scConnection)
                objCommand.CommandTimeout = 30
                objCommand.Parameters.AddRange(aspParams)

                ' Set up the data adapter and data set, then fill the data set.
                Using objAdapter As New SqlDataAdapter(objCommand)
                    GetDataSetLikeSort = New clsDsPosSpecials
                    objAdapter.Fill(GetDataSetLikeSort, "PosSpecials")
                End Using
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            ' Let thread aborts pass through unchanged.
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPosSpecials.GetDataSet: Error retrieving data from " & _
                                           "table ""PosSpecials"": " & ex.Message, ex)
        End Try
    End Function

#End Region

#Region " Private Shared Methods "

    ''' <summary>
    ''' Accepts only column names, each with an optional ASC or DESC, and needs at least one
    ''' name. "[SpecialName] DESC, [SpecialTotal]" passes; "SpecialName;" fails on the semicolon.
    ''' Nothing becomes an empty string, so it fails the one-or-more rule.
    ''' </summary>
    Private Shared Sub CheckOrderBy(ByVal strOrderBy As String)
        ' Allow only column names, brackets, dots, commas and spaces in the sort clause.
        If Not Regex.IsMatch(If(strOrderBy, String.Empty), SortListPattern) Then
            ' This is thrown inside the caller's Try, so the caller's general Catch wraps it
            ' again. The outer message then reads "...Error retrieving data from table
            ' "PosSpecials": Invalid sort order: ...".
            Throw New ApplicationException("Invalid sort order: " & strOrderBy)
        End If
    End Sub

#End Region

End Class
