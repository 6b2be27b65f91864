Partial Friend NotInheritable Class clsDbSalesShift

#Region "Delete methods"

    ''' <summary>
    ''' Deletes data from table "SalesShift".
    ''' </summary>
    ''' <param name="aspParams">A variable number of SqlParameter arguments</param>
    Friend Shared Sub Delete(ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter)
        Try
            Dim ssSqlStatement As String
            Dim aspParam As System.Data.SqlClient.SqlParameter
            Dim lsWhere As New System.Collections.Generic.List(Of String)
            ssSqlStatement = "DELETE FROM [SalesShift]"
            ' This overload opens and disposes its own connection, so it cannot take part in a
            ' caller's transaction.
            Using scConnection As New System.Data.SqlClient.SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                ' Add each parameter to the WHERE clause
                For Each aspParam In aspParams
                    If Not aspParam.ParameterName.StartsWith("@") Then
                        Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                    End If
                    ' The column name is the parameter name with '@' trimmed from both ends, so
                    ' "@fldSalesShiftID" yields "[fldSalesShiftID] = @fldSalesShiftID". The
                    ' parameter name must therefore match a column name exactly.
                    lsWhere.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
                Next
                ' With no parameters the WHERE clause is left off and the statement deletes every
                ' row in SalesShift.
                If lsWhere.Count > 0 Then ssSqlStatement &= " WHERE " & Join(lsWhere.ToArray, " AND ")
                Using scCommand As New System.Data.SqlClient.SqlCommand(ssSqlStatement, scConnection)
                    ' CommandTimeout is measured in seconds.
                    scCommand.CommandTimeout = 30
                    ' A SqlParameter can belong to only one parameter collection at a time, so the
                    ' same parameter objects cannot be passed to a second Delete call. Build fresh
                    ' ones for each call.
                    scCommand.Parameters.AddRange(aspParams)
                    scCommand.ExecuteNonQuery()
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' ThreadAbortException is rethrown unchanged so an abort is not reported as a data
            ' error. Other exceptions are wrapped with the method name, and the original is kept
            ' as the inner exception.
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbSalesShift.Delete: Error deleting data from table ""SalesShift"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes one row from table "SalesShift".
    ''' </summary>
    ''' <param name="scConnection">An open database connection</param>
    ''' <param name="lngfldSalesShiftID">A value for column [fldSalesShiftID] with data type BigInt</param>
    Friend Shared Sub Delete(ByVal scConnection As System.Data.SqlClient.SqlConnection, _
        ByVal lngfldSalesShiftID As Long)
        Try
            Dim ssSqlStatement As String = "DELETE FROM [SalesShift] WHERE [fldSalesShiftID] = @fldSalesShiftID"
            ' The caller owns the connection, which must already be open and is not closed here.
            ' If the connection has a pending local transaction, use the transaction overload,
            ' because SqlClient refuses a command without one.
            Using scCommand As New System.Data.SqlClient.SqlCommand(ssSqlStatement, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@fldSalesShiftID", lngfldSalesShiftID)
                scCommand.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbSalesShift.Delete: Error deleting data from table ""SalesShift"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes data from table "SalesShift".
    ''' </summary>
    ''' <param name="scConnection">An open database connection</param>
    ''' <param name="aspParams">A variable number of SqlParameter arguments</param>
    Friend Shared Sub Delete(ByVal scConnection As System.Data.SqlClient.SqlConnection, _
        ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter)
        Try
            Dim ssSqlStatement As String
            Dim aspParam As System.Data.SqlClient.SqlParameter
            Dim lsWhere As New System.Collections.Generic.List(Of String)
            ssSqlStatement = "DELETE FROM [SalesShift]"
            ' Add each parameter to the WHERE clause
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                ' The column name is the parameter name with '@' trimmed from both ends, so it
                ' must match a column exactly.
                lsWhere.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
            Next
            ' With no parameters the WHERE clause is left off and every row in SalesShift is
            ' deleted.
            If lsWhere.Count > 0 Then ssSqlStatement &= " WHERE " & Join(lsWhere.ToArray, " AND ")
            ' The caller owns the connection, which must already be open and is not closed here.
            Using scCommand As New System.Data.SqlClient.SqlCommand(ssSqlStatement, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                scCommand.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbSalesShift.Delete: Error deleting data from table ""SalesShift"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes one row from table "SalesShift".
    ''' </summary>
    ''' <param name="scConnection">An open database connection</param>
    ''' <param name="stTransaction">A SQL transaction</param>
    ''' <param name="lngfldSalesShiftID">A value for column [fldSalesShiftID] with data type BigInt</param>
    Friend Shared Sub Delete(ByVal scConnection As System.Data.SqlClient.SqlConnection, _
        ByVal stTransaction As System.Data.SqlClient.SqlTransaction, _
        ByVal lngfldSalesShiftID As Long)
        Try
            Dim ssSqlStatement As String = "DELETE FROM [SalesShift] WHERE [fldSalesShiftID] = @fldSalesShiftID"
            ' The transaction must belong to scConnection, and the caller decides whether to
            ' commit or roll back.
            Using scCommand As New System.Data.SqlClient.SqlCommand(ssSqlStatement, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@fldSalesShiftID", lngfldSalesShiftID)
                scCommand.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbSalesShift.Delete: Error deleting data from table ""SalesShift"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes data from table "SalesShift".
    ''' </summary>
    ''' <param name="scConnection">An open database connection</param>
    ''' <param name="stTransaction">A SQL transaction</param>
    ''' <param name="aspParams">A variable number of SqlParameter arguments</param>
    Friend Shared Sub Delete(ByVal scConnection As System.Data.SqlClient.SqlConnection, _
        ByVal stTransaction As System.Data.SqlClient.SqlTransaction, _
        ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter)
        Try
            Dim ssSqlStatement As String
            Dim aspParam As System.Data.SqlClient.SqlParameter
            Dim lsWhere As New System.Collections.Generic.List(Of String)
            ssSqlStatement = "DELETE FROM [SalesShift]"
            ' Add each parameter to the WHERE clause
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                ' The column name is the parameter name with '@' trimmed from both ends, so it
                ' must match a column exactly.
                lsWhere.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
            Next
            ' With no parameters the WHERE clause is left off and every row in SalesShift is
            ' deleted.
            If lsWhere.Count > 0 Then ssSqlStatement &= " WHERE " & Join(lsWhere.ToArray, " AND ")
            ' The transaction must belong to scConnection, and the caller decides whether to
            ' commit or roll back.
            Using scCommand As New System.Data.SqlClient.SqlCommand(ssSqlStatement, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                scCommand.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbSalesShift.Delete: Error deleting data from table ""SalesShift"": " & ex.Message, ex)
        End Try
    End Sub

#End Region

#Region "LookupDataRow methods"

    ''' <summary>
    ''' Returns one row of data from the supplied DataTable,
    ''' filtered by the supplied parameters.
    ''' </summary>
    ''' <param name="dtTable">A SalesShift table</param>
    ''' <param name="aspParams">A variable number of SqlParameter arguments</param>
    ''' <returns>One row of type clsDrSalesShift, or Nothing if no rows match.</returns>
    Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsDtSalesShift, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDrSalesShift
        Dim lsFilter As New System.Collections.Generic.List(Of String)
        Try
            Dim asp As System.Data.SqlClient.SqlParameter
            Dim drRows() As clsDrSalesShift
            For Each asp In aspParams
                If Not asp.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & asp.ParameterName)
                End If
                ' String is tested before IsNumeric so that a value such as "42" stays a quoted
                ' string comparison.
                If TypeOf (asp.Value) Is String Then
                    ' Single quotes are doubled for the DataTable expression parser, so it's
                    ' becomes 'it''s'.
                    lsFilter.Add(asp.ParameterName.Substring(1) & " = '" & CStr(asp.Value).Replace("'", "''") & "'")
                ElseIf TypeOf (asp.Value) Is System.Boolean Then
                    ' The text "True" or "False" is what DataTable expressions accept as a boolean
                    ' literal.
                    lsFilter.Add(asp.ParameterName.Substring(1) & " = " & CStr(CBool(asp.Value)))
                ElseIf TypeOf (asp.Value) Is System.DateTime Then
                    ' The invariant culture renders {0} in the month/day/year pattern that
                    ' DataTable expressions read between # marks, whatever the machine's regional
                    ' settings.
                    lsFilter.Add(System.String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, asp.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", asp.Value))
                ElseIf IsNumeric(asp.Value) Then
                    ' The invariant number format keeps '.' as the decimal separator that the
                    ' expression parser expects.
                    lsFilter.Add(System.String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, asp.ParameterName.Substring(1) & " = {0}", asp.Value))
                ElseIf TypeOf (asp.Value) Is System.Guid Then
                    lsFilter.Add(asp.ParameterName.Substring(1) & " = '" & asp.Value.ToString & "'")
                Else
                    ' DBNull values land here, so a filter on null is rejected. A Nothing value
                    ' fails on GetType and surfaces as the wrapped error below.
                    Throw New System.ApplicationException("Cannot select by data type '" & asp.Value.GetType.ToString & "' on field [" & asp.ParameterName.Substring(1) & "]")
                End If
            Next
            ' With no parameters the filter string is empty and Select returns every row.
            drRows = DirectCast(dtTable.Select(System.String.Join(" AND ", lsFilter.ToArray)), clsDrSalesShift())
            If drRows Is Nothing OrElse drRows.Length = 0 Then Return Nothing
            ' Only the first match is returned, and any further matches are ignored.
            Return drRows(0)
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbSalesShift.LookupDataRowFromTable: Error filtering data in table ""SalesShift"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns one or more rows of data from the supplied DataTable,
    ''' filtered by the supplied parameters.
    ''' </summary>
    ''' <param name="dtTable">A SalesShift table</param>
    ''' <param name="aspParams">A variable number of SqlParameter arguments</param>
    ''' <returns>One or more rows of type clsDrSalesShift.</returns>
    Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsDtSalesShift, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDtSalesShift
        Dim lsFilter As New System.Collections.Generic.List(Of String)
        Try
            Dim dtReturn As New clsDtSalesShift
            Dim asp As System.Data.SqlClient.SqlParameter
            For Each asp In aspParams
                If Not asp.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & asp.ParameterName)
                End If
                If TypeOf (asp.Value) Is String Then
                    lsFilter.Add(asp.ParameterName.Substring(1) & " = '" & CStr(asp.Value).Replace("'", "''") & "'")
                ElseIf TypeOf (asp.Value) Is System.Boolean Then
                    lsFilter.Add(asp.ParameterName.Substring(1) & " = " & CStr(CBool(asp.Value)))
                ElseIf TypeOf (asp.Value) Is System.DateTime Then
                    lsFilter.Add(System.String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, asp.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", asp.Value))
                ElseIf IsNumeric(asp.Value) Then
                    lsFilter.Add(System.String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, asp.ParameterName.Substring(1) & " = {0}", asp.Value))
                ElseIf TypeOf (asp.Value) Is System.Guid Then
                    lsFilter.Add(asp.ParameterName.Substring(1) & " = '" & asp.Value.ToString & "'")
                Else
                    Throw New System.ApplicationException("Cannot select by data type '" & asp.Value.GetType.ToString & "' on field [" & asp.ParameterName.Substring(1) & "]")
                End If
            Next
            Dim drRows() As clsDrSalesShift = DirectCast(dtTable.Select(System.String.Join(" AND ", lsFilter.ToArray)), clsDrSalesShift())
            If Not drRows Is Nothing Then
                Dim dr As clsDrSalesShift
                For Each dr In drRows
                    ' ImportRow copies the values and row state, so the returned table holds
                    ' copies and edits to it do not reach dtTable.
                    dtReturn.ImportRow(dr)
                Next
            End If
            ' The result is never Nothing. When nothing matches, an empty table with the same
            ' columns is returned.
            Return dtReturn
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbSalesShift.LookupDataTableFromTable: Error filtering data in table ""SalesShift"": " & ex.Message, ex)
        End Try
    End Function

#End Region

#Region "SqlParameter methods"

    ''' <summary>
    ''' Returns a methods-specific SqlParameter with SqlDbType.BigInt.
    ''' </summary>
    ''' <param name="lngfldSalesShiftID">A value for column [fldSalesShiftID] with data type BigInt</param>
    ''' <returns>A SqlParameter</returns>
    Friend Shared Function ParamfldSalesShiftID(ByVal lngfldSalesShiftID As Long) As System.Data.SqlClient.SqlParameter
        Return New System.Data.SqlClient.SqlParameter With {.ParameterName = "@fldSalesShiftID", .SqlDbType = System.Data.SqlDbType.BigInt, .Value = lngfldSalesShiftID}
    End Function

    ''' <summary>
    ''' Returns a methods-specific SqlParameter with SqlDbType.DateTime.
    ''' </summary>
    ''' <param name="dtfldSalesShiftOpenDate">A value for column [fldSalesShiftOpenDate] with data type DateTime</param>
    ''' <returns>A SqlParameter</returns>
    Friend Shared Function ParamfldSalesShiftOpenDate(ByVal dtfldSalesShiftOpenDate As System.DateTime) As System.Data.SqlClient.SqlParameter
        ' SqlDbType.DateTime covers only the SQL Server datetime range, so DateTime.MinValue fails
        ' when the command runs.
        Return New System.Data.SqlClient.SqlParameter With {.ParameterName = "@fldSalesShiftOpenDate", .SqlDbType = System.Data.SqlDbType.DateTime, .Value = dtfldSalesShiftOpenDate}
    End Function

    ''' <summary>
    ''' Returns a methods-specific SqlParameter with SqlDbType.DateTime.
    ''' </summary>
    ''' <param name="dtfldSalesShiftCloseDate">A value for column [fldSalesShiftCloseDate] with data type DateTime</param>
    ''' <returns>A SqlParameter</returns>
    Friend Shared Function ParamfldSalesShiftCloseDate(ByVal dtfldSalesShiftCloseDate As System.DateTime) As System.Data.SqlClient.SqlParameter
        Return New System.Data.SqlClient.SqlParameter With {.ParameterName = "@fldSalesShiftCloseDate", .SqlDbType = System.Data.SqlDbType.DateTime, .Value = dtfldSalesShiftCloseDate}
    End Function

    ''' <summary>
    ''' Returns a methods-specific SqlParameter with SqlDbType.Bit.
    ''' </summary>
    ''' <param name="blnfldSalesShiftClosed">A value for column [fldSalesShiftClosed] with data type Bit</param>
    ''' <returns>A SqlParameter</returns>
    Friend Shared Function ParamfldSalesShiftClosed(ByVal blnfldSalesShiftClosed As Boolean) As System.Data.SqlClient.SqlParameter
        Return New System.Data.SqlClient.SqlParameter With {.ParameterName = "@fldSalesShiftClosed", .SqlDbType = System.Data.SqlDbType.Bit, .Value = blnfldSalesShiftClosed}
    End Function

    ''' <summary>
    ''' Returns a methods-specific SqlParameter with SqlDbType.VarChar.
    ''' </summary>
    ''' <param name="strfldSalesShiftComputerName">A value for column [fldSalesShiftComputerName] with data type VarChar</param>
    ''' <returns>A SqlParameter</returns>
    Friend Shared Function ParamfldSalesShiftComputerName(ByVal strfldSalesShiftComputerName As String) As System.Data.SqlClient.SqlParameter
        ' The value is passed through unchanged, and the typed table's column does not allow null.
        Return New System.Data.SqlClient.SqlParameter With {.ParameterName = "@fldSalesShiftComputerName", .SqlDbType = System.Data.SqlDbType.VarChar, .Value = strfldSalesShiftComputerName}
    End Function

    ''' <summary>
    ''' Returns a value with SqlDbType.VarChar suitable for using in the field's LIKE parameter, taking into account wildcard characters that
    ''' need to be escaped, including '%', the SQL Server wildcard with more than one character.
    ''' </summary>
    ''' <param name="strfldSalesShiftComputerName">A value for column [fldSalesShiftComputerName] with data type VarChar</param>
    ''' <returns>A value for use in a SqlParameter</returns>
    Friend Shared Function LikeParamfldSalesShiftComputerName(ByVal strfldSalesShiftComputerName As String) As System.Data.SqlClient.SqlParameter
        ' The value is wrapped in '%' for a contains match, and each '%' in the input becomes
        ' "[%]" so it matches a literal percent: "50%" becomes "%50[%]%". '_' and '[' are
        ' escaped the same way. A Nothing argument throws on Replace.
        Return New System.Data.SqlClient.SqlParameter With {.ParameterName = "@fldSalesShiftComputerName", .SqlDbType = System.Data.SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strfldSalesShiftComputerName) & "%"}
    End Function

    ''' <summary>
    ''' Returns a methods-specific SqlParameter with SqlDbType.VarChar.
    ''' </summary>
    ''' <param name="strfldSalesShiftNote">A value for column [fldSalesShiftNote] with data type VarChar</param>
    ''' <returns>A SqlParameter</returns>
    Friend Shared Function ParamfldSalesShiftNote(ByVal strfldSalesShiftNote As String) As System.Data.SqlClient.SqlParameter
        Dim prmParam As New System.Data.SqlClient.SqlParameter
        prmParam.ParameterName = "@fldSalesShiftNote"
        prmParam.SqlDbType = System.Data.SqlDbType.VarChar
        ' Nothing is turned into DBNull because a SqlParameter whose Value is Nothing is sent as
        ' not supplied rather than as NULL. Under the default ANSI_NULLS setting, an equality test
        ' against NULL in Delete matches no rows.
        If strfldSalesShiftNote Is Nothing Then
            prmParam.Value = System.DBNull.Value
        Else
            prmParam.Value = strfldSalesShiftNote
        End If
        Return prmParam
    End Function

    ''' <summary>
    ''' Returns a value with SqlDbType.VarChar suitable for using in the field's LIKE parameter, taking into account wildcard characters that
    ''' need to be escaped, including '%', the SQL Server wildcard with more than one character.
    ''' </summary>
    ''' <param name="strfldSalesShiftNote">A value for column [fldSalesShiftNote] with data type VarChar</param>
    ''' <returns>A value for use in a SqlParameter</returns>
    Friend Shared Function LikeParamfldSalesShiftNote(ByVal strfldSalesShiftNote As String) As System.Data.SqlClient.SqlParameter
        ' The value gets the same wrapping and '%', '_' and '[' escaping as the computer name
        ' LIKE parameter, and a Nothing argument throws here too.
        Return New System.Data.SqlClient.SqlParameter With {.ParameterName = "@fldSalesShiftNote", .SqlDbType = System.Data.SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strfldSalesShiftNote) & "%"}
    End Function

#End Region

    ''' <summary>
    ''' Represents the strongly named DataTable class.
    ''' </summary>
    Partial Friend Class clsDtSalesShift
        Inherits System.Data.TypedTableBase(Of clsDrSalesShift)

        Private m_dcfldSalesShiftID As System.Data.DataColumn
        Private m_dcfldSalesShiftOpenDate As System.Data.DataColumn
        Private m_dcfldSalesShiftCloseDate As System.Data.DataColumn
        Private m_dcfldSalesShiftClosed As System.Data.DataColumn
        Private m_dcfldSalesShiftComputerName As System.Data.DataColumn
        Private m_dcfldSalesShiftNote As System.Data.DataColumn

        Public Sub New()
            MyBase.New()
            Me.TableName = "SalesShift"
            ' BeginInit and EndInit defer initialization processing until all columns have been
            ' added.
            Me.BeginInit()
            Me.InitClass()
            Me.EndInit()
        End Sub

        Friend Sub New(ByVal table As System.Data.DataTable)
            MyBase.New()
            Me.TableName = table.TableName
            ' These properties are copied only where they differ from the DataSet's, so the table
            ' otherwise keeps following its DataSet. The source table must belong to a DataSet, or
            ' these reads throw.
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
            ' InitClass is not called here, so no columns are created and the column fields stay
            ' Nothing until InitVars runs.
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub

        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            ' The base constructor restores the columns from the stream, and InitVars rebinds the
            ' cached fields to them by name.
            Me.InitVars()
        End Sub

#Region "DataColumn properties"

        Public ReadOnly Property fldSalesShiftIDColumn() As System.Data.DataColumn
            Get
                Return Me.m_dcfldSalesShiftID
            End Get
        End Property

        Public ReadOnly Property fldSalesShiftOpenDateColumn() As System.Data.DataColumn
            Get
                Return Me.m_dcfldSalesShiftOpenDate
            End Get
        End Property

        Public ReadOnly Property fldSalesShiftCloseDateColumn() As System.Data.DataColumn
            Get
                Return Me.m_dcfldSalesShiftCloseDate
            End Get
        End Property

        Public ReadOnly Property fldSalesShiftClosedColumn() As System.Data.DataColumn
            Get
                Return Me.m_dcfldSalesShiftClosed
            End Get
        End Property

        Public ReadOnly Property fldSalesShiftComputerNameColumn() As System.Data.DataColumn
            Get
                Return Me.m_dcfldSalesShiftComputerName
            End Get
        End Property

        Public ReadOnly Property fldSalesShiftNoteColumn() As System.Data.DataColumn
            Get
                Return Me.m_dcfldSalesShiftNote
            End Get
        End Property

#End Region

#Region "Class properties"

        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        Public Default ReadOnly Property Item(ByVal index As Integer) As clsDrSalesShift
            Get
                Return DirectCast(Me.Rows.Item(index), clsDrSalesShift)
            End Get
        End Property

#End Region

#Region "SalesShiftRowChange"

#End Region

#Region "AddSalesShiftRow"

        Public Overloads Sub AddSalesShiftRow(ByVal row As clsDrSalesShift)
            Me.Rows.Add(row)
        End Sub

        Public Overloads Function AddSalesShiftRow(ByVal fldSalesShiftID As Long, ByVal fldSalesShiftOpenDate As Date, ByVal fldSalesShiftCloseDate As Date, ByVal fldSalesShiftClosed As Boolean, ByVal fldSalesShiftComputerName As String, ByVal fldSalesShiftNote As String) As clsDrSalesShift
            Dim rowclsDrSalesShift As clsDrSalesShift = CType(Me.NewRow, clsDrSalesShift)
            ' The order must match the column order in InitClass: ID, open date, close date,
            ' closed flag, computer name, note.
            Dim columnValuesArray() As Object = New Object() {fldSalesShiftID, fldSalesShiftOpenDate, fldSalesShiftCloseDate, fldSalesShiftClosed, fldSalesShiftComputerName, fldSalesShiftNote}
            rowclsDrSalesShift.ItemArray = columnValuesArray
            ' Add throws if a not-null column, such as the computer name, is given Nothing.
            Me.Rows.Add(rowclsDrSalesShift)
            Return rowclsDrSalesShift
        End Function

#End Region

#Region "Other TypedTableBase overrides"

        Public Overrides Function Clone() As System.Data.DataTable
            Dim dtTable As clsDtSalesShift = CType(MyBase.Clone(), clsDtSalesShift)
            ' InitVars rebinds the cached column fields to the clone's own columns.
            dtTable.InitVars()
            Return dtTable
        End Function

        Protected Overrides Function CreateInstance() As System.Data.DataTable
            Return New clsDtSalesShift
        End Function

#End Region

        Friend Sub InitVars()
            ' Each column is looked up by name, and a missing column leaves its field as Nothing.
            Me.m_dcfldSalesShiftID = MyBase.Columns(FieldNamefldSalesShiftID)
            Me.m_dcfldSalesShiftOpenDate = MyBase.Columns(FieldNamefldSalesShiftOpenDate)
            Me.m_dcfldSalesShiftCloseDate = MyBase.Columns(FieldNamefldSalesShiftCloseDate)
            Me.m_dcfldSalesShiftClosed = MyBase.Columns(FieldNamefldSalesShiftClosed)
            Me.m_dcfldSalesShiftComputerName = MyBase.Columns(FieldNamefldSalesShiftComputerName)
            Me.m_dcfldSalesShiftNote = MyBase.Columns(FieldNamefldSalesShiftNote)
        End Sub

        Private Sub InitClass()
            Me.m_dcfldSalesShiftID = New DataColumn(FieldNamefldSalesShiftID, GetType(System.Int64), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldSalesShiftID.AllowDBNull = False
            Me.Columns.Add(Me.m_dcfldSalesShiftID)
            Me.m_dcfldSalesShiftOpenDate = New DataColumn(FieldNamefldSalesShiftOpenDate, GetType(System.DateTime), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldSalesShiftOpenDate.AllowDBNull = False
            Me.Columns.Add(Me.m_dcfldSalesShiftOpenDate)
            Me.m_dcfldSalesShiftCloseDate = New DataColumn(FieldNamefldSalesShiftCloseDate, GetType(System.DateTime), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldSalesShiftCloseDate.AllowDBNull = False
            Me.Columns.Add(Me.m_dcfldSalesShiftCloseDate)
            Me.m_dcfldSalesShiftClosed = New DataColumn(FieldNamefldSalesShiftClosed, GetType(System.Boolean), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldSalesShiftClosed.AllowDBNull = False
            Me.Columns.Add(Me.m_dcfldSalesShiftClosed)
            Me.m_dcfldSalesShiftComputerName = New DataColumn(FieldNamefldSalesShiftComputerName, GetType(System.String), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldSalesShiftComputerName.AllowDBNull = False
            Me.Columns.Add(Me.m_dcfldSalesShiftComputerName)
            Me.m_dcfldSalesShiftNote = New DataColumn(FieldNamefldSalesShiftNote, GetType(System.String), Nothing, System.Data.MappingType.Element)
            ' Note is the only column that accepts null.
            Me.m_dcfldSalesShiftNote.AllowDBNull = True
            Me.Columns.Add(Me.m_dcfldSalesShiftNote)
        End Sub

    End Class

End Class
