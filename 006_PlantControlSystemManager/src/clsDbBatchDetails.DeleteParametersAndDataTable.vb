Option Strict Off
Option Explicit On

Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbBatchDetails

#Region " Public Shared Functions - Data Manipulation (Delete) "
    
    ''' <summary>
    ''' Delete a row from the [BatchDetails] table.
    ''' </summary>
    Friend Shared Sub Delete(ByVal lngfldBatchDetailsID As Long)
        ' This overload opens and closes its own connection, so the delete runs and commits on its
        ' own and cannot join a caller's transaction.
        Const subName As String = "clsDbBatchDetails.Delete"

        ' An ID with no matching row deletes nothing and raises no error.
        Try
            
            '--Initialize the SQL statement.
            Const strSql As String = "DELETE FROM [BatchDetails] WHERE [fldBatchDetailsID] = @fldBatchDetailsID"

            '--Open the database connection.
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                '--We want to catch any SQL command exceptions.
                Using scCommand As New SqlCommand(strSql, scConnection)
                    ' The timeout is thirty seconds. A delete that runs longer raises a
                    ' SqlException, which the catch below wraps.
                    scCommand.CommandTimeout = 30

                    '--Add the existing parameters to the command.
                    scCommand.Parameters.AddWithValue("@fldBatchDetailsID", lngfldBatchDetailsID)

                    '--Execute the query.
                    scCommand.ExecuteNonQuery()

                    '--Close the SQL command.
                End Using

                '--Close the database connection.
                scConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            ' The exception is rethrown as it is so an abort keeps its type instead of being
            ' wrapped as ApplicationException.
            Throw

        Catch Ex As Exception
            ' Every other failure, including SQL errors and timeouts, reaches callers as
            ' ApplicationException. The message is prefixed with the method name, and the original
            ' is kept as InnerException.
            Throw New System.ApplicationException(subName & ": " & "Error deleting data from table ""BatchDetails"": " & Ex.Message, Ex)

        End Try

    End Sub
    
    ''' <summary>
    ''' Delete one or more rows from the [BatchDetails] table, via a WHERE clause on one or more columns.
    ''' </summary>
    Friend Shared Sub Delete(ParamArray ByVal aspParams() As SqlParameter)
        ' Each parameter becomes one equality test, and the tests are joined with AND. Pass new
        ' SqlParameter instances on every call, because an instance already held by one command's
        ' parameter collection cannot be added to another.
        Dim lstSqlParts As New List(Of String)
        Dim strSql As String
        Const subName As String = "clsDbBatchDetails.Delete"

        Try
            
            '--Initialize the SQL statement.
            strSql = "DELETE FROM [BatchDetails]"

            '--Open the database connection.
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                '--Loop through the parameters and add the WHERE clause for each parameter.
                For Each spCurrent As SqlParameter In aspParams
                    ' The name serves as both the placeholder and the column, so it must start
                    ' with '@' and, after it, match a column name exactly. This exception is
                    ' raised inside the Try and reaches the caller wrapped like any other failure.
                    If Not spCurrent.ParameterName.StartsWith("@") Then
                        Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
                    End If
                    ' The column name is the parameter name with the '@' trimmed. For example,
                    ' ParamfldBatchID(7) and ParamfldSizeID(2) give "DELETE FROM [BatchDetails]
                    ' WHERE [fldBatchID] = @fldBatchID AND [fldSizeID] = @fldSizeID".
                    lstSqlParts.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & "] = " & spCurrent.ParameterName)
                Next
                ' With no parameters the WHERE clause is left off, and every row in [BatchDetails]
                ' is deleted. A parameter holding DBNull gives "= NULL", which matches no rows
                ' under the default ANSI_NULLS setting.
                If lstSqlParts.Count > 0 Then
                    strSql &= " WHERE " & Join(lstSqlParts.ToArray(), " AND ")
                End If

                '--We want to catch any SQL command exceptions.
                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30

                    '--Add the existing parameters to the command.
                    scCommand.Parameters.AddRange(aspParams)

                    '--Execute the query.
                    scCommand.ExecuteNonQuery()

                    '--Close the SQL command.
                End Using

                '--Close the database connection.
                scConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch Ex As Exception
            Throw New System.ApplicationException(subName & ": " & "Error deleting data from table ""BatchDetails"": " & Ex.Message, Ex)

        End Try

    End Sub
    
    ''' <summary>
    ''' Delete a row from the [BatchDetails] table, using an existing SqlConnection.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal lngfldBatchDetailsID As Long)
        ' The caller owns scConnection. It must already be open, and it is neither opened nor
        ' closed here, so several calls can share it. If the connection has an active local
        ' transaction, SqlCommand refuses a command without it, so use the overload that takes
        ' stTransaction.
        Const subName As String = "clsDbBatchDetails.Delete"

        Try
            
            '--Initialize the SQL statement.
            Const strSql As String = "DELETE FROM [BatchDetails] WHERE [fldBatchDetailsID] = @fldBatchDetailsID"

            '--We want to catch any SQL command exceptions.
            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30

                '--Add the existing parameters to the command.
                scCommand.Parameters.AddWithValue("@fldBatchDetailsID", lngfldBatchDetailsID)

                '--Execute the query.
                scCommand.ExecuteNonQuery()

                '--Close the SQL command.
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch Ex As Exception
            Throw New System.ApplicationException(subName & ": " & "Error deleting data from table ""BatchDetails"": " & Ex.Message, Ex)

        End Try

    End Sub
    
    ''' <summary>
    ''' Delete one or more rows from the [BatchDetails] table, using an existing SqlConnection.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ParamArray ByVal aspParams() As SqlParameter)
        ' The WHERE clause is built the same way as in the overload that opens its own connection.
        ' An empty parameter list deletes every row.
        Dim lstSqlParts As New List(Of String)
        Dim strSql As String
        Const subName As String = "clsDbBatchDetails.Delete"

        Try
            
            '--Initialize the SQL statement.
            strSql = "DELETE FROM [BatchDetails]"

            '--Loop through the parameters and add the WHERE clause for each parameter.
            For Each spCurrent As SqlParameter In aspParams
                If Not spCurrent.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
                End If
                lstSqlParts.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & "] = " & spCurrent.ParameterName)
            Next
            If lstSqlParts.Count > 0 Then
                strSql &= " WHERE " & Join(lstSqlParts.ToArray(), " AND ")
            End If

            '--We want to catch any SQL command exceptions.
            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30

                '--Add the existing parameters to the command.
                scCommand.Parameters.AddRange(aspParams)

                '--Execute the query.
                scCommand.ExecuteNonQuery()

                '--Close the SQL command.
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch Ex As Exception
            Throw New System.ApplicationException(subName & ": " & "Error deleting data from table ""BatchDetails"": " & Ex.Message, Ex)

        End Try

    End Sub
    
    ''' <summary>
    ''' Delete a row from the [BatchDetails] table, using an existing SqlConnection and SqlTransaction.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldBatchDetailsID As Long)
        ' The command is enlisted in stTransaction, which must belong to scConnection. The delete
        ' becomes permanent only when the caller commits, and commit or rollback is left to the
        ' caller even when this method throws.
        Const subName As String = "clsDbBatchDetails.Delete"

        Try
            
            '--Initialize the SQL statement.
            Const strSql As String = "DELETE FROM [BatchDetails] WHERE [fldBatchDetailsID] = @fldBatchDetailsID"

            '--We want to catch any SQL command exceptions.
            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                '--Add the existing parameters to the command.
                scCommand.Parameters.AddWithValue("@fldBatchDetailsID", lngfldBatchDetailsID)

                '--Execute the query.
                scCommand.ExecuteNonQuery()

                '--Close the SQL command.
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch Ex As Exception
            Throw New System.ApplicationException(subName & ": " & "Error deleting data from table ""BatchDetails"": " & Ex.Message, Ex)

        End Try

    End Sub
    
    ''' <summary>
    ''' Delete one or more rows from the [BatchDetails] table, using an existing SqlConnection and SqlTransaction.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ParamArray ByVal aspParams() As SqlParameter)
        ' The WHERE clause is built as in the other parameter-list overloads, and the command is
        ' enlisted in stTransaction. An empty parameter list deletes every row inside that
        ' transaction.
        Dim lstSqlParts As New List(Of String)
        Dim strSql As String
        Const subName As String = "clsDbBatchDetails.Delete"

        Try
            
            '--Initialize the SQL statement.
            strSql = "DELETE FROM [BatchDetails]"

            '--Loop through the parameters and add the WHERE clause for each parameter.
            For Each spCurrent As SqlParameter In aspParams
                If Not spCurrent.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
                End If
                lstSqlParts.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & "] = " & spCurrent.ParameterName)
            Next
            If lstSqlParts.Count > 0 Then
                strSql &= " WHERE " & Join(lstSqlParts.ToArray(), " AND ")
            End If

            '--We want to catch any SQL command exceptions.
            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                '--Add the existing parameters to the command.
                scCommand.Parameters.AddRange(aspParams)

                '--Execute the query.
                scCommand.ExecuteNonQuery()

                '--Close the SQL command.
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch Ex As Exception
            Throw New System.ApplicationException(subName & ": " & "Error deleting data from table ""BatchDetails"": " & Ex.Message, Ex)

        End Try

    End Sub

#End Region

#Region " Public Shared Functions - Filter a DataTable "
    
    ''' <summary>
    ''' Filter a DataRow from a DataTable.
    ''' </summary>
    Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsDtBatchDetails, ParamArray ByVal aspParams() As SqlParameter) As clsDrBatchDetails
        ' This builds a DataTable.Select expression, not SQL. Values are written into the text
        ' instead of being bound, and column names appear without brackets. It returns the first
        ' matching row, or Nothing when none match.
        Dim lstSqlParts As New List(Of String)
        Const subName As String = "clsDbBatchDetails.LookupDataRowFromTable"

        Try
            
            '--Build the filter statement.
            For Each spCurrent As SqlParameter In aspParams
                If Not spCurrent.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
                End If

                ' String is tested first so that a numeric-looking string such as "123" stays a
                ' quoted text comparison instead of reaching IsNumeric. Single quotes are doubled,
                ' so O'Neil is written as 'O''Neil'.
                If TypeOf spCurrent.Value Is String Then
                    lstSqlParts.Add(spCurrent.ParameterName.Substring(1) & " = '" & CStr(spCurrent.Value).Replace("'", "''") & "'")
                ElseIf TypeOf spCurrent.Value Is Boolean Then
                    ' This is tested ahead of the numeric branch so the value is written as True
                    ' or False.
                    lstSqlParts.Add(spCurrent.ParameterName.Substring(1) & " = " & CStr(CBool(spCurrent.Value)))
                ElseIf TypeOf spCurrent.Value Is Date Then
                    lstSqlParts.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spCurrent.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spCurrent.Value))
                ElseIf IsNumeric(spCurrent.Value) Then
                    ' The invariant culture keeps '.' as the decimal separator. So 12.5 is written
                    ' as 12.5, even where the local culture would write 12,5, which the filter
                    ' would misread.
                    lstSqlParts.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, spCurrent.ParameterName.Substring(1) & " = {0}", spCurrent.Value))
                ElseIf TypeOf spCurrent.Value Is Guid Then
                    lstSqlParts.Add(spCurrent.ParameterName.Substring(1) & " = '" & spCurrent.Value.ToString() & "'")
                Else
                    ' Anything else is rejected, including DBNull.Value. Parameters built from an
                    ' empty Nullable or a Nothing status therefore cannot be used to look up rows.
                    Throw New System.ApplicationException("Cannot select by data type '" & spCurrent.Value.GetType().ToString() & "' on field [" & spCurrent.ParameterName.Substring(1) & "]")
                End If
            Next

            '--Filter the DataTabel.
            Dim dr() As clsDrBatchDetails = dtTable.Select(String.Join(" AND ", lstSqlParts.ToArray()))
            ' An empty parameter list gives an empty filter, which Select treats as no filter at
            ' all. In that case the first row of the whole table is returned.
            If dr Is Nothing OrElse dr.Length = 0 Then
                Return Nothing
            Else
                ' When several rows match, only the first in Select's order is returned, and the
                ' rest are ignored.
                Return dr(0)
            End If

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch Ex As Exception
            Throw New System.ApplicationException(subName & ": " & "Error filtering data in table ""BatchDetails"": " & Ex.Message, Ex)

        End Try

    End Function
    
    ''' <summary>
    ''' Filter one or more rows from a DataTable.
    ''' </summary>
    Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsDtBatchDetails, ParamArray ByVal aspParams() As SqlParameter) As clsDtBatchDetails
        ' The filter rules are the same as in LookupDataRowFromTable. The result is a new table
        ' holding copies, so edits to it do not reach dtTable.
        Dim lstSqlParts As New List(Of String)
        Const subName As String = "clsDbBatchDetails.LookupDataTableFromTable"

        Try
            ' The table is created up front so callers always get a table, empty when nothing
            ' matches and never Nothing.
            Dim dtReturn As New clsDtBatchDetails
            
            '--Build the filter statement.
            For Each spCurrent As SqlParameter In aspParams
                If Not spCurrent.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
                End If

                If TypeOf spCurrent.Value Is String Then
                    lstSqlParts.Add(spCurrent.ParameterName.Substring(1) & " = '" & CStr(spCurrent.Value).Replace("'", "''") & "'")
                ElseIf TypeOf spCurrent.Value Is Boolean Then
                    lstSqlParts.Add(spCurrent.ParameterName.Substring(1) & " = " & CStr(CBool(spCurrent.Value)))
                ElseIf TypeOf spCurrent.Value Is Date Then
                    lstSqlParts.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spCurrent.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spCurrent.Value))
                ElseIf IsNumeric(spCurrent.Value) Then
                    lstSqlParts.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, spCurrent.ParameterName.Substring(1) & " = {0}", spCurrent.Value))
                ElseIf TypeOf spCurrent.Value Is Guid Then
                    lstSqlParts.Add(spCurrent.ParameterName.Substring(1) & " = '" & spCurrent.Value.ToString() & "'")
                Else
                    Throw New System.ApplicationException("Cannot select by data type '" & spCurrent.Value.GetType().ToString() & "' on field [" & spCurrent.ParameterName.Substring(1) & "]")
                End If
            Next

            '--Filter the DataTable and return the filtered DataTable.
            Dim dr() As clsDrBatchDetails = dtTable.Select(String.Join(" AND ", lstSqlParts.ToArray()))
            If Not dr Is Nothing Then
                For Each drCurrent As clsDrBatchDetails In dr
                    ' ImportRow copies each row's values together with its RowState and original
                    ' version. A row that is still Added or Modified keeps that state in the copy.
                    dtReturn.ImportRow(drCurrent)
                Next
            End If
            Return dtReturn

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch Ex As Exception
            Throw New System.ApplicationException(subName & ": " & "Error filtering data in table ""BatchDetails"": " & Ex.Message, Ex)

        End Try

    End Function

#End Region

#Region " Public Shared Functions - SqlParameter "
    
    ''' <summary>
    ''' Create a parameter for the [fldBatchDetailsID] column.
    ''' </summary>
    Friend Shared Function ParamfldBatchDetailsID(ByVal lngfldBatchDetailsID As Long) As SqlParameter
        ' The name must match the column, because Delete and the lookups derive the column name
        ' from it.
        Return New SqlParameter With { _
            .ParameterName = "@fldBatchDetailsID", _
            .SqlDbType = SqlDbType.BigInt, _
            .Value = lngfldBatchDetailsID _
        }
    End Function
    
    ''' <summary>
    ''' Create a parameter for the [fldBatchDetailsDate] column.
    ''' </summary>
    Friend Shared Function ParamfldBatchDetailsDate(ByVal dtfldBatchDetailsDate As Date) As SqlParameter
        Return New SqlParameter With { _
            .ParameterName = "@fldBatchDetailsDate", _
            .SqlDbType = SqlDbType.DateTime, _
            .Value = dtfldBatchDetailsDate _
        }
    End Function
    
    ''' <summary>
    ''' Create a parameter for the [fldKillNumber] column.
    ''' </summary>
    Friend Shared Function ParamfldKillNumber(ByVal lngfldKillNumber As Long) As SqlParameter
        Return New SqlParameter With { _
            .ParameterName = "@fldKillNumber", _
            .SqlDbType = SqlDbType.BigInt, _
            .Value = lngfldKillNumber _
        }
    End Function
    
    ''' <summary>
    ''' Create a parameter for the [fldSizeID] column.
    ''' </summary>
    Friend Shared Function ParamfldSizeID(ByVal lngfldSizeID As Long) As SqlParameter
        Return New SqlParameter With { _
            .ParameterName = "@fldSizeID", _
            .SqlDbType = SqlDbType.BigInt, _
            .Value = lngfldSizeID _
        }
    End Function
    
    ''' <summary>
    ''' Create a parameter for the [fldBatchDetailsWeight] column.
    ''' </summary>
    Friend Shared Function ParamfldBatchDetailsWeight(ByVal decfldBatchDetailsWeight As Decimal) As SqlParameter
        ' The SQL money type stores four decimal places, so a weight with more digits is rounded
        ' on its way to the server.
        Return New SqlParameter With { _
            .ParameterName = "@fldBatchDetailsWeight", _
            .SqlDbType = SqlDbType.Money, _
            .Value = decfldBatchDetailsWeight _
        }
    End Function
    
    ''' <summary>
    ''' Create a parameter for the [fldBatchID] column.
    ''' </summary>
    Friend Shared Function ParamfldBatchID(ByVal lngfldBatchID As Long) As SqlParameter
        Return New SqlParameter With { _
            .ParameterName = "@fldBatchID", _
            .SqlDbType = SqlDbType.BigInt, _
            .Value = lngfldBatchID _
        }
    End Function
    
    ''' <summary>
    ''' Create a parameter for the [fldBatchDetailsPrice] column.
    ''' </summary>
    Friend Shared Function ParamfldBatchDetailsPrice(ByVal decfldBatchDetailsPrice As Decimal) As SqlParameter
        Return New SqlParameter With { _
            .ParameterName = "@fldBatchDetailsPrice", _
            .SqlDbType = SqlDbType.Decimal, _
            .Value = decfldBatchDetailsPrice _
        }
    End Function
    
    ''' <summary>
    ''' Create a parameter for the [fldBatchDetailsKillFee] column.
    ''' </summary>
    Friend Shared Function ParamfldBatchDetailsKillFee(ByVal decfldBatchDetailsKillFee As Decimal) As SqlParameter
        Return New SqlParameter With { _
            .ParameterName = "@fldBatchDetailsKillFee", _
            .SqlDbType = SqlDbType.Decimal, _
            .Value = decfldBatchDetailsKillFee _
        }
    End Function
    
    ''' <summary>
    ''' Create a parameter for the [fldBatchDetailsBoningFee] column.
    ''' </summary>
    Friend Shared Function ParamfldBatchDetailsBoningFee(ByVal decfldBatchDetailsBoningFee As Decimal) As SqlParameter
        Return New SqlParameter With { _
            .ParameterName = "@fldBatchDetailsBoningFee", _
            .SqlDbType = SqlDbType.Decimal, _
            .Value = decfldBatchDetailsBoningFee _
        }
    End Function
    
    ''' <summary>
    ''' Create a parameter for the [fldBatchDetailsHideRabate] column.
    ''' </summary>
    Friend Shared Function ParamfldBatchDetailsHideRabate(ByVal decfldBatchDetailsHideRabate As Decimal) As SqlParameter
        Return New SqlParameter With { _
            .ParameterName = "@fldBatchDetailsHideRabate", _
            .SqlDbType = SqlDbType.Decimal, _
            .Value = decfldBatchDetailsHideRabate _
        }
    End Function
    
    ''' <summary>
    ''' Create a parameter for the [fldBatchDetailsOffalCharge] column.
    ''' </summary>
    Friend Shared Function ParamfldBatchDetailsOffalCharge(ByVal decfldBatchDetailsOffalCharge As Nullable(Of Decimal)) As SqlParameter
        Dim spReturn As New SqlParameter

        spReturn.ParameterName = "@fldBatchDetailsOffalCharge"
        spReturn.SqlDbType = SqlDbType.Decimal

        ' No value becomes DBNull, so the column is written as NULL. In an equality test that
        ' matches no rows, and the lookups reject it.
        If Not decfldBatchDetailsOffalCharge.HasValue Then
            spReturn.Value = DBNull.Value
        Else
            spReturn.Value = decfldBatchDetailsOffalCharge
        End If

        Return spReturn
    End Function
    
    ''' <summary>
    ''' Create a parameter for the [BatchDetailsStatus] column.
    ''' </summary>
    Friend Shared Function ParamBatchDetailsStatus(ByVal strBatchDetailsStatus As String) As SqlParameter
        Dim spReturn As New SqlParameter

        spReturn.ParameterName = "@BatchDetailsStatus"
        spReturn.SqlDbType = SqlDbType.NVarChar

        ' Only Nothing maps to NULL; an empty string is sent as an empty string.
        If strBatchDetailsStatus Is Nothing Then
            spReturn.Value = DBNull.Value
        Else
            spReturn.Value = strBatchDetailsStatus
        End If

        Return spReturn
    End Function
    
    ''' <summary>
    ''' Create a parameter for the [BatchDetailsStatus] column.
    ''' </summary>
    Friend Shared Function LikeParamBatchDetailsStatus(ByVal strBatchDetailsStatus As String) As SqlParameter
        ' The text is wrapped for a contains match, and any '%', '_' or '[' in the input is
        ' escaped as [%], [_] or [[] so it is taken literally: "A%B" becomes "%A[%]B%". The input
        ' must not be Nothing. The parameter has the same name as ParamBatchDetailsStatus, but
        ' Delete and the lookups here compare with '=', where the wildcards are matched as plain
        ' characters.
        Return New SqlParameter With { _
            .ParameterName = "@BatchDetailsStatus", _
            .SqlDbType = SqlDbType.NVarChar, _
            .Value = "%" & EscapeLikeWildcards(strBatchDetailsStatus) & "%" _
        }
    End Function
    
    ''' <summary>
    ''' Create a parameter for the [BatchDetailsHotWgt] column.
    ''' </summary>
    Friend Shared Function ParamBatchDetailsHotWgt(ByVal decBatchDetailsHotWgt As Nullable(Of Decimal)) As SqlParameter
        Dim spReturn As New SqlParameter

        spReturn.ParameterName = "@BatchDetailsHotWgt"
        spReturn.SqlDbType = SqlDbType.Decimal

        ' NULL is handled the same way as in ParamfldBatchDetailsOffalCharge.
        If Not decBatchDetailsHotWgt.HasValue Then
            spReturn.Value = DBNull.Value
        Else
            spReturn.Value = decBatchDetailsHotWgt
        End If

        Return spReturn
    End Function

#End Region
    
    ''' <summary>
    ''' DataTable for the [BatchDetails] table.
    ''' </summary>
    Friend Partial Class clsDtBatchDetails
        Inherits TypedTableBase(Of clsDrBatchDetails)
    
        Private m_dcfldBatchDetailsID As DataColumn
        Private m_dcfldBatchDetailsDate As DataColumn
        Private m_dcfldKillNumber As DataColumn
        Private m_dcfldSizeID As DataColumn
        Private m_dcfldBatchDetailsWeight As DataColumn
        Private m_dcfldBatchID As DataColumn
        Private m_dcfldBatchDetailsPrice As DataColumn
        Private m_dcfldBatchDetailsKillFee As DataColumn
        Private m_dcfldBatchDetailsBoningFee As DataColumn
        Private m_dcfldBatchDetailsHideRabate As DataColumn
        Private m_dcfldBatchDetailsOffalCharge As DataColumn
        Private m_dcBatchDetailsStatus As DataColumn
        Private m_dcBatchDetailsHotWgt As DataColumn

        Public Sub New()
            MyBase.New()
            Me.TableName = "BatchDetails"
            Me.BeginInit()
            Me.InitClass()
            Me.EndInit()
        End Sub

        ''' <summary>
        ''' The table must belong to a DataSet, since that DataSet is read for each comparison.
        ''' CaseSensitive, Locale and Namespace are copied only when they differ from the DataSet's,
        ''' so otherwise this table follows the DataSet it is added to. No columns are copied here.
        ''' </summary>
        Friend Sub New(ByVal table As DataTable)
            Me.TableName = table.TableName
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then
                Me.Locale = table.Locale
            End If
            If (table.Namespace <> table.DataSet.Namespace) Then
                Me.Namespace = table.Namespace
            End If
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub

        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            Me.InitVars()
        End Sub

#Region " Properties "
    
        ''' <summary>
        ''' Returns the [fldBatchDetailsID] column.
        ''' </summary>
        Public ReadOnly Property fldBatchDetailsIDColumn() As DataColumn
            Get
                Return Me.m_dcfldBatchDetailsID
            End Get
        End Property
    
        ''' <summary>
        ''' Returns the [fldBatchDetailsDate] column.
        ''' </summary>
        Public ReadOnly Property fldBatchDetailsDateColumn() As DataColumn
            Get
                Return Me.m_dcfldBatchDetailsDate
            End Get
        End Property
    
        ''' <summary>
        ''' Returns the [fldKillNumber] column.
        ''' </summary>
        Public ReadOnly Property fldKillNumberColumn() As DataColumn
            Get
                Return Me.m_dcfldKillNumber
            End Get
        End Property
    
        ''' <summary>
        ''' Returns the [fldSizeID] column.
        ''' </summary>
        Public ReadOnly Property fldSizeIDColumn() As DataColumn
            Get
                Return Me.m_dcfldSizeID
            End Get
        End Property
    
        ''' <summary>
        ''' Returns the [fldBatchDetailsWeight] column.
        ''' </summary>
        Public ReadOnly Property fldBatchDetailsWeightColumn() As DataColumn
            Get
                Return Me.m_dcfldBatchDetailsWeight
            End Get
        End Property
    
        ''' <summary>
        ''' Returns the [fldBatchID] column.
        ''' </summary>
        Public ReadOnly Property fldBatchIDColumn() As DataColumn
            Get
                Return Me.m_dcfldBatchID
            End Get
        End Property
    
        ''' <summary>
        ''' Returns the [fldBatchDetailsPrice] column.
        ''' </summary>
        Public ReadOnly Property fldBatchDetailsPriceColumn() As DataColumn
            Get
                Return Me.m_dcfldBatchDetailsPrice
            End Get
        End Property
    
        ''' <summary>
        ''' Returns the [fldBatchDetailsKillFee] column.
        ''' </summary>
        Public ReadOnly Property fldBatchDetailsKillFeeColumn() As DataColumn
            Get
                Return Me.m_dcfldBatchDetailsKillFee
            End Get
        End Property
    
        ''' <summary>
        ''' Returns the [fldBatchDetailsBoningFee] column.
        ''' </summary>
        Public ReadOnly Property fldBatchDetailsBoningFeeColumn() As DataColumn
            Get
                Return Me.m_dcfldBatchDetailsBoningFee
            End Get
        End Property
    
        ''' <summary>
        ''' Returns the [fldBatchDetailsHideRabate] column.
        ''' </summary>
        Public ReadOnly Property fldBatchDetailsHideRabateColumn() As DataColumn
            Get
                Return Me.m_dcfldBatchDetailsHideRabate
            End Get
        End Property
    
        ''' <summary>
        ''' Returns the [fldBatchDetailsOffalCharge] column.
        ''' </summary>
        Public ReadOnly Property fldBatchDetailsOffalChargeColumn() As DataColumn
            Get
                Return Me.m_dcfldBatchDetailsOffalCharge
            End Get
        End Property
    
        ''' <summary>
        ''' Returns the [BatchDetailsStatus] column.
        ''' </summary>
        Public ReadOnly Property BatchDetailsStatusColumn() As DataColumn
            Get
                Return Me.m_dcBatchDetailsStatus
            End Get
        End Property
    
        ''' <summary>
        ''' Returns the [BatchDetailsHotWgt] column.
        ''' </summary>
        Public ReadOnly Property BatchDetailsHotWgtColumn() As DataColumn
            Get
                Return Me.m_dcBatchDetailsHotWgt
            End Get
        End Property
    
        ''' <summary>
        ''' Returns the count of DataRows in this DataTable.
        ''' </summary>
        Public ReadOnly Property Count() As Int32
            Get
                ' This is the same as Rows.Count, so rows marked Deleted but not yet accepted are
                ' included.
                Return Me.Rows.Count
            End Get
        End Property
    
        ''' <summary>
        ''' Returns the DataRow at the spcified index.
        ''' </summary>
        Public Default ReadOnly Property Item(ByVal index As Integer) As clsDrBatchDetails
            Get
                ' An index outside 0 to Count - 1 raises IndexOutOfRangeException from Rows.
                Return CType(Me.Rows(index), clsDrBatchDetails)
            End Get
        End Property

#End Region

#Region " Events "
    
        ''' <summary>
        ''' Subscribe to this event to be notified when a change is being made to a DataRow in this DataTable.
        ''' </summary>
        Public Event BatchDetailsRowChanging As BatchDetailsRowChangeEventHandler
        
        ''' <summary>
        ''' Subscribe to this event to be notified when a change has been made to a DataRow in this DataTable.
        ''' </summary>
        Public Event BatchDetailsRowChanged As BatchDetailsRowChangeEventHandler
        
        ''' <summary>
        ''' Subscribe to this event to be notified when a DataRow in this DataTable is being deleted.
        ''' </summary>
        Public Event BatchDetailsRowDeleting As BatchDetailsRowChangeEventHandler
        
#End Region
    
    End Class
    
End Class
