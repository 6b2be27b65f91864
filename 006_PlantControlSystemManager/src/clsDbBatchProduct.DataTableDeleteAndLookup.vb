' Provides a typed in-memory table for BatchProduct rows along with shared helpers that delete
' rows from the BatchProduct database table, filter an in-memory copy, and build matching
' SqlParameter objects. Callers normally create parameters with the Param functions and pass them
' either to Delete, which runs on the server, or to a Lookup method, which runs against a
' clsDtBatchProduct in memory. Delete and Lookup both treat each parameter name, minus its leading
' "@", as the column to compare with "=", and join the terms with AND. The typed table caches its
' DataColumn objects in fields that InitVars must rebind whenever the table is cloned or
' deserialized.
Imports System
Imports System.Data
Imports System.Data.SqlTypes
Imports System.Data.Sql
Imports System.Data.SqlClient
Imports System.Collections.Generic
Imports System.Globalization
Imports DatabaseUpgrade
Imports Infragistics.Win.UltraWinGrid

Partial Friend NotInheritable Class clsDbBatchProduct

#Region " Class 'clsDs' "

    Partial Friend Class clsDtBatchProduct
        Inherits Global.System.Data.TypedTableBase(Of clsDrBatchProduct)

        ''' <summary>
        ''' Builds an empty table named "BatchProduct" and runs the column setup in InitClass
        ''' between BeginInit and EndInit, so the setup happens inside one initialization bracket.
        ''' </summary>
        Public Sub New()
            MyBase.New()
            Me.TableName = "BatchProduct"
            Me.BeginInit()
            Me.InitClass()
            Me.EndInit()
        End Sub

        ''' <summary>
        ''' Copies only table-level settings from table, never its columns or rows. The table must
        ''' belong to a DataSet, because each comparison reads table.DataSet. CaseSensitive, Locale
        ''' and Namespace are copied only when they differ from that DataSet's values, and Locale is
        ''' compared by its culture name text.
        ''' </summary>
        Friend Sub New(ByVal table As DataTable)
            MyBase.New()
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

        ''' <summary>
        ''' The base constructor restores the serialized schema and rows, and InitVars then points
        ''' the cached column fields at the restored columns so the column properties refer to them.
        ''' </summary>
        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            Me.InitVars()
        End Sub

        ''' <summary>
        ''' Each column property returns a field cached by InitVars, so it reflects Columns only as
        ''' of the last InitVars call.
        ''' </summary>
        Public ReadOnly Property fldBatchProductIDColumn() As DataColumn
            Get
                Return Me.m_dcfldBatchProductID
            End Get
        End Property

        Public ReadOnly Property fldBatchIDColumn() As DataColumn
            Get
                Return Me.m_dcfldBatchID
            End Get
        End Property

        Public ReadOnly Property fldProductCodeColumn() As DataColumn
            Get
                Return Me.m_dcfldProductCode
            End Get
        End Property

        Public ReadOnly Property fldBatchProductQuantityColumn() As DataColumn
            Get
                Return Me.m_dcfldBatchProductQuantity
            End Get
        End Property

        Public ReadOnly Property fldBatchProductWeightColumn() As DataColumn
            Get
                Return Me.m_dcfldBatchProductWeight
            End Get
        End Property

        Public ReadOnly Property fldBatchProductBatchNoColumn() As DataColumn
            Get
                Return Me.m_dcfldBatchProductBatchNo
            End Get
        End Property

        Public ReadOnly Property fldBatchProductUsedByColumn() As DataColumn
            Get
                Return Me.m_dcfldBatchProductUsedBy
            End Get
        End Property

        ''' <summary>
        ''' Rows.Count includes rows marked Deleted until AcceptChanges removes them.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' An index outside 0 to Count - 1 throws from the Rows collection before the cast.
        ''' </summary>
        Public Default ReadOnly Property Item(ByVal index As Integer) As clsDrBatchProduct
            Get
                Return CType(Me.Rows(index), clsDrBatchProduct)
            End Get
        End Property

        ''' <summary>
        ''' The row must come from this table's NewRow and not already belong to a table, otherwise
        ''' Rows.Add throws ArgumentException.
        ''' </summary>
        Public Overloads Sub AddBatchProductRow(ByVal row As clsDrBatchProduct)
            Me.Rows.Add(row)
        End Sub

        ''' <summary>
        ''' The values are assigned to ItemArray by position, so the array order must match the
        ''' table's column order. For example, (1, 7, "P1", 2D, 0.5D, "B1", d) puts 1 in
        ''' fldBatchProductID and 7 in fldBatchID. If ItemArray or Rows.Add throws on a constraint,
        ''' the row is not added.
        ''' </summary>
        Public Overloads Function AddBatchProductRow(ByVal fldBatchProductID As Long, ByVal fldBatchID As Long, ByVal fldProductCode As String, ByVal fldBatchProductQuantity As Decimal, ByVal fldBatchProductWeight As Decimal, ByVal fldBatchProductBatchNo As String, ByVal fldBatchProductUsedBy As Date) As clsDrBatchProduct
            Dim rowBatchProduct As clsDrBatchProduct = CType(Me.NewRow, clsDrBatchProduct)
            Dim columnValuesArray() As Object = New Object() {fldBatchProductID, fldBatchID, fldProductCode, fldBatchProductQuantity, fldBatchProductWeight, fldBatchProductBatchNo, fldBatchProductUsedBy}
            rowBatchProduct.ItemArray = columnValuesArray
            Me.Rows.Add(rowBatchProduct)
            Return rowBatchProduct
        End Function

        ''' <summary>
        ''' MyBase.Clone creates the copy through CreateInstance, which is why the cast to
        ''' clsDtBatchProduct succeeds. The clone has the schema but no rows, and InitVars points
        ''' its column fields at the clone's own columns.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            Dim cln As clsDtBatchProduct = CType(MyBase.Clone, clsDtBatchProduct)
            cln.InitVars()
            Return cln
        End Function

        ''' <summary>
        ''' DataTable cloning and copying call this method, so they produce this typed table instead
        ''' of a plain DataTable.
        ''' </summary>
        Protected Overrides Function CreateInstance() As DataTable
            Return New clsDtBatchProduct()
        End Function

        ''' <summary>
        ''' Columns(name) returns Nothing for a name it does not find. A renamed column therefore
        ''' leaves the matching property returning Nothing instead of throwing here.
        ''' </summary>
        Friend Sub InitVars()
            Me.m_dcfldBatchProductID = Me.Columns(FieldNamefldBatchProductID)
            Me.m_dcfldBatchID = Me.Columns(FieldNamefldBatchID)
            Me.m_dcfldProductCode = Me.Columns(FieldNamefldProductCode)
            Me.m_dcfldBatchProductQuantity = Me.Columns(FieldNamefldBatchProductQuantity)
            Me.m_dcfldBatchProductWeight = Me.Columns(FieldNamefldBatchProductWeight)
            Me.m_dcfldBatchProductBatchNo = Me.Columns(FieldNamefldBatchProductBatchNo)
            Me.m_dcfldBatchProductUsedBy = Me.Columns(FieldNamefldBatchProductUsedBy)
        End Sub

    End Class

#End Region

#Region " Delete Methods "
    ''' <summary>
    ''' Deletes data from the table.
    ''' </summary>
    ''' <param name="aspParams">
    ''' An array of parameters to delete by.
    ''' Leave empty to delete all data from the table.
    ''' </param>
    Friend Shared Sub Delete(ByVal ParamArray aspParams() As SqlParameter)
        ' All the Delete overloads wrap every failure, including their own parameter-name check,
        ' in an ApplicationException that keeps the original as its inner exception.
        ' ThreadAbortException is rethrown unchanged so a thread abort is not reported as an
        ' ordinary error.
        Try
            Dim alstFields As New List(Of String)
            Dim strSQL As String = "DELETE FROM [BatchProduct]"

            ' This overload opens and owns its own connection, so each call runs as one autocommit
            ' statement and cannot take part in a caller's transaction.
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                ' Each parameter name doubles as a column name, so "@fldBatchID" produces
                ' "[fldBatchID] = @fldBatchID". Trim removes "@" from both ends of the name.
                For Each spParam As SqlParameter In aspParams
                    If Not spParam.ParameterName.StartsWith("@") Then
                        Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                    Else
                        alstFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                    End If
                Next spParam

                ' With no parameters, no WHERE clause is added and every row in BatchProduct is
                ' deleted. With ParamfldBatchID(5) and ParamfldProductCode("P1"), the statement
                ' becomes "DELETE FROM [BatchProduct] WHERE [fldBatchID] = @fldBatchID AND
                ' [fldProductCode] = @fldProductCode".
                If alstFields.Count > 0 Then
                    strSQL += " WHERE " & Join(alstFields.ToArray, " AND ")
                End If

                Using cmdCommand As New SqlCommand(strSQL, scConnection)
                    cmdCommand.CommandTimeout = 30
                    ' AddRange attaches the caller's own parameter objects to this command. A
                    ' SqlParameter that already belongs to another command's collection throws
                    ' ArgumentException, so build new parameters for each call.
                    cmdCommand.Parameters.AddRange(aspParams)
                    ' The affected row count is ignored, so a filter that matches nothing
                    ' completes without error.
                    cmdCommand.ExecuteNonQuery()
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatchProduct.Delete: Error deleting data from table ""BatchProduct"": " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Deletes data from the table.
    ''' </summary>
    ''' <param name="scConnection">An open database connection.</param>
    ''' <param name="lngfldBatchProductID">A Long value.</param>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal lngfldBatchProductID As Long)
        ' Runs on the caller's open connection with no transaction. If that connection has a
        ' pending local transaction, SqlClient refuses to execute the command, so use the overload
        ' that takes stTransaction instead. A nonexistent ID deletes nothing and raises no error.
        Try
            Dim strSQL As String = "DELETE FROM [BatchProduct] WHERE [fldBatchProductID] = @fldBatchProductID"

            Using cmdCommand As New SqlCommand(strSQL, scConnection)
                cmdCommand.CommandTimeout = 30
                cmdCommand.Parameters.AddWithValue("@fldBatchProductID", lngfldBatchProductID)
                cmdCommand.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatchProduct.Delete: Error deleting data from table ""BatchProduct"": " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Deletes data from the table.
    ''' </summary>
    ''' <param name="scConnection">An open database connection.</param>
    ''' <param name="aspParams">
    ''' An array of parameters to delete by.
    ''' Leave empty to delete all data from the table.
    ''' </param>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, _
                             ByVal ParamArray aspParams() As SqlParameter)
        ' Builds the same WHERE clause as the connection-owning overload, but runs on the caller's
        ' connection, which must already be open and is left open afterwards.
        Try
            Dim alstFields As New List(Of String)
            Dim strSQL As String = "DELETE FROM [BatchProduct]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    alstFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next spParam

            If alstFields.Count > 0 Then
                strSQL += " WHERE " & Join(alstFields.ToArray, " AND ")
            End If

            Using cmdCommand As New SqlCommand(strSQL, scConnection)
                cmdCommand.CommandTimeout = 30
                cmdCommand.Parameters.AddRange(aspParams)
                cmdCommand.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatchProduct.Delete: Error deleting data from table ""BatchProduct"": " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Deletes data from the table.
    ''' </summary>
    ''' <param name="scConnection">An open database connection.</param>
    ''' <param name="stTransaction">A local transaction.</param>
    ''' <param name="lngfldBatchProductID">A Long value.</param>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, _
                             ByVal stTransaction As SqlTransaction, _
                             ByVal lngfldBatchProductID As Long)
        ' The command is enlisted in stTransaction, which must belong to scConnection. The delete
        ' becomes permanent only when the caller commits and is undone on rollback.
        Try
            Dim strSQL As String = "DELETE FROM [BatchProduct] WHERE [fldBatchProductID] = @fldBatchProductID"

            Using cmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdCommand.CommandTimeout = 30
                cmdCommand.Parameters.AddWithValue("@fldBatchProductID", lngfldBatchProductID)
                cmdCommand.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatchProduct.Delete: Error deleting data from table ""BatchProduct"": " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Deletes data from the table.
    ''' </summary>
    ''' <param name="scConnection">An open database connection.</param>
    ''' <param name="stTransaction">A local transaction.</param>
    ''' <param name="aspParams">
    ''' An array of parameters to delete by.
    ''' Leave empty to delete all data from the table.
    ''' </param>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, _
                             ByVal stTransaction As SqlTransaction, _
                             ByVal ParamArray aspParams() As SqlParameter)
        ' Transactional form of the parameter-list delete; an empty list deletes all rows inside
        ' the caller's transaction.
        Try
            Dim alstFields As New List(Of String)
            Dim strSQL As String = "DELETE FROM [BatchProduct]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    alstFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next spParam

            If alstFields.Count > 0 Then
                strSQL += " WHERE " & Join(alstFields.ToArray, " AND ")
            End If

            Using cmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdCommand.CommandTimeout = 30
                cmdCommand.Parameters.AddRange(aspParams)
                cmdCommand.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatchProduct.Delete: Error deleting data from table ""BatchProduct"": " & ex.Message, ex)
        End Try
    End Sub
#End Region

#Region " Lookup Methods "
    ''' <summary>
    ''' Selects and returns a single row from the given table in memory.
    ''' </summary>
    ''' <param name="dtTable">The table in memory against which to run the filter.</param>
    ''' <param name="aspParams">
    ''' An array of parameters to filter against.
    ''' Leave empty to select from all data in the table.
    ''' </param>
    Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsDtBatchProduct, _
                                                  ByVal ParamArray aspParams() As SqlParameter) As clsDrBatchProduct
        Dim clsFields As New List(Of String)

        Try
            ' Each parameter becomes a DataTable.Select expression term named by the parameter
            ' name without its first character. That name is not bracketed, so it must be a plain
            ' column name.
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                If TypeOf spParam.Value Is String Then
                    ' Single quotes are doubled, so "O'Neil" becomes fldProductCode = 'O''Neil'.
                    ' String comparisons follow the table's CaseSensitive setting.
                    clsFields.Add(spParam.ParameterName.Substring(1) & " = '" & CType(spParam.Value, String).Replace("'", "''") & "'")

                ElseIf TypeOf spParam.Value Is Boolean Then
                    ' Concatenating the Boolean writes True or False, which the expression parser
                    ' reads as Boolean literals.
                    clsFields.Add(spParam.ParameterName.Substring(1) & " = " & CBool(spParam.Value))

                ElseIf TypeOf spParam.Value Is Date Then
                    ' Dates are written between # signs, month first, with the invariant culture,
                    ' so the expression parses the same way under any current culture.
                    clsFields.Add(String.Format(CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))

                ElseIf IsNumeric(spParam.Value) Then
                    ' Strings are already handled above, so this branch sees numeric types. The
                    ' invariant culture keeps "." as the decimal separator, so 12.5D gives
                    ' fldBatchProductWeight = 12.5 even under a culture that uses commas.
                    clsFields.Add(String.Format(CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))

                ElseIf TypeOf spParam.Value Is Guid Then
                    ' A Guid is compared as quoted text.
                    clsFields.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString & "'")

                Else
                    ' Any other type throws here, DBNull included. A Nothing value fails when
                    ' GetType is called, and both cases end up as the ApplicationException raised
                    ' below.
                    Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType.ToString & "' on field [" & spParam.ParameterName.Substring(1) & "]")
                End If
            Next spParam

            ' With no parameters, the joined filter is empty and Select returns every row.
            Dim drFound() As clsDrBatchProduct = CType(dtTable.Select(String.Join(" AND ", clsFields.ToArray)), clsDrBatchProduct())
            ' When several rows match, only the first row Select returns is given back; Nothing
            ' means no row matched.
            If drFound Is Nothing OrElse drFound.Length = 0 Then Return Nothing
            Return drFound(0)
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatchProduct.LookupDataRowFromTable: Error filtering data in table ""BatchProduct"": " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Selects and returns some data from the given table in memory.
    ''' </summary>
    ''' <param name="dtTable">The table in memory against which to run the filter.</param>
    ''' <param name="aspParams">
    ''' An array of parameters to filter against.
    ''' Leave empty to select all data from the table.
    ''' </param>
    Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsDtBatchProduct, _
                                                    ByVal ParamArray aspParams() As SqlParameter) As clsDtBatchProduct
        Dim clsFields As New List(Of String)

        Try
            ' The result is a new, separate table, so it comes back empty rather than Nothing when
            ' no row matches.
            Dim dtReturn As New clsDtBatchProduct

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' The term for each parameter is built exactly as in LookupDataRowFromTable, with
                ' the same type branches and failure cases.
                If TypeOf spParam.Value Is String Then
                    clsFields.Add(spParam.ParameterName.Substring(1) & " = '" & CType(spParam.Value, String).Replace("'", "''") & "'")

                ElseIf TypeOf spParam.Value Is Boolean Then
                    clsFields.Add(spParam.ParameterName.Substring(1) & " = " & CBool(spParam.Value))

                ElseIf TypeOf spParam.Value Is Date Then
                    clsFields.Add(String.Format(CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))

                ElseIf IsNumeric(spParam.Value) Then
                    clsFields.Add(String.Format(CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))

                ElseIf TypeOf spParam.Value Is Guid Then
                    clsFields.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString & "'")

                Else
                    Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType.ToString & "' on field [" & spParam.ParameterName.Substring(1) & "]")
                End If
            Next spParam

            ' With no parameters, every row of dtTable is selected and copied.
            Dim drFound() As clsDrBatchProduct = CType(dtTable.Select(String.Join(" AND ", clsFields.ToArray)), clsDrBatchProduct())
            If Not drFound Is Nothing Then
                For Each drRow As clsDrBatchProduct In drFound
                    ' ImportRow copies the row's values and row state, so edits to the returned
                    ' rows do not change dtTable.
                    dtReturn.ImportRow(drRow)
                Next
            End If
            Return dtReturn
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatchProduct.LookupDataTableFromTable: Error filtering data in table ""BatchProduct"": " & ex.Message, ex)
        End Try
    End Function
#End Region

#Region " Parameter Methods "
    ''' <summary>
    ''' Each Param function names its parameter "@" followed by the column name, which is the form
    ''' Delete and the Lookup methods rely on to derive column names.
    ''' </summary>
    Friend Shared Function ParamfldBatchProductID(ByVal lngfldBatchProductID As Long) As SqlParameter
        Return New SqlParameter With {.ParameterName = "@fldBatchProductID", .SqlDbType = SqlDbType.BigInt, .Value = lngfldBatchProductID}
    End Function

    Friend Shared Function ParamfldBatchID(ByVal lngfldBatchID As Long) As SqlParameter
        Return New SqlParameter With {.ParameterName = "@fldBatchID", .SqlDbType = SqlDbType.BigInt, .Value = lngfldBatchID}
    End Function

    Friend Shared Function ParamfldProductCode(ByVal strfldProductCode As String) As SqlParameter
        ' A Nothing string reaches the Lookup methods as a Nothing value, which they reject as an
        ' unsupported type.
        Return New SqlParameter With {.ParameterName = "@fldProductCode", .SqlDbType = SqlDbType.VarChar, .Value = strfldProductCode}
    End Function

    Friend Shared Function LikeParamfldProductCode(ByVal strfldProductCode As String) As SqlParameter
        ' The value is wrapped in "%" for a contains match, and each "%", "_" or "[" in the
        ' input is bracketed so it matches literally. For example, "A%1" becomes "%A[%]1%".
        ' Only a statement using LIKE gives this meaning; the Delete and Lookup methods here
        ' compare with "=", so they match the pattern text literally.
        Return New SqlParameter With {.ParameterName = "@fldProductCode", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strfldProductCode) & "%"}
    End Function

    Friend Shared Function ParamfldBatchProductQuantity(ByVal decfldBatchProductQuantity As Decimal) As SqlParameter
        ' Money holds four decimal places and a range of roughly plus or minus 922 trillion, so a
        ' Decimal outside that range is rejected when the command is executed. In memory, the
        ' Lookup methods compare the value through the numeric branch.
        Return New SqlParameter With {.ParameterName = "@fldBatchProductQuantity", .SqlDbType = SqlDbType.Money, .Value = decfldBatchProductQuantity}
    End Function

    Friend Shared Function ParamfldBatchProductWeight(ByVal decfldBatchProductWeight As Decimal) As SqlParameter
        Return New SqlParameter With {.ParameterName = "@fldBatchProductWeight", .SqlDbType = SqlDbType.Money, .Value = decfldBatchProductWeight}
    End Function

    Friend Shared Function ParamfldBatchProductBatchNo(ByVal strfldBatchProductBatchNo As String) As SqlParameter
        ' Uses the same VarChar typing as ParamfldProductCode, and the value is compared with "="
        ' by Delete and the Lookup methods.
        Return New SqlParameter With {.ParameterName = "@fldBatchProductBatchNo", .SqlDbType = SqlDbType.VarChar, .Value = strfldBatchProductBatchNo}
    End Function

    Friend Shared Function LikeParamfldBatchProductBatchNo(ByVal strfldBatchProductBatchNo As String) As SqlParameter
        ' Wraps and escapes the value the same way as LikeParamfldProductCode, and has the same
        ' literal meaning under the "=" comparisons used in this class.
        Return New SqlParameter With {.ParameterName = "@fldBatchProductBatchNo", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strfldBatchProductBatchNo) & "%"}
    End Function

    Friend Shared Function ParamfldBatchProductUsedBy(ByVal dtfldBatchProductUsedBy As Date) As SqlParameter
        ' SQL Server datetime accepts only the years 1753 to 9999, so a default Date such as
        ' Date.MinValue is rejected when the command is executed.
        Return New SqlParameter With {.ParameterName = "@fldBatchProductUsedBy", .SqlDbType = SqlDbType.DateTime, .Value = dtfldBatchProductUsedBy}
    End Function
#End Region

End Class
