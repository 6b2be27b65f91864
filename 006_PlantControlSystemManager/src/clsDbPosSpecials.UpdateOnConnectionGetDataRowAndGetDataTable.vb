Option Explicit On
Option Infer Off
Option Strict On

Partial Friend NotInheritable Class clsDbPosSpecials

    ' Field names

#Region "Update"
    ''' <summary>
    ''' Update one row in "PosSpecials".
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, _
                ByVal guidSpecialID As Guid, _
        ByVal strSpecialName As String, _
        ByVal decSpecialTotal As Decimal, _
        ByVal blnSpecialEnabled As Boolean)

        ' scConnection must already be open, and this method neither opens nor closes it. An id
        ' that matches no row updates nothing and raises no error, because the affected-row count
        ' is not checked.
        Dim strSqlUpdate As String
        Try
            ' Build SQL Update
            strSqlUpdate = "UPDATE [PosSpecials] SET " & _
                "[SpecialName] = @SpecialName, " & _
                "[SpecialTotal] = @SpecialTotal, " & _
                "[SpecialEnabled] = @SpecialEnabled " & _
                "WHERE [SpecialID] = @SpecialID"

            ' Create SQL command
            Using cmd As New SqlClient.SqlCommand(strSqlUpdate, scConnection)
                ' The timeout is in seconds. A statement that runs longer fails and is wrapped
                ' below.
                cmd.CommandTimeout = 30
                ' Add parameters
                cmd.Parameters.Add("@SpecialID", SqlDbType.UniqueIdentifier).Value = guidSpecialID
                ' The name is sent as non-Unicode varchar rather than nvarchar.
                cmd.Parameters.Add("@SpecialName", SqlDbType.VarChar).Value = strSpecialName
                ' SQL money keeps four decimal places and spans about ±922 trillion. A Decimal
                ' outside that range fails and surfaces through the ApplicationException below.
                cmd.Parameters.Add("@SpecialTotal", SqlDbType.Money).Value = decSpecialTotal
                cmd.Parameters.Add("@SpecialEnabled", SqlDbType.Bit).Value = blnSpecialEnabled
                ' Update record in database
                cmd.ExecuteNonQuery()
            End Using     ' cmd

        Catch exThreadAbort As Threading.ThreadAbortException

            ' This is caught when a report is cancelled
            Throw

        Catch ex As Exception
            ' Every other failure is wrapped with the method and table name, and the original is
            ' kept as InnerException. The ThreadAbortException catch above must stay first so that
            ' an abort is rethrown without being wrapped.
            Throw New ApplicationException("clsDbPosSpecials.Update: " _
                    & "Error updating record in table ""PosSpecials"": " _
                    & ex.Message, ex)

        End Try
    End Sub

    ''' <summary>
    ''' Update one row in "PosSpecials".
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, _
                ByVal drRow As clsDbPosSpecials.clsDrPosSpecials)

        Dim strSqlUpdate As String
        Try
            ' Build SQL Update
            strSqlUpdate = "UPDATE [PosSpecials] SET " & _
                "[SpecialName] = @SpecialName, " & _
                "[SpecialTotal] = @SpecialTotal, " & _
                "[SpecialEnabled] = @SpecialEnabled " & _
                "WHERE [SpecialID] = @SpecialID"

            ' Create SQL command
            Using cmd As New SqlClient.SqlCommand(strSqlUpdate, scConnection)
                cmd.CommandTimeout = 30
                ' Add parameters
                cmd.Parameters.Add("@SpecialID", SqlDbType.UniqueIdentifier).Value = drRow(FieldNameSpecialID)
                ' Values are read by column name as Object, so a DBNull in the row is sent as SQL
                ' NULL.
                cmd.Parameters.Add("@SpecialName", SqlDbType.VarChar).Value = drRow(FieldNameSpecialName)
                cmd.Parameters.Add("@SpecialTotal", SqlDbType.Money).Value = drRow(FieldNameSpecialTotal)
                cmd.Parameters.Add("@SpecialEnabled", SqlDbType.Bit).Value = drRow(FieldNameSpecialEnabled)
                ' Update record in database
                cmd.ExecuteNonQuery()
            End Using     ' cmd

        Catch exThreadAbort As Threading.ThreadAbortException

            ' This is caught when a report is cancelled
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPosSpecials.Update: " _
                    & "Error updating record in table ""PosSpecials"": " _
                    & ex.Message, ex)

        End Try
    End Sub

    ''' <summary>
    ''' Update one row in "PosSpecials".
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, _
            ByVal guidSpecialID As Guid, _
            ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        Dim strSqlUpdate As String
        Dim lstUpdateFields As New List(Of String)

        Try
            For Each sp As SqlClient.SqlParameter In aspParams
                ' Ensure parameter name begins with "@"
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & _
                        sp.ParameterName)
                End If
                ' The column name is taken from the parameter name without its leading '@'. For
                ' example, "@SpecialTotal" becomes "[SpecialTotal] = @SpecialTotal", so every
                ' parameter name must match a PosSpecials column. Several parameters are joined
                ' with ", " into one SET list. @SpecialID is added separately below for the WHERE
                ' clause, so the key itself is not set here.
                lstUpdateFields.Add("[" & sp.ParameterName.TrimStart("@"c) _
                    & "] = " & sp.ParameterName)
            Next

            ' Build SQL Update
            strSqlUpdate = "UPDATE [PosSpecials] SET " _
                & String.Join(", ", lstUpdateFields.ToArray) _
                & " WHERE [SpecialID] = @SpecialID"

            ' Create SQL command
            Using cmd As New SqlClient.SqlCommand(strSqlUpdate, scConnection)
                cmd.CommandTimeout = 30
                ' Add parameters
                cmd.Parameters.Add("@SpecialID", SqlDbType.UniqueIdentifier).Value = guidSpecialID
                ' Each SqlParameter becomes part of this command's collection. A SqlParameter
                ' instance that is already held by another command's collection cannot be added
                ' here.
                cmd.Parameters.AddRange(aspParams)
                ' Update record in database
                cmd.ExecuteNonQuery()
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException

            ' This is caught when a report is cancelled
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPosSpecials.Update: " _
                    & "Error updating record in table ""PosSpecials"": " _
                    & ex.Message, ex)

        End Try
    End Sub

    ''' <summary>
    ''' Update one row in "PosSpecials".
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, _
            ByVal stTransaction As SqlClient.SqlTransaction, _
            ByVal guidSpecialID As Guid, _
        ByVal strSpecialName As String, _
        ByVal decSpecialTotal As Decimal, _
        ByVal blnSpecialEnabled As Boolean)

        ' stTransaction must belong to scConnection. SqlClient refuses to run a command on a
        ' connection with a pending local transaction unless the command carries that transaction,
        ' so inside a transaction only these overloads can be used.
        Dim strSqlUpdate As String
        Try
            ' Build SQL Update
            strSqlUpdate = "UPDATE [PosSpecials] SET " & _
                "[SpecialName] = @SpecialName, " & _
                "[SpecialTotal] = @SpecialTotal, " & _
                "[SpecialEnabled] = @SpecialEnabled " & _
                "WHERE [SpecialID] = @SpecialID"

            ' Create SQL command
            Using cmd As New SqlClient.SqlCommand(strSqlUpdate, scConnection, stTransaction)
                cmd.CommandTimeout = 30
                ' Add parameters
                cmd.Parameters.Add("@SpecialID", SqlDbType.UniqueIdentifier).Value = guidSpecialID
                cmd.Parameters.Add("@SpecialName", SqlDbType.VarChar).Value = strSpecialName
                cmd.Parameters.Add("@SpecialTotal", SqlDbType.Money).Value = decSpecialTotal
                cmd.Parameters.Add("@SpecialEnabled", SqlDbType.Bit).Value = blnSpecialEnabled
                ' Update record in database
                cmd.ExecuteNonQuery()
            End Using     ' cmd

        Catch exThreadAbort As Threading.ThreadAbortException

            ' This is caught when a report is cancelled
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPosSpecials.Update: " _
                    & "Error updating record in table ""PosSpecials"": " _
                    & ex.Message, ex)

        End Try
    End Sub

    ''' <summary>
    ''' Update one row in "PosSpecials".
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, _
            ByVal stTransaction As SqlClient.SqlTransaction, _
                ByVal drRow As clsDbPosSpecials.clsDrPosSpecials)

        Dim strSqlUpdate As String
        Try
            ' Build SQL Update
            strSqlUpdate = "UPDATE [PosSpecials] SET " & _
                "[SpecialName] = @SpecialName, " & _
                "[SpecialTotal] = @SpecialTotal, " & _
                "[SpecialEnabled] = @SpecialEnabled " & _
                "WHERE [SpecialID] = @SpecialID"

            ' Create SQL command
            Using cmd As New SqlClient.SqlCommand(strSqlUpdate, scConnection, stTransaction)
                cmd.CommandTimeout = 30
                ' Add parameters
                cmd.Parameters.Add("@SpecialID", SqlDbType.UniqueIdentifier).Value = drRow(FieldNameSpecialID)
                ' Values come from the row by column name, and DBNull is passed through as SQL
                ' NULL.
                cmd.Parameters.Add("@SpecialName", SqlDbType.VarChar).Value = drRow(FieldNameSpecialName)
                cmd.Parameters.Add("@SpecialTotal", SqlDbType.Money).Value = drRow(FieldNameSpecialTotal)
                cmd.Parameters.Add("@SpecialEnabled", SqlDbType.Bit).Value = drRow(FieldNameSpecialEnabled)
                ' Update record in database
                cmd.ExecuteNonQuery()
            End Using     ' cmd

        Catch exThreadAbort As Threading.ThreadAbortException

            ' This is caught when a report is cancelled
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPosSpecials.Update: " _
                    & "Error updating record in table ""PosSpecials"": " _
                    & ex.Message, ex)

        End Try
    End Sub

    ''' <summary>
    ''' Update one row in "PosSpecials".
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, _
            ByVal stTransaction As SqlClient.SqlTransaction, _
            ByVal guidSpecialID As Guid, _
            ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        Dim strSqlUpdate As String
        Dim lstUpdateFields As New List(Of String)

        Try
            For Each sp As SqlClient.SqlParameter In aspParams
                ' Ensure parameter name begins with "@"
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & _
                        sp.ParameterName)
                End If
                ' Builds "[Column] = @Column" from each parameter name, as in the non-transaction
                ' overload. The names must match PosSpecials columns.
                lstUpdateFields.Add("[" & sp.ParameterName.TrimStart("@"c) _
                    & "] = " & sp.ParameterName)
            Next

            ' Build SQL Update
            strSqlUpdate = "UPDATE [PosSpecials] SET " _
                & String.Join(", ", lstUpdateFields.ToArray) _
                & " WHERE [SpecialID] = @SpecialID"

            ' Create SQL command
            Using cmd As New SqlClient.SqlCommand(strSqlUpdate, scConnection, stTransaction)
                cmd.CommandTimeout = 30
                ' Add parameters
                cmd.Parameters.Add("@SpecialID", SqlDbType.UniqueIdentifier).Value = guidSpecialID
                ' The caller's parameters join this command's collection. A SqlParameter instance
                ' already held by another command's collection cannot be added.
                cmd.Parameters.AddRange(aspParams)
                ' Update record in database
                cmd.ExecuteNonQuery()
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException

            ' This is caught when a report is cancelled
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPosSpecials.Update: " _
                    & "Error updating record in table ""PosSpecials"": " _
                    & ex.Message, ex)

        End Try
    End Sub

#End Region

#Region "GetDataRow"

    ''' <summary>
    ''' Get a single DataRow from "PosSpecials"
    ''' </summary>
    Friend Shared Function GetDataRow() _
            As clsDbPosSpecials.clsDrPosSpecials

        ' Stays Nothing when the table has no rows, so callers must test the result for Nothing.
        Dim drDataRow As clsDbPosSpecials.clsDrPosSpecials = Nothing

        Try
            ' Select the fields from table PosSpecials.
            Dim strSelectCmd As String = "SELECT [SpecialID], [SpecialName], " _
                & "[SpecialTotal], [SpecialEnabled] " _
                & "FROM [PosSpecials]"

            ' Each read opens its own connection from Connection.PcsConnectionString, so reads
            ' never take part in a caller's transaction and cannot see its uncommitted updates.
            Using cnt As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnt.Open()
                ' Create the SELECT Command
                Using cmd As New SqlClient.SqlCommand(strSelectCmd, cnt)
                    cmd.CommandTimeout = 30
                    ' Retrieve records from database
                    Using dad As New SqlClient.SqlDataAdapter(cmd)
                        Using dt As New clsDbPosSpecials.clsDtPosSpecials
                            dad.Fill(dt)
                            If dt.Rows.Count > 0 Then
                                ' There is no ORDER BY, so "first" is whichever row the server
                                ' returns first. The cast relies on clsDtPosSpecials producing
                                ' clsDrPosSpecials rows.
                                drDataRow = CType(dt.Rows(0), clsDbPosSpecials.clsDrPosSpecials)
                            End If
                        End Using     ' dt
                    End Using     ' dad
                End Using     ' cmd
                cnt.Close()
            End Using   ' cnt

        Catch exThreadAbort As Threading.ThreadAbortException

            ' This is caught when a report is cancelled
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPosSpecials.GetDataRow: Error retrieving data from table ""PosSpecials"": " _
                                           & ex.Message, ex)

        End Try

        Return drDataRow
    End Function

    ''' <summary>
    ''' Get a single DataRow from "PosSpecials"
    ''' </summary>
    Friend Shared Function GetDataRow( _
            ByVal ParamArray aspParams() As SqlClient.SqlParameter) _
            As clsDbPosSpecials.clsDrPosSpecials

        ' Stays Nothing when no row matches. When several rows match, only the first one returned
        ' is kept.
        Dim drDataRow As clsDbPosSpecials.clsDrPosSpecials = Nothing

        Try
            Dim strSelectCmd As String
            Dim sp As SqlClient.SqlParameter
            Dim lst As New List(Of String)

            ' Select the fields from table PosSpecials.
            strSelectCmd = "SELECT [SpecialID], [SpecialName], [SpecialTotal], [SpecialEnabled] " _
                & "FROM [PosSpecials]"

            ' Add WHERE condition if a parameter is supplied
            For Each sp In aspParams
                If Not sp.ParameterName.StartsWith("@") Then ' Ensure parameter name begins with "@"
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                ' Trim strips '@' from both ends of the name, so "@SpecialName" gives the
                ' condition "[SpecialName] = @SpecialName".
                lst.Add("[" & sp.ParameterName.Trim("@"c) _
                    & "] = " & sp.ParameterName) ' Add to list of WHERE conditions
            Next sp

            ' Add WHERE condition if a parameter is supplied
            If lst.Count > 0 Then
                ' Conditions are combined with AND. For example, two parameters give "WHERE
                ' [SpecialName] = @SpecialName AND [SpecialEnabled] = @SpecialEnabled". With no
                ' parameters there is no WHERE clause and the whole table is read.
                strSelectCmd = strSelectCmd & " WHERE " _
                    & Join(lst.ToArray, " AND ") ' Join conditions in building WHERE clause
            End If

            Using cnt As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnt.Open()
                ' Create the SELECT Command
                Using cmd As New SqlClient.SqlCommand(strSelectCmd, cnt)
                    cmd.CommandTimeout = 30
                    ' Add parameters if supplied
                    cmd.Parameters.AddRange(aspParams)
                    ' Retrieve records from database
                    Using dad As New SqlClient.SqlDataAdapter(cmd)
                        Using dt As New clsDbPosSpecials.clsDtPosSpecials
                            dad.Fill(dt)
                            If dt.Rows.Count > 0 Then
                                drDataRow = CType(dt.Rows(0), clsDbPosSpecials.clsDrPosSpecials)
                            End If
                        End Using     ' dt
                    End Using     ' dad
                End Using     ' cmd
                cnt.Close()
            End Using   ' cnt

        Catch exThreadAbort As Threading.ThreadAbortException

            ' This is caught when a report is cancelled
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPosSpecials.GetDataRow: Error retrieving data from table ""PosSpecials"": " _
                                           & ex.Message, ex)

        End Try

        Return drDataRow
    End Function


    ''' <summary>
    ''' Get a single DataRow from "PosSpecials" using LIKE keyword
    ''' </summary>
    Friend Shared Function GetDataRowLike( _
            ByVal ParamArray aspParams() As SqlClient.SqlParameter) _
            As clsDbPosSpecials.clsDrPosSpecials

        ' Stays Nothing when no row matches the pattern or values.
        Dim drDataRow As clsDbPosSpecials.clsDrPosSpecials = Nothing

        Try
            Dim strSelectCmd As String
            Dim sp As SqlClient.SqlParameter
            Dim lst As New List(Of String)

            ' Select the fields from table PosSpecials.
            strSelectCmd = "SELECT [SpecialID], [SpecialName], [SpecialTotal], [SpecialEnabled] " _
                & "FROM [PosSpecials]"

            ' Add WHERE condition if a parameter is supplied
            For Each sp In aspParams
                If Not sp.ParameterName.StartsWith("@") Then ' Ensure parameter name begins with "@"
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                ' Only String values use LIKE, so the caller supplies any wildcards. For example,
                ' "Rose%" matches every name starting with "Rose", and a value with no wildcard
                ' behaves like an equality test. Guid, Decimal and Boolean values still use "=".
                If TypeOf sp.Value Is String Then ' If parameter is a string, use LIKE comparison
                    lst.Add("[" & sp.ParameterName.Trim("@"c) _
                        & "] LIKE " & sp.ParameterName) ' Add to list of WHERE conditions
                Else
                    lst.Add("[" & sp.ParameterName.Trim("@"c) _
                        & "] = " & sp.ParameterName) ' Add to list of WHERE conditions
                End If
            Next sp

            ' Add WHERE condition if a parameter is supplied
            If lst.Count > 0 Then
                strSelectCmd = strSelectCmd & " WHERE " _
                    & Join(lst.ToArray, " AND ") ' Join conditions in building WHERE clause
            End If

            Using cnt As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnt.Open()
                ' Create the SELECT Command
                Using cmd As New SqlClient.SqlCommand(strSelectCmd, cnt)
                    cmd.CommandTimeout = 30
                    ' Add parameters
                    cmd.Parameters.AddRange(aspParams)
                    ' Retrieve records from database
                    Using dad As New SqlClient.SqlDataAdapter(cmd)
                        Using dt As New clsDbPosSpecials.clsDtPosSpecials
                            dad.Fill(dt)
                            If dt.Rows.Count > 0 Then
                                drDataRow = CType(dt.Rows(0), clsDbPosSpecials.clsDrPosSpecials)
                            End If
                        End Using     ' dt
                    End Using     ' dad
                End Using     ' cmd
                cnt.Close()
            End Using   ' cnt

        Catch exThreadAbort As Threading.ThreadAbortException

            ' This is caught when a report is cancelled
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPosSpecials.GetDataRow: Error retrieving data from table ""PosSpecials"": " _
                                           & ex.Message, ex)

        End Try

        Return drDataRow
    End Function


    ''' <summary>
    ''' Get a single DataRow from "PosSpecials"
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal guidSpecialID As Guid) _
            As clsDbPosSpecials.clsDrPosSpecials

        ' Stays Nothing when no row has this SpecialID.
        Dim drDataRow As clsDbPosSpecials.clsDrPosSpecials = Nothing

        Try
            ' Select the fields from table PosSpecials.
            Dim strSelectCmd As String = "SELECT [SpecialID], [SpecialName], " _
                & "[SpecialTotal], [SpecialEnabled] " _
                & "FROM [PosSpecials] " _
                & "WHERE [SpecialID] = @SpecialID"

            Using cnt As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnt.Open()
                ' Create the SELECT Command
                Using cmd As New SqlClient.SqlCommand(strSelectCmd, cnt)
                    cmd.CommandTimeout = 30
                    ' AddWithValue infers uniqueidentifier from the Guid value.
                    cmd.Parameters.AddWithValue("@SpecialID", guidSpecialID)
                    ' Retrieve records from database
                    Using dad As New SqlClient.SqlDataAdapter(cmd)
                        Using dt As New clsDbPosSpecials.clsDtPosSpecials
                            dad.Fill(dt)
                            If dt.Rows.Count > 0 Then
                                drDataRow = CType(dt.Rows(0), clsDbPosSpecials.clsDrPosSpecials)
                            End If
                        End Using     ' dt
                    End Using     ' dad
                End Using     ' cmd
                cnt.Close()
            End Using   ' cnt

        Catch exThreadAbort As Threading.ThreadAbortException

            ' This is caught when a report is cancelled
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPosSpecials.GetDataRow: Error retrieving data from table ""PosSpecials"": " _
                                           & ex.Message, ex)

        End Try

        Return drDataRow
    End Function

#End Region

#Region "GetDataTable"

    ''' <summary>
    ''' Get DataTable of all records from "PosSpecials"
    ''' </summary>
    Friend Shared Function GetDataTable() As clsDbPosSpecials.clsDtPosSpecials

        Dim dt As clsDbPosSpecials.clsDtPosSpecials

        Try
            ' Select all fields from the table PosSpecials.
            Dim strSelectCmd As String = "SELECT [SpecialID], [SpecialName], " _
                & "[SpecialTotal], [SpecialEnabled] " _
                & "FROM [PosSpecials]"

            Using cnt As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnt.Open()
                Using cmd As New SqlClient.SqlCommand(strSelectCmd, cnt)
                    cmd.CommandTimeout = 30
                    ' Fill the DataTable.
                    Using dad As New SqlClient.SqlDataAdapter(cmd)
                        ' The table is created only here. Any failure throws out of the method, so
                        ' dt is never returned unassigned.
                        dt = New clsDbPosSpecials.clsDtPosSpecials
                        dad.Fill(dt)
                    End Using     ' dad
                End Using     ' cmd
                cnt.Close()
            End Using   ' cnt

        Catch exThreadAbort As Threading.ThreadAbortException

            ' This is caught when a report is cancelled
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPosSpecials.GetDataTable: Error retrieving data from table ""PosSpecials"": " _
                                           & ex.Message, ex)

        End Try

        Return dt
    End Function

    ''' <summary>
    ''' Get DataTable of all records from "PosSpecials"
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) _
            As clsDbPosSpecials.clsDtPosSpecials

        Dim dt As clsDbPosSpecials.clsDtPosSpecials

        Try
            ' Only column names, brackets, commas and sort keywords are allowed
            If Not Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If

            ' Select all fields from the table PosSpecials.
            Dim strSelectCmd As String = "SELECT [SpecialID], [SpecialName], " _
                & "[SpecialTotal], [SpecialEnabled] " _
                & "FROM [PosSpecials]" _
                & " ORDER BY " & OrderByTerm(strOrderBy)

            Using cnt As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnt.Open()
                ' Create the SELECT Command
                Using cmd As New SqlClient.SqlCommand(strSelectCmd, cnt)
                    cmd.CommandTimeout = 30
                    ' Fill the DataTable.
                    Using dad As New SqlClient.SqlDataAdapter(cmd)
                        dt = New clsDbPosSpecials.clsDtPosSpecials
                        dad.Fill(dt)
                    End Using     ' dad
                End Using     ' cmd
                cnt.Close()
            End Using   ' cnt

        Catch exThreadAbort As Threading.ThreadAbortException

            ' This is caught when a report is cancelled
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPosSpecials.GetDataTable: Error retrieving data from table ""PosSpecials"": " _
                                           & ex.Message, ex)

        End Try

        Return dt
    End Function

    ''' <summary>
    ''' Get DataTable from "PosSpecials"
    ''' </summary>
    Friend Shared Function GetDataTable( _
            ByVal ParamArray aspParams() _
            As SqlClient.SqlParameter) _
             As clsDbPosSpecials.clsDtPosSpecials

        Dim dt As clsDbPosSpecials.clsDtPosSpecials

        Try
            Dim strSelectCmd As String
            Dim sp As SqlClient.SqlParameter
            Dim lst As New List(Of String)

            ' Select all fields from the table PosSpecials.
            strSelectCmd = "SELECT [SpecialID], [SpecialName], [SpecialTotal], [SpecialEnabled] " _
                & "FROM [PosSpecials]"

            ' Add WHERE condition if a parameter is supplied
            For Each sp In aspParams
                If Not sp.ParameterName.StartsWith("@") Then ' Ensure parameter name begins with "@"
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                lst.Add("[" & sp.ParameterName.Trim("@"c) _
                    & "] = " & sp.ParameterName) ' Add to list of WHERE conditions
            Next sp

            ' Add WHERE condition if a parameter is supplied
            If lst.Count > 0 Then
                strSelectCmd = strSelectCmd & " WHERE " _
                    & Join(lst.ToArray, " AND ") ' Join conditions in building WHERE clause
            End If

            Using cnt As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnt.Open()
                ' Create the SELECT Command
                Using cmd As New SqlClient.SqlCommand(strSelectCmd, cnt)
                    cmd.CommandTimeout = 30
                    ' Add parameters if supplied
                    cmd.Parameters.AddRange(aspParams)
                    ' Retrieve records from database
                    Using dad As New SqlClient.SqlDataAdapter(cmd)
                        ' With no parameters there is no WHERE clause and every row is returned.
                        ' If nothing matches, an empty table is returned rather than Nothing.
                        dt = New clsDbPosSpecials.clsDtPosSpecials
                        dad.Fill(dt)
                    End Using     ' dad
                End Using     ' cmd
                cnt.Close()
            End Using   ' cnt

        Catch exThreadAbort As Threading.ThreadAbortException

            ' This is caught when a report is cancelled
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPosSpecials.GetDataTable: Error retrieving data from table ""PosSpecials"": " _
                                           & ex.Message, ex)

        End Try

        Return dt
    End Function

    ''' <summary>
    ''' Get DataTable from "PosSpecials"
    ''' </summary>
    Friend Shared Function GetDataTableSort( _
        ByVal strOrderBy As String, _
        ByVal ParamArray aspParams() _
            As SqlClient.SqlParameter) _
             As clsDbPosSpecials.clsDtPosSpecials

        Dim dt As clsDbPosSpecials.clsDtPosSpecials

        Try
            Dim strSelectCmd As String
            Dim sp As SqlClient.SqlParameter
            Dim lst As New List(Of String)

            ' Select all fields from the table PosSpecials.
            strSelectCmd = "SELECT [SpecialID], [SpecialName], [SpecialTotal], [SpecialEnabled] " _
                & "FROM [PosSpecials]"

            ' Add WHERE condition if a parameter is supplied
            For Each sp In aspParams
                If Not sp.ParameterName.StartsWith("@") Then ' Ensure parameter name begins with "@"
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                lst.Add("[" & sp.ParameterName.Trim("@"c) _
                    & "] = " & sp.ParameterName) ' Add to list of WHERE conditions
            Next sp

            ' Add WHERE condition if a parameter is supplied
            If lst.Count > 0 Then
                strSelectCmd = strSelectCmd & " WHERE " _
                    & Join(lst.ToArray, " AND ") ' Join conditions in building WHERE clause
            End If

            ' Only column names, brackets, commas and sort keywords are allowed
            If Not Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If

            ' Build an ORDER BY clause
            strSelectCmd = strSelectCmd & " ORDER BY " & OrderByTerm(strOrderBy)

            Using cnt As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnt.Open()
                ' Create the SELECT Command
                Using cmd As New SqlClient.SqlCommand(strSelectCmd, cnt)
                    cmd.CommandTimeout = 30
                    ' Add parameters if supplied
                    cmd.Parameters.AddRange(aspParams)
                    ' Retrieve records from database
                    Using dad As New SqlClient.SqlDataAdapter(cmd)
                        dt = New clsDbPosSpecials.clsDtPosSpecials
                        dad.Fill(dt)
                    End Using     ' dad
                End Using     ' cmd
                cnt.Close()
            End Using   ' cnt

        Catch exThreadAbort As Threading.ThreadAbortException

            ' This is caught when a report is cancelled
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPosSpecials.GetDataTable: Error retrieving data from table ""PosSpecials"": " _
                                           & ex.Message, ex)

        End Try

        Return dt
    End Function

    ''' <summary>
    ''' Get DataTable from "PosSpecials"
    ''' </summary>
    Friend Shared Function GetDataTableLike( _
            ByVal ParamArray aspParams() _
            As SqlClient.SqlParameter) _
             As clsDbPosSpecials.clsDtPosSpecials

        Dim dt As clsDbPosSpecials.clsDtPosSpecials

        Try
            Dim strSelectCmd As String
            Dim sp As SqlClient.SqlParameter
            Dim lst As New List(Of String)

            ' Select all fields from the table PosSpecials.
            strSelectCmd = "SELECT [SpecialID], [SpecialName], [SpecialTotal], [SpecialEnabled] " _
                & "FROM [PosSpecials]"

            ' Add WHERE condition if a parameter is supplied
            For Each sp In aspParams
                If Not sp.ParameterName.StartsWith("@") Then ' Ensure parameter name begins with "@"
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                ' String values use LIKE, so a value such as "%Mix%" matches names containing
                ' "Mix". Values of every other type use "=". All conditions are combined with AND.
                If TypeOf sp.Value Is String Then ' If parameter is a string, use LIKE comparison
                    lst.Add("[" & sp.ParameterName.Trim("@"c) _
                        & "] LIKE " & sp.ParameterName) ' Add to list of WHERE conditions
                Else
                    lst.Add("[" & sp.ParameterName.Trim("@"c) _
                        & "] = " & sp.ParameterName) ' Add to list of WHERE conditions
                End If
            Next sp

            ' Add WHERE condition if a parameter is supplied
            If lst.Count > 0 Then
                strSelectCmd = strSelectCmd & " WHERE " _
                    & Join(lst.ToArray, " AND ") ' Join conditions in building WHERE clause
            End If

            Using cnt As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnt.Open()
                ' Create the SELECT Command
                Using cmd As New SqlClient.SqlCommand(strSelectCmd, cnt)
                    cmd.CommandTimeout = 30
                    ' Add parameters
                    cmd.Parameters.AddRange(aspParams)
                    ' Retrieve records from database
                    Using dad As New SqlClient.SqlDataAdapter(cmd)
                        ' An empty table is returned when no row matches.
                        dt = New clsDbPosSpecials.clsDtPosSpecials
                        dad.Fill(dt)
                    End Using     ' dad
                End Using     ' cmd
                cnt.Close()
            End Using   ' cnt

        Catch exThreadAbort As Threading.ThreadAbortException

            ' This is caught when a report is cancelled
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPosSpecials.GetDataTable: Error retrieving data from table ""PosSpecials"": " _
                                           & ex.Message, ex)

        End Try

        Return dt
    End Function

#End Region

End Class
