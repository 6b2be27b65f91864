' Removes rows from the PosAdvert SQL Server table, filters an in-memory PosAdvert table, builds
' typed SqlParameter objects, and defines the typed DataTable that holds the rows. The Param
' functions give each parameter its column's name with a leading '@'. The Delete overloads and the
' two Lookup functions read that name back as the column to match, so a parameter built by one
' feeds straight into the others. Every Delete overload and both Lookup functions pass a
' ThreadAbortException through unchanged and wrap any other failure in an ApplicationException
' that names the table. The nested clsDtPosAdvert keeps a DataColumn field per column, which must
' be rebound by name whenever its columns are created other than through InitClass.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbPosAdvert

#Region " Data Deletion Functions "

    ''' <summary>
    ''' Deletes data from the PosAdvert table using a new connection.
    ''' </summary>
    ''' <param name="aspParams">An array of parameters</param>
    Friend Shared Sub Delete(ByVal ParamArray aspParams As SqlParameter())

        ' Opens its own connection from modGlobals.Connection.PcsConnectionString, adds one
        ' equality test per parameter joined with AND, and runs the DELETE; the Using blocks
        ' dispose the command and connection even when an error is thrown. With no parameters no
        ' WHERE clause is added and every row in PosAdvert is deleted.
        Try

            Dim strSql As String
            Dim prmParam As SqlParameter
            Dim aWhereParts As New List(Of String)

            strSql = "DELETE FROM [PosAdvert]"

            Using cnConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnConnection.Open()

                ' Build where clause;
                For Each prmParam In aspParams

                    ' Check parameter name is OK;
                    If Not prmParam.ParameterName.StartsWith("@") Then
                        ' The column name is taken from the parameter name, so a name without '@'
                        ' could not also serve as the placeholder in the SQL text.
                        Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prmParam.ParameterName)
                    End If

                    ' Trim removes '@' from both ends of the name to get the bracketed column,
                    ' e.g. "@AdvertEnabled" gives "[AdvertEnabled] = @AdvertEnabled".
                    aWhereParts.Add("[" & prmParam.ParameterName.Trim("@"c) & "] = " & prmParam.ParameterName)

                Next

                If aWhereParts.Count > 0 Then
                    ' ParamAdvertEnabled(True) and ParamAdvertDisplayCount(0) give "DELETE FROM
                    ' [PosAdvert] WHERE [AdvertEnabled] = @AdvertEnabled AND [AdvertDisplayCount]
                    ' = @AdvertDisplayCount", so a row must match every parameter.
                    strSql &= " WHERE " & Join(aWhereParts.ToArray, " AND ")
                End If

                Using myCommand As New SqlCommand(strSql, cnConnection)
                    ' The timeout is in seconds.
                    myCommand.CommandTimeout = 30
                    ' AddRange attaches the caller's own objects, and ADO.NET rejects an
                    ' SqlParameter that already belongs to another command's collection, so pass
                    ' fresh objects such as those from the Param functions below.
                    myCommand.Parameters.AddRange(aspParams)

                    myCommand.ExecuteNonQuery()
                End Using

                cnConnection.Close()

            End Using

        Catch SqlExcp As System.Threading.ThreadAbortException

            ' The abort is kept out of the wrapping below so it surfaces as itself.
            Throw

        Catch Excp As Exception

            ' Any other failure, including a rejected parameter name, is rethrown with the table
            ' name in the message and the original as InnerException.
            Throw New ApplicationException("clsDbPosAdvert.Delete: Error deleting data from table """ & "PosAdvert" & """: " & Excp.Message, Excp)

        End Try

    End Sub


    ''' <summary>Deletes data from the PosAdvert table using the connection passed in.</summary>
    ''' <param name="scConnection">A SQL connection on which to run the command.</param>
    ''' <param name="guidAdvertGuid">Matches rows with this AdvertGuid value.</param>
    Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal guidAdvertGuid As Guid)

        ' Uses the caller's connection, which must already be open and is left open. Rows whose
        ' AdvertGuid matches are deleted; if none match, nothing changes and no error is raised.
        Try

            Dim strSql As String

            strSql = "DELETE FROM [PosAdvert] WHERE [AdvertGuid] = @AdvertGuid"

            Using myCommand As New SqlCommand(strSql, scConnection)
                myCommand.CommandTimeout = 30
                ' AddWithValue infers the uniqueidentifier type from the Guid value.
                myCommand.Parameters.AddWithValue("@AdvertGuid", guidAdvertGuid)

                myCommand.ExecuteNonQuery()
            End Using

        Catch SqlExcp As System.Threading.ThreadAbortException

            Throw

        Catch Excp As Exception

            Throw New ApplicationException("clsDbPosAdvert.Delete: Error deleting data from table """ & "PosAdvert" & """: " & Excp.Message, Excp)

        End Try

    End Sub

    ''' <summary>Deletes data from the PosAdvert table using the connection passed in.</summary>
    ''' <param name="scConnection">A SQL connection on which to run the command.</param>
    ''' <param name="aspParams">An array of parameters</param>
    Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams As SqlParameter())

        ' Builds the same clause as the first overload but runs it on the caller's connection,
        ' which is neither opened nor closed here. If that connection has a pending local
        ' transaction, SqlClient refuses a command not enlisted in it, so use the transaction
        ' overloads in that case.
        Try

            Dim strSql As String
            Dim prmParam As SqlParameter
            Dim aWhereParts As New List(Of String)

            strSql = "DELETE FROM [PosAdvert]"

            ' Build where clause;
            For Each prmParam In aspParams

                ' Check parameter name is OK;
                If Not prmParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prmParam.ParameterName)
                End If

                aWhereParts.Add("[" & prmParam.ParameterName.Trim("@"c) & "] = " & prmParam.ParameterName)

            Next

            If aWhereParts.Count > 0 Then
                ' An empty parameter list again means the whole table is deleted.
                strSql &= " WHERE " & Join(aWhereParts.ToArray, " AND ")
            End If

            Using myCommand As New SqlCommand(strSql, scConnection)
                myCommand.CommandTimeout = 30
                myCommand.Parameters.AddRange(aspParams)

                myCommand.ExecuteNonQuery()
            End Using

        Catch SqlExcp As System.Threading.ThreadAbortException

            Throw

        Catch Excp As Exception

            Throw New ApplicationException("clsDbPosAdvert.Delete: Error deleting data from table """ & "PosAdvert" & """: " & Excp.Message, Excp)

        End Try

    End Sub


    ''' <summary>Deletes data from the PosAdvert table using the connection passed in.</summary>
    ''' <param name="scConnection">A SQL connection on which to run the command.</param>
    ''' <param name="stTransaction">A SQL transaction on which to run the command.</param>
    ''' <param name="guidAdvertGuid">Matches rows with this AdvertGuid value.</param>
    Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlTransaction, ByVal guidAdvertGuid As Guid)

        ' Enlisting the command in stTransaction makes the delete commit or roll back with the
        ' caller's other work; the transaction must belong to scConnection.
        Try

            Dim strSql As String

            strSql = "DELETE FROM [PosAdvert] WHERE [AdvertGuid] = @AdvertGuid"

            Using myCommand As New SqlCommand(strSql, scConnection, stTransaction)
                myCommand.CommandTimeout = 30
                myCommand.Parameters.AddWithValue("@AdvertGuid", guidAdvertGuid)

                myCommand.ExecuteNonQuery()
            End Using

        Catch SqlExcp As System.Threading.ThreadAbortException

            Throw

        Catch Excp As Exception

            Throw New ApplicationException("clsDbPosAdvert.Delete: Error deleting data from table """ & "PosAdvert" & """: " & Excp.Message, Excp)

        End Try

    End Sub

    ''' <summary>Deletes data from the PosAdvert table using the connection passed in.</summary>
    ''' <param name="scConnection">A SQL connection on which to run the command.</param>
    ''' <param name="stTransaction">A SQL transaction on which to run the command.</param>
    ''' <param name="aspParams">An array of parameters</param>
    Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams As SqlParameter())

        ' Combines the parameter-driven WHERE clause with enlistment in the caller's transaction;
        ' the connection and transaction stay the caller's to commit, roll back and close.
        Try

            Dim strSql As String
            Dim prmParam As SqlParameter
            Dim aWhereParts As New List(Of String)

            strSql = "DELETE FROM [PosAdvert]"

            ' Build where clause;
            For Each prmParam In aspParams

                ' Check parameter name is OK;
                If Not prmParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prmParam.ParameterName)
                End If

                aWhereParts.Add("[" & prmParam.ParameterName.Trim("@"c) & "] = " & prmParam.ParameterName)

            Next

            If aWhereParts.Count > 0 Then
                strSql &= " WHERE " & Join(aWhereParts.ToArray, " AND ")
            End If

            Using myCommand As New SqlCommand(strSql, scConnection, stTransaction)
                myCommand.CommandTimeout = 30
                myCommand.Parameters.AddRange(aspParams)

                myCommand.ExecuteNonQuery()
            End Using

        Catch SqlExcp As System.Threading.ThreadAbortException

            Throw

        Catch Excp As Exception

            Throw New ApplicationException("clsDbPosAdvert.Delete: Error deleting data from table """ & "PosAdvert" & """: " & Excp.Message, Excp)

        End Try

    End Sub

#End Region

#Region " Data Lookup Functions "

    ''' <summary>Retrieves a single PosAdvertRow from the given datatable</summary>
    ''' <param name="dtTable">The table to search</param>
    ''' <param name="aspParams">A list of parameters to search on</param>
    ''' <returns>A single PosAdvertRow, or Nothing if not found</returns>
    Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsDtPosAdvert, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDrPosAdvert

        ' Builds a DataTable.Select filter expression, not SQL, so each value is written into the
        ' expression as a literal in the expression syntax. It returns the first row in the order
        ' Select gives, or Nothing when no row matches.
        Dim aWhereParts As New List(Of String)

        Try

            Dim ParentRows() As clsDrPosAdvert
            Dim prmParam As SqlParameter

            For Each prmParam In aspParams
                If Not prmParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prmParam.ParameterName)
                End If

                ' String is tested before IsNumeric so text that looks numeric, such as "12", is
                ' still quoted. Single quotes are doubled, e.g. a'b.png becomes AdvertFileName =
                ' 'a''b.png'.
                If TypeOf prmParam.Value Is String Then
                    aWhereParts.Add(prmParam.ParameterName.Substring(1) & " = '" & CType(prmParam.Value, String).Replace("'", "''") & "'")

                ElseIf TypeOf prmParam.Value Is Boolean Then
                    ' Boolean.ToString gives True or False, which the expression parser reads as
                    ' boolean literals.
                    aWhereParts.Add(prmParam.ParameterName.Substring(1) & " = " & CType(prmParam.Value, Boolean).ToString)

                ElseIf TypeOf prmParam.Value Is Date Then

                    ' Dates are delimited by # and written month first with seven fractional
                    ' digits in the invariant culture, so the separators do not depend on the
                    ' machine's regional settings.
                    aWhereParts.Add(String.Format(Globalization.CultureInfo.InvariantCulture.DateTimeFormat, prmParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", prmParam.Value))

                ElseIf IsNumeric(prmParam.Value) Then
                    ' The invariant number format writes 2.5 as "2.5" rather than "2,5", which the
                    ' expression parser would not read as one number.
                    aWhereParts.Add(String.Format(Globalization.CultureInfo.InvariantCulture.NumberFormat, prmParam.ParameterName.Substring(1) & " = {0}", prmParam.Value))

                ElseIf TypeOf prmParam.Value Is Guid Then
                    ' A Guid is written as a quoted string for comparison with the Guid column.
                    aWhereParts.Add(prmParam.ParameterName.Substring(1) & " = '" & prmParam.Value.ToString() & "'")

                Else
                    ' Any other value type, such as a byte array, cannot be written into the
                    ' filter and is rejected.
                    Throw New ApplicationException("Cannot select by data type '" & prmParam.Value.GetType.ToString() & "' on field [" & prmParam.ParameterName.Substring(1) & "]")
                End If
            Next

            ' The column is the parameter name minus its first character, left unbracketed. With
            ' no parameters the filter is an empty string, Select returns all rows, and the first
            ' row of the table comes back.
            ParentRows = dtTable.Select(String.Join(" AND ", aWhereParts.ToArray))

            ' No match gives Nothing rather than an error.
            If ParentRows Is Nothing OrElse ParentRows.Length = 0 Then
                Return Nothing
            Else
                Return ParentRows(0)
            End If

        Catch SqlExcp As System.Threading.ThreadAbortException

            Throw

        Catch Excp As Exception

            Throw New ApplicationException("clsDbPosAdvert.LookupDataRowFromTable: Error filtering data in table """ & "PosAdvert" & """: " & Excp.Message, Excp)

        End Try

    End Function

    ''' <summary>Filters a PosAdvertTable to find all rows which match the given parameters</summary>
    ''' <param name="dtTable">The source data table</param>
    ''' <param name="aspParams">A list of parameters to search on</param>
    ''' <returns>A filtered datatable</returns>
    Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsDtPosAdvert, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtPosAdvert

        ' Uses the same filter building as LookupDataRowFromTable but copies every matching row
        ' into a new typed table instead of returning one row.
        Dim aWhereParts As New List(Of String)

        Try

            Dim ParentRows() As clsDrPosAdvert
            Dim prmParam As SqlParameter
            Dim dtReturn As clsDtPosAdvert

            ' The parameterless constructor builds the full column set, so imported rows line up
            ' with the source columns; dtTable itself is not changed.
            dtReturn = New clsDtPosAdvert

            For Each prmParam In aspParams
                If Not prmParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prmParam.ParameterName)
                End If

                If TypeOf prmParam.Value Is String Then
                    aWhereParts.Add(prmParam.ParameterName.Substring(1) & " = '" & CType(prmParam.Value, String).Replace("'", "''") & "'")

                ElseIf TypeOf prmParam.Value Is Boolean Then
                    aWhereParts.Add(prmParam.ParameterName.Substring(1) & " = " & CType(prmParam.Value, Boolean).ToString)

                ElseIf TypeOf prmParam.Value Is Date Then

                    aWhereParts.Add(String.Format(Globalization.CultureInfo.InvariantCulture.DateTimeFormat, prmParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", prmParam.Value))

                ElseIf IsNumeric(prmParam.Value) Then
                    aWhereParts.Add(String.Format(Globalization.CultureInfo.InvariantCulture.NumberFormat, prmParam.ParameterName.Substring(1) & " = {0}", prmParam.Value))

                ElseIf TypeOf prmParam.Value Is Guid Then
                    aWhereParts.Add(prmParam.ParameterName.Substring(1) & " = '" & prmParam.Value.ToString & "'")

                Else
                    Throw New ApplicationException("Cannot select by data type '" & prmParam.Value.GetType().ToString() & "' on field [" & prmParam.ParameterName.Substring(1) & "]")
                End If
            Next

            ParentRows = dtTable.Select(String.Join(" AND ", aWhereParts.ToArray()))

            If ParentRows IsNot Nothing Then
                For Each drParentRow As clsDrPosAdvert In ParentRows
                    ' ImportRow copies the values and row state into new row objects, so edits to
                    ' the returned table do not touch dtTable's rows.
                    dtReturn.ImportRow(drParentRow)
                Next
            End If

            ' No match returns an empty table, not Nothing.
            Return dtReturn

        Catch SqlExcp As System.Threading.ThreadAbortException

            Throw

        Catch Excp As Exception

            Throw New ApplicationException("clsDbPosAdvert.LookupDataTableFromTable: Error filtering data in table """ & "PosAdvert" & """: " & Excp.Message, Excp)

        End Try

    End Function

#End Region

#Region " Parameter Functions "

    ''' <summary>
    ''' Each Param function names its parameter after the column with a leading '@', which is what
    ''' Delete and the Lookup functions need, and fixes the SqlDbType instead of leaving it to
    ''' inference.
    ''' </summary>
    Friend Shared Function ParamAdvertGuid(ByVal guidAdvertGuid As Guid) As SqlClient.SqlParameter
        Return New SqlParameter With {.ParameterName = "@AdvertGuid", .SqlDbType = SqlDbType.UniqueIdentifier, .Value = guidAdvertGuid}
    End Function

    Friend Shared Function ParamAdvertLength(ByVal dtAdvertLength As Date) As SqlClient.SqlParameter
        ' SqlDbType.DateTime has a narrower range and coarser precision than the .NET Date it
        ' carries, so a value outside that range fails when the command runs.
        Return New SqlParameter With {.ParameterName = "@AdvertLength", .SqlDbType = SqlDbType.DateTime, .Value = dtAdvertLength}
    End Function

    Friend Shared Function ParamAdvertFrequency(ByVal dblAdvertFrequency As Double) As SqlClient.SqlParameter
        ' SqlDbType.Float holds a 64-bit floating value, matching Double.
        Return New SqlParameter With {.ParameterName = "@AdvertFrequency", .SqlDbType = SqlDbType.Float, .Value = dblAdvertFrequency}
    End Function

    Friend Shared Function ParamAdvertDisplayCount(ByVal intAdvertDisplayCount As Integer) As SqlClient.SqlParameter
        Return New SqlParameter With {.ParameterName = "@AdvertDisplayCount", .SqlDbType = SqlDbType.Int, .Value = intAdvertDisplayCount}
    End Function

    Friend Shared Function ParamAdvertFileName(ByVal strAdvertFileName As String) As SqlClient.SqlParameter
        ' VarChar is a non-Unicode type, so characters outside the server's code page may not
        ' survive the round trip.
        Return New SqlParameter With {.ParameterName = "@AdvertFileName", .SqlDbType = SqlDbType.VarChar, .Value = strAdvertFileName}
    End Function

    ''' <summary>
    ''' It uses the same name as ParamAdvertFileName, so both address the AdvertFileName column and
    ''' the two cannot sit in one command.
    ''' </summary>
    Friend Shared Function LikeParamAdvertFileName(ByVal strAdvertFileName As String) As SqlClient.SqlParameter
        ' The value is wrapped for a match anywhere in the name, and a literal %, _ or [ is
        ' bracketed so LIKE treats it as text, e.g. "50%" becomes "%50[%]%".
        Return New SqlParameter With {.ParameterName = "@AdvertFileName", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strAdvertFileName) & "%"}
    End Function

    Friend Shared Function ParamAdvertEnabled(ByVal blnAdvertEnabled As Boolean) As SqlClient.SqlParameter
        ' SqlDbType.Bit carries the Boolean.
        Return New SqlParameter With {.ParameterName = "@AdvertEnabled", .SqlDbType = SqlDbType.Bit, .Value = blnAdvertEnabled}
    End Function

#End Region

End Class

Partial Friend Class clsDbPosAdvert

    Partial Friend Class clsDtPosAdvert
        Inherits Global.System.Data.TypedTableBase(Of clsDrPosAdvert)

        ''' <summary>
        ''' Cached column references returned by the Column properties; InitClass sets them on a new
        ''' table and InitVars rebinds them after cloning or deserialization.
        ''' </summary>
        Private m_dcAdvertGuid As DataColumn
        Private m_dcAdvertLength As DataColumn
        Private m_dcAdvertFrequency As DataColumn
        Private m_dcAdvertDisplayCount As DataColumn
        Private m_dcAdvertFileName As DataColumn
        Private m_dcAdvertEnabled As DataColumn


        ''' <summary>
        ''' Builds the whole column set between BeginInit and EndInit, so the table finishes
        ''' initializing only after every column has been added.
        ''' </summary>
        Public Sub New()
            MyBase.New
            Me.TableName = "PosAdvert"
            Me.BeginInit
            Me.InitClass
            Me.EndInit
        End Sub

        ''' <summary>
        ''' Copies settings from an existing table, each only where it differs from that table's
        ''' DataSet, which therefore must exist. No columns are built here, so the column fields
        ''' stay Nothing until InitVars runs.
        ''' </summary>
        Friend Sub New(ByVal table As DataTable)
            MyBase.New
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
        ''' The base constructor restores the columns from the serialized data, and InitVars then
        ''' binds the fields to them; without it the Column properties would return Nothing.
        ''' </summary>
        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            Me.InitVars
        End Sub

        Public ReadOnly Property AdvertGuidColumn() As DataColumn
            Get
                Return Me.m_dcAdvertGuid
            End Get
        End Property

        Public ReadOnly Property AdvertLengthColumn() As DataColumn
            Get
                Return Me.m_dcAdvertLength
            End Get
        End Property

        Public ReadOnly Property AdvertFrequencyColumn() As DataColumn
            Get
                Return Me.m_dcAdvertFrequency
            End Get
        End Property

        Public ReadOnly Property AdvertDisplayCountColumn() As DataColumn
            Get
                Return Me.m_dcAdvertDisplayCount
            End Get
        End Property

        Public ReadOnly Property AdvertFileNameColumn() As DataColumn
            Get
                Return Me.m_dcAdvertFileName
            End Get
        End Property

        Public ReadOnly Property AdvertEnabledColumn() As DataColumn
            Get
                Return Me.m_dcAdvertEnabled
            End Get
        End Property

        ''' <summary>
        ''' Number of rows in the table, deleted-state rows included.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' The cast holds because NewRowFromBuilder makes every row a clsDrPosAdvert; an index
        ''' outside the row range throws.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As clsDrPosAdvert
            Get
                Return CType(Me.Rows(index), clsDrPosAdvert)
            End Get
        End Property

        Public Event PosAdvertRowChanging As PosAdvertRowChangeEventHandler

        Public Event PosAdvertRowChanged As PosAdvertRowChangeEventHandler

        Public Event PosAdvertRowDeleting As PosAdvertRowChangeEventHandler

        Public Event PosAdvertRowDeleted As PosAdvertRowChangeEventHandler

        Public Overloads Sub AddPosAdvertRow(ByVal row As clsDrPosAdvert)
            Me.Rows.Add(row)
        End Sub

        ''' <summary>
        ''' The values must be in the order InitClass adds the columns: Guid, length, frequency,
        ''' display count, file name, enabled. None of the columns accept nulls.
        ''' </summary>
        Public Overloads Function AddPosAdvertRow(ByVal AdvertGuid As System.Guid, ByVal AdvertLength As Date, ByVal AdvertFrequency As Double, ByVal AdvertDisplayCount As Integer, ByVal AdvertFileName As String, ByVal AdvertEnabled As Boolean) As clsDrPosAdvert
            Dim rowPosAdvertRow As clsDrPosAdvert = CType(Me.NewRow, clsDrPosAdvert)
            Dim columnValuesArray() As Object = New Object() {AdvertGuid, AdvertLength, AdvertFrequency, AdvertDisplayCount, AdvertFileName, AdvertEnabled}
            rowPosAdvertRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowPosAdvertRow)
            Return rowPosAdvertRow
        End Function

        ''' <summary>
        ''' Rebinds the clone's fields to its own columns, so its Column properties do not point at
        ''' this table's columns.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            Dim cln As clsDtPosAdvert = CType(MyBase.Clone, clsDtPosAdvert)
            cln.InitVars
            Return cln
        End Function

        ''' <summary>
        ''' DataTable calls this when it needs a new table of the same type, for example in Clone.
        ''' </summary>
        Protected Overrides Function CreateInstance() As DataTable
            Return New clsDtPosAdvert()
        End Function

        ''' <summary>
        ''' Columns are found by name through the FieldName values, so a column named differently
        ''' leaves its field Nothing.
        ''' </summary>
        Friend Sub InitVars()
            Me.m_dcAdvertGuid = MyBase.Columns(FieldNameAdvertGuid)
            Me.m_dcAdvertLength = MyBase.Columns(FieldNameAdvertLength)
            Me.m_dcAdvertFrequency = MyBase.Columns(FieldNameAdvertFrequency)
            Me.m_dcAdvertDisplayCount = MyBase.Columns(FieldNameAdvertDisplayCount)
            Me.m_dcAdvertFileName = MyBase.Columns(FieldNameAdvertFileName)
            Me.m_dcAdvertEnabled = MyBase.Columns(FieldNameAdvertEnabled)
        End Sub

        ''' <summary>
        ''' Every column has AllowDBNull False, so a row missing a value in any column is rejected
        ''' when it is added to the table.
        ''' </summary>
        Private Sub InitClass()
            Me.m_dcAdvertGuid = New DataColumn(FieldNameAdvertGuid, GetType(System.Guid), Nothing, System.Data.MappingType.Element)
            Me.m_dcAdvertGuid.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcAdvertGuid)

            Me.m_dcAdvertLength = New DataColumn(FieldNameAdvertLength, GetType(System.DateTime), Nothing, System.Data.MappingType.Element)
            Me.m_dcAdvertLength.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcAdvertLength)

            Me.m_dcAdvertFrequency = New DataColumn(FieldNameAdvertFrequency, GetType(Double), Nothing, System.Data.MappingType.Element)
            Me.m_dcAdvertFrequency.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcAdvertFrequency)

            Me.m_dcAdvertDisplayCount = New DataColumn(FieldNameAdvertDisplayCount, GetType(Integer), Nothing, System.Data.MappingType.Element)
            Me.m_dcAdvertDisplayCount.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcAdvertDisplayCount)

            Me.m_dcAdvertFileName = New DataColumn(FieldNameAdvertFileName, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcAdvertFileName.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcAdvertFileName)

            Me.m_dcAdvertEnabled = New DataColumn(FieldNameAdvertEnabled, GetType(Boolean), Nothing, System.Data.MappingType.Element)
            Me.m_dcAdvertEnabled.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcAdvertEnabled)
        End Sub

        Public Function NewPosAdvertRow() As clsDrPosAdvert
            Return CType(Me.NewRow, clsDrPosAdvert)
        End Function

        ''' <summary>
        ''' Makes NewRow and row loading create clsDrPosAdvert objects, which the casts in this
        ''' class depend on.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New clsDrPosAdvert(builder)
        End Function

        Protected Overrides Function GetRowType() As System.Type
            Return GetType(clsDrPosAdvert)
        End Function

        ''' <summary>
        ''' The base handler runs first, then the typed event fires with the same row cast to
        ''' clsDrPosAdvert and the same e.Action.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            RaiseEvent PosAdvertRowChanged(Me, New clsDtPosAdvertRowChangeEventArgs(CType(e.Row, clsDrPosAdvert), e.Action))
        End Sub

    End Class

End Class
