' Holds the PricingOther table helpers: a parameterized SQL DELETE, filtering of an already loaded
' typed table held in memory, factories for typed SqlParameter objects, and the strongly typed
' DataTable, DataRow and row-event classes. The parameter factories feed both paths. Each
' @-prefixed name becomes a column name, in a SQL WHERE clause for Delete and in a
' DataTable.Select filter expression for the two Lookup methods. Each of these three operations
' rethrows ThreadAbortException unchanged and wraps any other failure in an ApplicationException
' that names the method. The typed table caches its four DataColumn objects in fields: InitClass
' fills them for a new table, InitVars refreshes them after cloning or deserialization, and the
' typed row reads its columns through them.
Partial Friend NotInheritable Class clsDbPricingOther

#Region "DELETE"
    ''' <summary>
    ''' Delete multiple rows from table "PricingOther" with the specified strongly typed parameters.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, _
           ByVal ParamArray aspParams As SqlClient.SqlParameter())

        Try

            Dim lstWhere As New List(Of String)
            Dim strSql As String = "DELETE FROM [PricingOther]"
            Dim spParam As SqlClient.SqlParameter

            ' Every parameter must be named with a leading @. The name without the @ becomes the
            ' bracketed column and the full name becomes the placeholder, e.g. @fldSpecieCode
            ' gives [fldSpecieCode] = @fldSpecieCode. Trim strips @ from both ends of the name.
            For Each spParam In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            ' With no parameters no WHERE clause is added, so the statement removes every row of
            ' PricingOther. With two parameters the conditions are joined by AND, e.g. WHERE
            ' [fldPricingOtherCode] = @fldPricingOtherCode AND [fldSpecieCode] = @fldSpecieCode.
            If lstWhere.Count > 0 Then
                strSql &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
            End If

            ' The command runs on the caller's connection and inside the caller's transaction. The
            ' caller must therefore open the connection and decides whether to commit or roll
            ' back, and a rollback undoes this delete.
            Using cmdDelete As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                cmdDelete.CommandTimeout = 30
                ' The caller's own parameter objects are added here. ADO.NET will not add a
                ' parameter that another command's collection already holds, so the same instances
                ' cannot be passed to a second command afterwards.
                cmdDelete.Parameters.AddRange(aspParams)
                cmdDelete.ExecuteNonQuery()
            End Using

        Catch ex As Threading.ThreadAbortException
            ' A thread abort is rethrown as is, so the general handler below does not wrap it.
            Throw

        Catch ex As Exception
            ' Any other failure, including the missing-@ exception thrown inside this Try, reaches
            ' the caller as one ApplicationException with the original kept as the inner
            ' exception.
            Throw New ApplicationException("clsDbPricingOther.Delete: Error deleting data from table ""PricingOther"": " & ex.Message, ex)

        End Try

    End Sub

#End Region

#Region "SELECT"
    ''' <summary>
    ''' Lookup a single row from the clsDtPricingOther DataTable with the specified SQL parameters.
    ''' </summary>
    Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsDtPricingOther, _
           ByVal ParamArray aspParams As SqlClient.SqlParameter()) _
           As clsDrPricingOther

        Dim lstWhere As New List(Of String)

        Try
            ' Builds a DataTable.Select filter expression, not SQL. The column is the parameter
            ' name minus its first character, and the runtime type of Value, not SqlDbType,
            ' decides the literal syntax.
            For Each spParam As SqlClient.SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Strings are single-quoted with embedded quotes doubled, e.g. O'Neil gives
                ' fldPricingOtherDescription = 'O''Neil'.
                If TypeOf spParam.Value Is String Then
                    lstWhere.Add(spParam.ParameterName.Substring(1) & " = '" & _
                            CType(spParam.Value, String).Replace("'", "''") & "'")

                ElseIf TypeOf spParam.Value Is Boolean Then
                    ' Concatenating a Boolean yields True or False, which the filter expression
                    ' reads as a boolean literal.
                    lstWhere.Add(spParam.ParameterName.Substring(1) & " = " & _
                            CBool(spParam.Value))

                ElseIf TypeOf spParam.Value Is Date Then
                    ' Dates use the # delimiters of the filter syntax, with an invariant
                    ' month-first format down to 100-nanosecond ticks, so the filter does not
                    ' change with the current culture.
                    lstWhere.Add(String.Format(Globalization.CultureInfo.InvariantCulture.DateTimeFormat, _
                            spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))

                ElseIf IsNumeric(spParam.Value) Then
                    lstWhere.Add(String.Format(Globalization.CultureInfo.InvariantCulture.NumberFormat, _
                            spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
                ElseIf TypeOf spParam.Value Is System.Guid Then
                    lstWhere.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString() & "'")
                Else
                    ' Any other type, for example DBNull.Value or a byte array, is rejected and
                    ' reaches the caller wrapped by the handler below.
                    Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType().ToString() & "' on field [" & spParam.ParameterName.Substring(1) & "]")
                End If
            Next

            ' With no parameters the filter is empty and Select returns every row. The array CType
            ' succeeds because GetRowType below makes Select create a clsDrPricingOther array.
            Dim drResults() As clsDrPricingOther = _
                    CType(dtTable.Select(Join(lstWhere.ToArray(), " AND ")), clsDrPricingOther())
            ' No match returns Nothing rather than throwing. With several matches only the first
            ' one Select yields is returned.
            If drResults Is Nothing OrElse drResults.Length = 0 Then
                Return Nothing
            End If

            Return drResults(0)

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPricingOther.LookupDataRowFromTable: Error filtering data in table ""PricingOther"": " & ex.Message, ex)

        End Try
    End Function

    ''' <summary>
    ''' Lookup data rows from the clsDtPricingOther DataTable with the specified SQL parameters.
    ''' </summary>
    Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsDtPricingOther, _
           ByVal ParamArray aspParams As SqlClient.SqlParameter()) _
           As clsDtPricingOther

        Dim lstWhere As New List(Of String)
        Dim spParam As SqlClient.SqlParameter

        Try
            ' The result is a new typed table. ImportRow copies each matching row into it, so
            ' edits to the returned rows do not reach dtTable.
            Dim dtNewTable As New clsDtPricingOther

            ' The filter is built exactly as in LookupDataRowFromTable, so a change to one must be
            ' made in the other.
            For Each spParam In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                If TypeOf spParam.Value Is String Then
                    lstWhere.Add(spParam.ParameterName.Substring(1) & " = '" & _
                            CType(spParam.Value, String).Replace("'", "''") & "'")

                ElseIf TypeOf spParam.Value Is Boolean Then
                    lstWhere.Add(spParam.ParameterName.Substring(1) & " = " & _
                            CBool(spParam.Value))

                ElseIf TypeOf spParam.Value Is Date Then
                    lstWhere.Add(String.Format(Globalization.CultureInfo.InvariantCulture.DateTimeFormat, _
                            spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))

                ElseIf IsNumeric(spParam.Value) Then
                    lstWhere.Add(String.Format(Globalization.CultureInfo.InvariantCulture.NumberFormat, _
                            spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))

                ElseIf TypeOf spParam.Value Is System.Guid Then
                    lstWhere.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString() & "'")
                Else
                    Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType().ToString() & "' on field [" & spParam.ParameterName.Substring(1) & "]")
                End If
            Next

            Dim drResults() As clsDrPricingOther = _
                    CType(dtTable.Select(Join(lstWhere.ToArray(), " AND ")), clsDrPricingOther())

            If drResults IsNot Nothing Then
                For Each drRow As clsDrPricingOther In drResults
                    ' ImportRow keeps each row's values and RowState, e.g. a Modified row stays
                    ' Modified in the copy.
                    dtNewTable.ImportRow(drRow)
                Next
            End If

            ' With no matches an empty table is returned, never Nothing.
            Return dtNewTable

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPricingOther.LookupDataTableFromTable: Error filtering data in table ""PricingOther"": " & ex.Message, ex)

        End Try

    End Function

#End Region

#Region "Property Parameters"
    ''' <summary>
    ''' Returns a strongly typed SqlClient.SqlParameter for the field "fldPricingOtherCode".
    ''' </summary>
    Friend Shared Function ParamfldPricingOtherCode(ByVal strfldPricingOtherCode As String) As SqlClient.SqlParameter
        ' The text after @ must equal the column name, because Delete and both lookups derive the
        ' column from ParameterName.
        Return New SqlClient.SqlParameter() With {
                .ParameterName = "@fldPricingOtherCode",
                .SqlDbType = SqlDbType.VarChar,
                .Value = strfldPricingOtherCode
            }
    End Function

    ''' <summary>
    ''' Returns a strongly typed SqlClient.SqlParameter for the field "fldPricingOtherCode" with the value wrapped in % for LIKE searches.
    ''' </summary>
    Friend Shared Function LikeParamfldPricingOtherCode(ByVal strfldPricingOtherCode As String) As SqlClient.SqlParameter
        ' A literal percent sign, underscore or bracket is bracketed so it matches only
        ' itself, e.g. "5%" becomes "%5[%]%".
        Return New SqlClient.SqlParameter() With {
            .ParameterName = "@fldPricingOtherCode",
            .SqlDbType = SqlDbType.VarChar,
            .Value = "%" & EscapeLikeWildcards(strfldPricingOtherCode) & "%"
        }
    End Function

    ''' <summary>
    ''' Returns a strongly typed SqlClient.SqlParameter for the field "fldPricingOtherDescription".
    ''' </summary>
    Friend Shared Function ParamfldPricingOtherDescription(ByVal strfldPricingOtherDescription As String) As SqlClient.SqlParameter
        Return New SqlClient.SqlParameter() With {
                .ParameterName = "@fldPricingOtherDescription",
                .SqlDbType = SqlDbType.VarChar,
                .Value = strfldPricingOtherDescription
            }
    End Function

    ''' <summary>
    ''' Returns a strongly typed SqlClient.SqlParameter for the field "fldPricingOtherDescription" with the value wrapped in % for LIKE searches.
    ''' </summary>
    Friend Shared Function LikeParamfldPricingOtherDescription(ByVal strfldPricingOtherDescription As String) As SqlClient.SqlParameter
        ' Unlike the plain factory, the stored value carries the wildcards, e.g. spruce becomes
        ' %spruce%, so it matches the text anywhere in the column under LIKE.
        Return New SqlClient.SqlParameter() With {
            .ParameterName = "@fldPricingOtherDescription",
            .SqlDbType = SqlDbType.VarChar,
            .Value = "%" & EscapeLikeWildcards(strfldPricingOtherDescription) & "%"
        }
    End Function

    ''' <summary>
    ''' Returns a strongly typed SqlClient.SqlParameter for the field "fldPricingOtherActive".
    ''' </summary>
    Friend Shared Function ParamfldPricingOtherActive(ByVal blnfldPricingOtherActive As Boolean) As SqlClient.SqlParameter
        ' Bit matches the Boolean column, and in the in-memory lookups the Boolean value produces
        ' a True or False literal.
        Return New SqlClient.SqlParameter() With {
                .ParameterName = "@fldPricingOtherActive",
                .SqlDbType = SqlDbType.Bit,
                .Value = blnfldPricingOtherActive
            }
    End Function

    ''' <summary>
    ''' Returns a strongly typed SqlClient.SqlParameter for the field "fldSpecieCode".
    ''' </summary>
    Friend Shared Function ParamfldSpecieCode(ByVal shtfldSpecieCode As Short) As SqlClient.SqlParameter
        ' SmallInt matches the Short column, and a Short value takes the numeric branch of the
        ' lookup filters.
        Return New SqlClient.SqlParameter() With {
                .ParameterName = "@fldSpecieCode",
                .SqlDbType = SqlDbType.SmallInt,
                .Value = shtfldSpecieCode
            }
    End Function

#End Region

#Region "Strongly Typed DataTable"
    ''' <summary>
    ''' Strongly typed DataTable for the "PricingOther" table.
    ''' </summary>
    Friend Class clsDtPricingOther
        Inherits TypedTableBase(Of clsDrPricingOther)

        ''' <summary>
        ''' Cached columns used by the typed row properties. They stay Nothing until InitClass or
        ''' InitVars runs.
        ''' </summary>
        Private m_dcfldPricingOtherCode As DataColumn
        Private m_dcfldPricingOtherDescription As DataColumn
        Private m_dcfldPricingOtherActive As DataColumn
        Private m_dcfldSpecieCode As DataColumn

        Public Sub New()
            MyBase.New()

            TableName = "PricingOther"
            ' BeginInit and EndInit bracket the column creation in InitClass.
            BeginInit()
            InitClass()
            EndInit()

        End Sub

        Friend Sub New(ByVal table As DataTable)
            MyBase.New()

            ' Copies only table-level settings, not columns or rows, and the column fields stay
            ' unset. CaseSensitive, Locale and Namespace are copied only where the source differs
            ' from its DataSet, and table.DataSet is read, so the source must belong to a DataSet.
            TableName = table.TableName
            If table.CaseSensitive <> table.DataSet.CaseSensitive Then
                CaseSensitive = table.CaseSensitive
            End If
            If table.Locale.ToString() <> table.DataSet.Locale.ToString() Then
                Locale = table.Locale
            End If
            If table.Namespace <> table.DataSet.Namespace Then
                [Namespace] = table.Namespace
            End If
            Prefix = table.Prefix
            MinimumCapacity = table.MinimumCapacity
        End Sub

        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, _
                ByVal context As System.Runtime.Serialization.StreamingContext)
            ' The base constructor restores the serialized columns, and InitVars then finds them
            ' by name to refill the cached fields.
            MyBase.New(info, context)

            InitVars()
        End Sub

        Public Event PricingOtherRowChanging As PricingOtherRowChangeEventHandler
        Public Event PricingOtherRowChanged As PricingOtherRowChangeEventHandler
        Public Event PricingOtherRowDeleting As PricingOtherRowChangeEventHandler
        Public Event PricingOtherRowDeleted As PricingOtherRowChangeEventHandler

        Public ReadOnly Property fldPricingOtherCodeColumn() As DataColumn
            Get
                Return m_dcfldPricingOtherCode
            End Get
        End Property

        Public ReadOnly Property fldPricingOtherDescriptionColumn() As DataColumn
            Get
                Return m_dcfldPricingOtherDescription
            End Get
        End Property

        Public ReadOnly Property fldPricingOtherActiveColumn() As DataColumn
            Get
                Return m_dcfldPricingOtherActive
            End Get
        End Property

        Public ReadOnly Property fldSpecieCodeColumn() As DataColumn
            Get
                Return m_dcfldSpecieCode
            End Get
        End Property

        Public ReadOnly Property Count() As Integer
            Get
                ' Rows.Count includes rows marked Deleted until changes are accepted.
                Return Rows.Count
            End Get
        End Property

        Public Default ReadOnly Property Item(ByVal index As Integer) As clsDrPricingOther
            Get
                ' The index is a position in Rows, and the cast holds because every row of this
                ' table is a clsDrPricingOther.
                Return CType(Rows(index), clsDrPricingOther)
            End Get
        End Property

        Public Overloads Sub AddPricingOtherRow(ByVal row As clsDrPricingOther)
            Rows.Add(row)
        End Sub

        Public Overloads Function AddPricingOtherRow(ByVal fldPricingOtherCode As String, ByVal fldPricingOtherDescription As String, ByVal fldPricingOtherActive As Boolean, ByVal fldSpecieCode As Short) As clsDrPricingOther
            Dim rowclsDrPricingOther As clsDrPricingOther = CType(NewRow, clsDrPricingOther)
            ' ItemArray assigns by position, so this order must match the column order set in
            ' InitClass: code, description, active, specie code.
            Dim columnValuesArray() As Object = New Object() {fldPricingOtherCode, fldPricingOtherDescription, fldPricingOtherActive, fldSpecieCode}
            rowclsDrPricingOther.ItemArray = columnValuesArray
            Rows.Add(rowclsDrPricingOther)
            Return rowclsDrPricingOther
        End Function

        Public Overrides Function Clone() As DataTable
            Dim cln As clsDtPricingOther = CType(MyBase.Clone, clsDtPricingOther)
            ' InitVars re-reads the column fields by name so they point at the clone's own
            ' columns.
            cln.InitVars()
            Return cln
        End Function

        Protected Overrides Function CreateInstance() As DataTable
            ' The base class calls this when it needs another instance, e.g. in Clone, so copies
            ' stay typed.
            Return New clsDtPricingOther()
        End Function

        Friend Sub InitVars()
            ' The string indexer returns Nothing for a missing column name, in which case the
            ' matching typed row property fails when used.
            m_dcfldPricingOtherCode = Columns(PlantControlSystemManager.clsDbPricingOther.FieldNamefldPricingOtherCode)
            m_dcfldPricingOtherDescription = Columns(PlantControlSystemManager.clsDbPricingOther.FieldNamefldPricingOtherDescription)
            m_dcfldPricingOtherActive = Columns(PlantControlSystemManager.clsDbPricingOther.FieldNamefldPricingOtherActive)
            m_dcfldSpecieCode = Columns(PlantControlSystemManager.clsDbPricingOther.FieldNamefldSpecieCode)
        End Sub

        Private Sub InitClass()
            m_dcfldPricingOtherCode = New DataColumn(PlantControlSystemManager.clsDbPricingOther.FieldNamefldPricingOtherCode, GetType(String), Nothing, System.Data.MappingType.Element)
            ' Every column rejects DBNull and none has a default value, so each field must be set
            ' before a new row is added or Rows.Add throws.
            m_dcfldPricingOtherCode.AllowDBNull = False

            Columns.Add(m_dcfldPricingOtherCode)
            m_dcfldPricingOtherDescription = New DataColumn(PlantControlSystemManager.clsDbPricingOther.FieldNamefldPricingOtherDescription, GetType(String), Nothing, System.Data.MappingType.Element)
            m_dcfldPricingOtherDescription.AllowDBNull = False

            Columns.Add(m_dcfldPricingOtherDescription)
            m_dcfldPricingOtherActive = New DataColumn(PlantControlSystemManager.clsDbPricingOther.FieldNamefldPricingOtherActive, GetType(Boolean), Nothing, System.Data.MappingType.Element)
            m_dcfldPricingOtherActive.AllowDBNull = False

            Columns.Add(m_dcfldPricingOtherActive)
            m_dcfldSpecieCode = New DataColumn(PlantControlSystemManager.clsDbPricingOther.FieldNamefldSpecieCode, GetType(Short), Nothing, System.Data.MappingType.Element)
            m_dcfldSpecieCode.AllowDBNull = False

            Columns.Add(m_dcfldSpecieCode)

        End Sub

        Public Function NewPricingOtherRow() As clsDrPricingOther
            Return CType(NewRow, clsDrPricingOther)
        End Function

        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            ' NewRow, loading and ImportRow all create rows through this method, which is why the
            ' casts to clsDrPricingOther in this class succeed.
            Return New clsDrPricingOther(builder)
        End Function

        Protected Overrides Function GetRowType() As System.Type
            Return GetType(clsDrPricingOther)
        End Function

        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            ' The base handling runs first, so the general RowChanged event fires before the typed
            ' one. The typed event is raised only when a handler is attached to its backing field.
            If (Not (PricingOtherRowChangedEvent) Is Nothing) Then
                RaiseEvent PricingOtherRowChanged(Me, New clsDtPricingOtherRowChangeEventArgs(CType(e.Row, clsDrPricingOther), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (PricingOtherRowChangingEvent) Is Nothing) Then
                RaiseEvent PricingOtherRowChanging(Me, New clsDtPricingOtherRowChangeEventArgs(CType(e.Row, clsDrPricingOther), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            ' By the time RowDeleted fires the row is marked Deleted, so its typed properties,
            ' which read the current version, throw when a handler reads them.
            If (Not (PricingOtherRowDeletedEvent) Is Nothing) Then
                RaiseEvent PricingOtherRowDeleted(Me, New clsDtPricingOtherRowChangeEventArgs(CType(e.Row, clsDrPricingOther), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (PricingOtherRowDeletingEvent) Is Nothing) Then
                RaiseEvent PricingOtherRowDeleting(Me, New clsDtPricingOtherRowChangeEventArgs(CType(e.Row, clsDrPricingOther), e.Action))
            End If
        End Sub

        Public Sub RemovePricingOtherRow(ByVal row As clsDrPricingOther)
            ' Rows.Remove takes the row out of the collection at once instead of marking it
            ' Deleted, so no Deleted row is left for later change processing.
            Rows.Remove(row)
        End Sub

        Public Delegate Sub PricingOtherRowChangeEventHandler(ByVal sender As Object, _
            ByVal e As clsDtPricingOtherRowChangeEventArgs)

    End Class

    ''' <summary>
    ''' Strongly typed DataRow for the "PricingOther" table.
    ''' </summary>
    Friend Class clsDrPricingOther
        Inherits DataRow

        ''' <summary>
        ''' The owning table, read once from Table at construction. The accessors reach their
        ''' columns through its cached fields.
        ''' </summary>
        Private m_dtPricingOther As clsDtPricingOther

        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)

            m_dtPricingOther = CType(Me.Table, clsDtPricingOther)
        End Sub

        Public Property fldPricingOtherCode() As String
            Get
                ' A row from NewRow holds DBNull until set, and casting DBNull to String throws
                ' InvalidCastException. This getter therefore fails on a field that has never been
                ' assigned.
                Return CType(Me(m_dtPricingOther.fldPricingOtherCodeColumn), String)
            End Get
            Set(ByVal value As String)
                Me(m_dtPricingOther.fldPricingOtherCodeColumn) = value
            End Set
        End Property

        Public Property fldPricingOtherDescription() As String
            Get
                Return CType(Me(m_dtPricingOther.fldPricingOtherDescriptionColumn), String)
            End Get
            Set(ByVal value As String)
                Me(m_dtPricingOther.fldPricingOtherDescriptionColumn) = value
            End Set
        End Property

        Public Property fldPricingOtherActive() As Boolean
            Get
                Return CType(Me(m_dtPricingOther.fldPricingOtherActiveColumn), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me(m_dtPricingOther.fldPricingOtherActiveColumn) = value
            End Set
        End Property

        Public Property fldSpecieCode() As Short
            Get
                ' Like the other getters, this one throws while the field is still DBNull, and the
                ' setter stores the Short as the column's Int16 type.
                Return CType(Me(m_dtPricingOther.fldSpecieCodeColumn), Short)
            End Get
            Set(ByVal value As Short)
                Me(m_dtPricingOther.fldSpecieCodeColumn) = value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' Row event argument class for the "PricingOther" table.
    ''' </summary>
    Friend Class clsDtPricingOtherRowChangeEventArgs
        Inherits EventArgs

        ''' <summary>
        ''' Holds the row and action that the table's On* overrides pass on. Both are fixed at
        ''' construction and exposed read-only.
        ''' </summary>
        Private eventRow As clsDrPricingOther
        Private eventAction As DataRowAction

        Public Sub New(ByVal row As clsDrPricingOther, _
            ByVal action As DataRowAction)
            MyBase.New()

            eventRow = row
            eventAction = action
        End Sub

        Public ReadOnly Property Row() As clsDrPricingOther
            Get
                Return eventRow
            End Get
        End Property

        Public ReadOnly Property Action() As DataRowAction
            Get
                Return eventAction
            End Get
        End Property
    End Class

#End Region

End Class
