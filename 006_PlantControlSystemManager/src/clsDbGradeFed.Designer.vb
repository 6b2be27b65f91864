Option Strict Off
Option Explicit On

Partial Friend NotInheritable Class clsDbGradeFed

    Inherits Object

    ' Shared functions providing common table data filter methods

#Region " TableAdapter Field Filters Logic "

    '''<summary>
    ''' Perform a RowSelect against a table DataTable with parameter values
    '''</summary>
    '''<param name="dtTable">The DataTable of data that will be searched</param>
    '''<returns>TableName DataTable of requested DataRows</returns>
    Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsDtGradeFed, ByVal ParamArray aspParams As SqlClient.SqlParameter()) As clsDtGradeFed

        Dim strCols As New Generic.List(Of String)
        Try

            Dim dtReturn As New clsDtGradeFed
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    strCols.Add(spParam.ParameterName.Substring(1) & " = '" & CStr(spParam.Value).Replace("'", "''") & "'")
                ElseIf TypeOf spParam.Value Is Boolean Then
                    strCols.Add(spParam.ParameterName.Substring(1) & " = '" & CStr(CBool(spParam.Value)) & "'")
                ElseIf TypeOf spParam.Value Is DateTime Then
                    strCols.Add(String.Format(Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))
                ElseIf IsNumeric(spParam.Value) Then
                    strCols.Add(String.Format(Globalization.CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
                ElseIf TypeOf spParam.Value Is System.Guid Then
                    strCols.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString & "'")
                Else
                    Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType.ToString & "' on field [" & _
                                                   spParam.ParameterName.Substring(1) & "]")
                End If
            Next

            Dim drTable() As clsDrGradeFed = dtTable.Select(String.Join(" AND ", strCols.ToArray()))
            If Not drTable Is Nothing Then
                For Each drRow As clsDrGradeFed In drTable
                    dtReturn.ImportRow(drRow)
                Next
            End If
            Return dtReturn

        Catch ex As Threading.ThreadAbortException ' this catch ensures that if select throws due to timeout (abort), then let it throw
            ' which is what we normally want.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGradeFed.LookupDataTableFromTable: Error filtering data in table ""GradeFed"": " & ex.Message, ex)
        End Try

    End Function

    Friend Shared Function ParamfldGradeFedCode( _
            ByVal strfldGradeFedCode As String) _
            As SqlClient.SqlParameter

        Return New SqlClient.SqlParameter With {.ParameterName = "@fldGradeFedCode", _
                                                        .SqlDbType = SqlDbType.VarChar, _
                                                        .Value = strfldGradeFedCode}

    End Function

    Friend Shared Function LikeParamfldGradeFedCode( _
            ByVal strfldGradeFedCode As String) _
            As SqlClient.SqlParameter

        Return New SqlClient.SqlParameter With {.ParameterName = "@fldGradeFedCode", _
                                                        .SqlDbType = SqlDbType.VarChar, _
                                                        .Value = "%" & EscapeLikeWildcards(strfldGradeFedCode) & "%"}

    End Function

    Friend Shared Function ParamfldGradeFedDescription( _
            ByVal strfldGradeFedDescription As String) _
            As SqlClient.SqlParameter

        Return New SqlClient.SqlParameter With {.ParameterName = "@fldGradeFedDescription", _
                                                        .SqlDbType = SqlDbType.VarChar, _
                                                        .Value = strfldGradeFedDescription}

    End Function

    Friend Shared Function LikeParamfldGradeFedDescription( _
            ByVal strfldGradeFedDescription As String) _
            As SqlClient.SqlParameter

        Return New SqlClient.SqlParameter With {.ParameterName = "@fldGradeFedDescription", _
                                                        .SqlDbType = SqlDbType.VarChar, _
                                                        .Value = "%" & EscapeLikeWildcards(strfldGradeFedDescription) & "%"}

    End Function

    Friend Shared Function ParamfldGradeFedActive( _
            ByVal blnfldGradeFedActive As Boolean) _
            As SqlClient.SqlParameter

        Return New SqlClient.SqlParameter With {.ParameterName = "@fldGradeFedActive", _
                                                        .SqlDbType = SqlDbType.Bit, _
                                                        .Value = blnfldGradeFedActive}

    End Function

#End Region

    ' Typed DataTable for GradeFed
    <Global.System.Serializable()> _
    Friend Class clsDtGradeFed
        Inherits Global.System.Data.TypedTableBase(Of clsDrGradeFed)

        Private m_dcfldGradeFedCode As Global.System.Data.DataColumn

        Private m_dcfldGradeFedDescription As Global.System.Data.DataColumn

        Private m_dcfldGradeFedActive As Global.System.Data.DataColumn

        Public Sub New()
            MyBase.New()
            Me.TableName = "GradeFed"
            Me.BeginInit()
            Me.InitClass()
            Me.EndInit()
        End Sub

        Friend Sub New(ByVal table As Global.System.Data.DataTable)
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

        Protected Sub New(ByVal info As Global.System.Runtime.Serialization.SerializationInfo, ByVal context As Global.System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            Me.InitVars()
        End Sub

        Public ReadOnly Property fldGradeFedCodeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.m_dcfldGradeFedCode
            End Get
        End Property

        Public ReadOnly Property fldGradeFedDescriptionColumn() As Global.System.Data.DataColumn
            Get
                Return Me.m_dcfldGradeFedDescription
            End Get
        End Property

        Public ReadOnly Property fldGradeFedActiveColumn() As Global.System.Data.DataColumn
            Get
                Return Me.m_dcfldGradeFedActive
            End Get
        End Property

        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        Public Default ReadOnly Property Item(ByVal index As Integer) As clsDrGradeFed
            Get
                Return CType(Me.Rows(index), clsDrGradeFed)
            End Get
        End Property

        Public Event GradeFedRowChanging As GradeFedRowChangeEventHandler

        Public Event GradeFedRowChanged As GradeFedRowChangeEventHandler

        Public Event GradeFedRowDeleting As GradeFedRowChangeEventHandler

        Public Event GradeFedRowDeleted As GradeFedRowChangeEventHandler

        Public Overloads Sub AddGradeFedRow(ByVal row As clsDrGradeFed)
            Me.Rows.Add(row)
        End Sub

        Public Overloads Function AddGradeFedRow(ByVal fldGradeFedCode As String, ByVal fldGradeFedDescription As String, ByVal fldGradeFedActive As Boolean) As clsDrGradeFed
            Dim rowclsDrGradeFed As clsDrGradeFed = CType(Me.NewRow, clsDrGradeFed)
            Dim columnValuesArray() As Object = New Object() {fldGradeFedCode, fldGradeFedDescription, fldGradeFedActive}
            rowclsDrGradeFed.ItemArray = columnValuesArray
            Me.Rows.Add(rowclsDrGradeFed)
            Return rowclsDrGradeFed
        End Function

        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As clsDtGradeFed = CType(MyBase.Clone, clsDtGradeFed)
            cln.InitVars()
            Return cln
        End Function

        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New clsDtGradeFed
        End Function

        Friend Sub InitVars()
            Me.m_dcfldGradeFedCode = MyBase.Columns(FieldNamefldGradeFedCode)
            Me.m_dcfldGradeFedDescription = MyBase.Columns(FieldNamefldGradeFedDescription)
            Me.m_dcfldGradeFedActive = MyBase.Columns(FieldNamefldGradeFedActive)
        End Sub

        Private Sub InitClass()
            Me.m_dcfldGradeFedCode = New Global.System.Data.DataColumn(FieldNamefldGradeFedCode, GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcfldGradeFedCode.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcfldGradeFedCode)

            Me.m_dcfldGradeFedDescription = New Global.System.Data.DataColumn(FieldNamefldGradeFedDescription, GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcfldGradeFedDescription.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcfldGradeFedDescription)

            Me.m_dcfldGradeFedActive = New Global.System.Data.DataColumn(FieldNamefldGradeFedActive, GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcfldGradeFedActive.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcfldGradeFedActive)

        End Sub

        Public Function NewGradeFedRow() As clsDrGradeFed
            Return CType(Me.NewRow, clsDrGradeFed)
        End Function

        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New clsDrGradeFed(builder)
        End Function

        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(clsDrGradeFed)
        End Function

        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.GradeFedRowChangedEvent) Is Nothing) Then
                RaiseEvent GradeFedRowChanged(Me, New clsDtGradeFedRowChangeEventArgs(CType(e.Row, clsDrGradeFed), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.GradeFedRowChangingEvent) Is Nothing) Then
                RaiseEvent GradeFedRowChanging(Me, New clsDtGradeFedRowChangeEventArgs(CType(e.Row, clsDrGradeFed), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.GradeFedRowDeletedEvent) Is Nothing) Then
                RaiseEvent GradeFedRowDeleted(Me, New clsDtGradeFedRowChangeEventArgs(CType(e.Row, clsDrGradeFed), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.GradeFedRowDeletingEvent) Is Nothing) Then
                RaiseEvent GradeFedRowDeleting(Me, New clsDtGradeFedRowChangeEventArgs(CType(e.Row, clsDrGradeFed), e.Action))
            End If
        End Sub

        Public Sub RemoveGradeFedRow(ByVal row As clsDrGradeFed)
            Me.Rows.Remove(row)
        End Sub

        Public Delegate Sub GradeFedRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDtGradeFedRowChangeEventArgs)

    End Class


    ' Typed DataRow for table GradeFed
    Friend Class clsDrGradeFed
        Inherits Global.System.Data.DataRow

        Private m_dtGradeFed As clsDtGradeFed

        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.m_dtGradeFed = CType(Me.Table, clsDtGradeFed)
        End Sub

        Public Property fldGradeFedCode() As String
            Get
                Return CType(Me(Me.m_dtGradeFed.fldGradeFedCodeColumn), String)
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtGradeFed.fldGradeFedCodeColumn) = value
            End Set
        End Property

        Public Property fldGradeFedDescription() As String
            Get
                Return CType(Me(Me.m_dtGradeFed.fldGradeFedDescriptionColumn), String)
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtGradeFed.fldGradeFedDescriptionColumn) = value
            End Set
        End Property

        Public Property fldGradeFedActive() As Boolean
            Get
                Return CType(Me(Me.m_dtGradeFed.fldGradeFedActiveColumn), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me(Me.m_dtGradeFed.fldGradeFedActiveColumn) = value
            End Set
        End Property

    End Class

    ' Row event argument class
    Friend Class clsDtGradeFedRowChangeEventArgs
        Inherits Global.System.EventArgs

        Private eventRow As clsDrGradeFed

        Private eventAction As Global.System.Data.DataRowAction

        Public Sub New(ByVal row As clsDrGradeFed, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As clsDrGradeFed
            Get
                Return Me.eventRow
            End Get
        End Property

        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class

End Class
