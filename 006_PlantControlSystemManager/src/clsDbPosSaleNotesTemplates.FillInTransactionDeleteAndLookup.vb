' Reads and deletes rows of the PosSaleNotesTemplates table (an ID column and a text column) on
' SQL Server, and filters rows already loaded into the typed table clsDtPosSaleNotesTemplates. The
' Fill methods run a SELECT on the caller's connection and transaction and let a SqlDataAdapter
' load the results into the DataSet table named PosSaleNotesTemplates. The Delete overloads either
' open their own connection from the global connection string or use the caller's connection and,
' optionally, its transaction. Methods that take SqlParameter arrays turn each parameter name,
' minus its '@', into a column name for a WHERE clause or a Select filter, so parameters from the
' Param functions at the end can be passed straight in. Every Fill, Delete and Lookup method
' rethrows ThreadAbortException as is and wraps any other failure in an ApplicationException that
' names the table.
Imports System.Data
Imports System.Data.Sql
Imports System.Data.SqlClient
Imports System.Collections.Generic
Imports System.Linq
Imports System.Runtime.Serialization


Partial Friend NotInheritable Class clsDbPosSaleNotesTemplates

    Partial Friend Class clsDtPosSaleNotesTemplates
        Inherits TypedTableBase(Of clsDrPosSaleNotesTemplates)


        ''' <summary>
        ''' Builds an empty, standalone table. The name is set first, then InitClass runs between
        ''' BeginInit and EndInit. LookupDataTableFromTable uses this constructor to get a fresh
        ''' table it can import matching rows into.
        ''' </summary>
        Public Sub New()
            MyBase.New()
            Me.TableName = "PosSaleNotesTemplates"
            Me.BeginInit()
            Me.InitClass()
            Me.EndInit()
        End Sub

        ''' <summary>
        ''' Copies settings from an existing table, which must belong to a DataSet because
        ''' table.DataSet is read without a check. CaseSensitive, Locale and Namespace are copied
        ''' only where the table overrides its DataSet's value, so settings that match stay
        ''' inherited from whichever DataSet this table later joins. Prefix and MinimumCapacity are
        ''' always copied, and no columns or rows are copied.
        ''' </summary>
        Friend Sub New(ByVal table As DataTable)
            MyBase.New()
            Me.TableName = table.TableName
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            ' Locales are compared by their string names, so two CultureInfo objects for the same
            ' culture count as equal and nothing is copied.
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
        ''' Serialization constructor: the base constructor restores the table from info, and only
        ''' after that is InitVars called.
        ''' </summary>
        Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
            Me.InitVars()
        End Sub


        ''' <summary>
        ''' Returns the stored DataColumn directly rather than looking it up by name in Columns.
        ''' </summary>
        Public ReadOnly Property SaleNotesTemplateIDColumn() As DataColumn
            Get
                Return Me.m_dcSaleNotesTemplateID
            End Get
        End Property

        Public ReadOnly Property SaleNotesTemplateTextColumn() As DataColumn
            Get
                Return Me.m_dcSaleNotesTemplateText
            End Get
        End Property


        ''' <summary>
        ''' Gives the same value as Rows.Count, which includes rows marked Deleted until their
        ''' changes are accepted.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' Casts the row at the zero-based index to the typed row class; an index outside 0 to
        ''' Count - 1 makes Rows throw IndexOutOfRangeException.
        ''' </summary>
        Public Default ReadOnly Property Item(ByVal index As Integer) As clsDrPosSaleNotesTemplates
            Get
                Return CType(Me.Rows(index), clsDrPosSaleNotesTemplates)
            End Get
        End Property


        Public Event PosSaleNotesTemplatesRowChanging As PosSaleNotesTemplatesRowChangeEventHandler

        Public Event PosSaleNotesTemplatesRowChanged As PosSaleNotesTemplatesRowChangeEventHandler

    End Class


#Region "Fill"

    ''' <summary>
    ''' Loads the rows that match every given parameter into dsDataSet's PosSaleNotesTemplates
    ''' table. String values are compared with LIKE, so callers supply their own wildcards (see
    ''' LikeParamSaleNotesTemplateText), and any other value is compared with '='. With no
    ''' parameters there is no WHERE clause and the whole table is read.
    ''' </summary>
    Friend Shared Sub FillLike( _
                ByVal dsDataSet As DataSet, _
                ByVal scConnection As SqlConnection, _
                ByVal stTransaction As SqlTransaction, _
                ByVal ParamArray aspParams As SqlParameter())

        Try
            ' Build the actual WHERE clause
            Dim lstrParams As New List(Of String)
            Dim strSQL As String = "SELECT [SaleNotesTemplateID], [SaleNotesTemplateText] FROM [PosSaleNotesTemplates]"
            For Each spThis As SqlParameter In aspParams
                ' Each name serves both as the placeholder and, without its '@', as the column
                ' name, so it must start with '@'; this check throws before any SQL is sent.
                If (Not spThis.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spThis.ParameterName)
                End If
                ' The branch depends on the value's runtime type, not on the parameter's
                ' SqlDbType, so a parameter typed NVarChar whose value is not a String gets '='. A
                ' Nothing value is not a String either.
                If (TypeOf (spThis.Value) Is System.String) Then
                    lstrParams.Add("[" & spThis.ParameterName.Trim("@"c) & "] LIKE " & spThis.ParameterName)
                Else
                    lstrParams.Add("[" & spThis.ParameterName.Trim("@"c) & "] = " & spThis.ParameterName)
                End If
            Next
            ' Example: @SaleNotesTemplateText holding "%tip%" and @SaleNotesTemplateID holding 3
            ' give WHERE [SaleNotesTemplateText] LIKE @SaleNotesTemplateText AND
            ' [SaleNotesTemplateID] = @SaleNotesTemplateID. Trim strips '@' from both ends of the
            ' name.
            If (lstrParams.Count > 0) Then strSQL &= " WHERE " & String.Join(" AND ", lstrParams.ToArray())

            ' Open a new Command in the Transaction
            Using cmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                ' CommandTimeout is in seconds.
                cmdCommand.CommandTimeout = 30
                ' The caller's parameter objects are attached to this command. A SqlParameter can
                ' belong to only one parameter collection, so build fresh ones for each call, for
                ' example with the Param functions at the end.
                cmdCommand.Parameters.AddRange(aspParams)

                ' Open a new DataAdapter
                Using daData As New SqlDataAdapter(cmdCommand)
                    ' The adapter opens the connection if it is closed and closes it again
                    ' afterwards. If the DataSet has no table named PosSaleNotesTemplates, one is
                    ' created with columns taken from the result. Where that table has a primary
                    ' key, an incoming row with an existing key updates that row instead of being
                    ' added.
                    daData.Fill(dsDataSet, "PosSaleNotesTemplates")

                End Using ' daData

            End Using ' cmdCommand

        Catch ex As System.Threading.ThreadAbortException
            ' Rethrown as is so that it is not wrapped by the handler below.
            Throw

        Catch ex As Exception
            ' Any other failure, including the ApplicationException from the '@' check, is wrapped
            ' here and the original is kept as InnerException.
            Throw New ApplicationException("clsDbPosSaleNotesTemplates.Fill: Error retrieving data from table ""PosSaleNotesTemplates"": " & _
                    ex.Message, ex)

        End Try

    End Sub


    ''' <summary>
    ''' Builds the query the same way as FillLike, then adds ORDER BY with the text from
    ''' OrderByTerm(strOrderBy), whether or not a WHERE clause was added.
    ''' </summary>
    Friend Shared Sub FillLikeSort( _
                ByVal dsDataSet As DataSet, _
                ByVal strOrderBy As String, _
                ByVal scConnection As SqlConnection, _
                ByVal stTransaction As SqlTransaction, _
                ByVal ParamArray aspParams As SqlParameter())

        Try
            ' Build the actual WHERE clause
            Dim lstrParams As New List(Of String)
            Dim strSQL As String = "SELECT [SaleNotesTemplateID], [SaleNotesTemplateText] FROM [PosSaleNotesTemplates]"
            For Each spThis As SqlParameter In aspParams
                If (Not spThis.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spThis.ParameterName)
                End If
                If (TypeOf (spThis.Value) Is System.String) Then
                    lstrParams.Add("[" & spThis.ParameterName.Trim("@"c) & "] LIKE " & spThis.ParameterName)
                Else
                    lstrParams.Add("[" & spThis.ParameterName.Trim("@"c) & "] = " & spThis.ParameterName)
                End If
            Next
            If (lstrParams.Count > 0) Then strSQL &= " WHERE " & String.Join(" AND ", lstrParams.ToArray())
            ' ORDER BY must follow the WHERE clause for the statement to be valid. The text
            ' returned by OrderByTerm is placed into the SQL unchanged.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' Open a new Command in the Transaction
            Using cmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdCommand.CommandTimeout = 30
                cmdCommand.Parameters.AddRange(aspParams)

                ' Open a new DataAdapter
                Using daData As New SqlDataAdapter(cmdCommand)
                    ' Rows are added to the DataSet table in the order the query returns them.
                    daData.Fill(dsDataSet, "PosSaleNotesTemplates")

                End Using ' daData

            End Using ' cmdCommand

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPosSaleNotesTemplates.Fill: Error retrieving data from table ""PosSaleNotesTemplates"": " & _
                    ex.Message, ex)

        End Try

    End Sub


    ''' <summary>
    ''' Loads the row with the given ID into dsDataSet's PosSaleNotesTemplates table. If no row has
    ''' that ID, nothing is added and no error is raised. The command runs inside stTransaction,
    ''' which must belong to scConnection.
    ''' </summary>
    Friend Shared Sub Fill( _
                ByVal dsDataSet As DataSet, _
                ByVal scConnection As SqlConnection, _
                ByVal stTransaction As SqlTransaction, _
                ByVal intSaleNotesTemplateID As Integer)

        Try
            ' Build the SQL query
            Dim strSQL As String = "SELECT [SaleNotesTemplateID], [SaleNotesTemplateText] FROM [PosSaleNotesTemplates] WHERE [SaleNotesTemplateID] = @SaleNotesTemplateID"

            ' Open a new Command in the Transaction
            Using cmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdCommand.CommandTimeout = 30
                ' AddWithValue infers SqlDbType.Int from the Integer argument.
                cmdCommand.Parameters.AddWithValue("@SaleNotesTemplateID", intSaleNotesTemplateID)

                ' Open a new DataAdapter
                Using daData As New SqlDataAdapter(cmdCommand)
                    daData.Fill(dsDataSet, "PosSaleNotesTemplates")

                End Using ' daData

            End Using ' cmdCommand

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPosSaleNotesTemplates.Fill: Error retrieving data from table ""PosSaleNotesTemplates"": " & _
                    ex.Message, ex)

        End Try

    End Sub


#End Region

#Region "Delete"

    ''' <summary>
    ''' Deletes by ID over a connection of its own, built from
    ''' modGlobals.Connection.PcsConnectionString, and outside any transaction, so the delete is
    ''' committed as soon as ExecuteNonQuery returns. An ID that matches no row deletes nothing and
    ''' raises no error, because the affected-row count is discarded.
    ''' </summary>
    Friend Shared Sub Delete( _
                ByVal intSaleNotesTemplateID As Integer)

        Try
            ' Build the SQL query
            Dim strSQL As String = "DELETE FROM [PosSaleNotesTemplates] WHERE [SaleNotesTemplateID] = @SaleNotesTemplateID"

            ' Open a new Connection
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                ' The connection is opened here because ExecuteNonQuery, unlike an adapter's Fill,
                ' needs a connection that is already open.
                scConnection.Open()

                ' Open a new Command
                Using cmdCommand As New SqlCommand(strSQL, scConnection)
                    cmdCommand.CommandTimeout = 30
                    cmdCommand.Parameters.AddWithValue("@SaleNotesTemplateID", intSaleNotesTemplateID)

                    cmdCommand.ExecuteNonQuery()

                End Using ' cmdCommand

                scConnection.Close()

            End Using ' scConnection

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPosSaleNotesTemplates.Delete: Error deleting data from table ""PosSaleNotesTemplates"": " & _
                    ex.Message, ex)

        End Try

    End Sub


    ''' <summary>
    ''' Deletes rows in which every parameter's column equals its value, using its own connection
    ''' and no transaction. Unlike FillLike, String values are compared with '=' and not LIKE. With
    ''' no parameters no WHERE clause is added, so every row of the table is deleted.
    ''' </summary>
    Friend Shared Sub Delete( _
                ByVal ParamArray aspParams As SqlParameter())

        Try
            ' Build the actual WHERE clause
            Dim lstrParams As New List(Of String)
            Dim strSQL As String = "DELETE FROM [PosSaleNotesTemplates]"
            ' Next, open a new Connection
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                ' The connection is opened before the names are checked; if a check throws, the
                ' Using block still closes it.
                scConnection.Open()

                For Each spThis As SqlParameter In aspParams
                    If (Not spThis.ParameterName.StartsWith("@")) Then
                        Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spThis.ParameterName)
                    End If
                    ' Example: @SaleNotesTemplateID holding 4 gives DELETE FROM
                    ' [PosSaleNotesTemplates] WHERE [SaleNotesTemplateID] = @SaleNotesTemplateID.
                    lstrParams.Add("[" & spThis.ParameterName.Trim("@"c) & "] = " & spThis.ParameterName)
                Next
                If (lstrParams.Count > 0) Then strSQL &= " WHERE " & String.Join(" AND ", lstrParams.ToArray())

                ' Open a new Command
                Using cmdCommand As New SqlCommand(strSQL, scConnection)
                    cmdCommand.CommandTimeout = 30
                    cmdCommand.Parameters.AddRange(aspParams)

                    cmdCommand.ExecuteNonQuery()

                End Using ' cmdCommand

                scConnection.Close()

            End Using ' scConnection

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPosSaleNotesTemplates.Delete: Error deleting data from table ""PosSaleNotesTemplates"": " & _
                    ex.Message, ex)

        End Try

    End Sub


    ''' <summary>
    ''' Uses the caller's connection, which must already be open, and neither opens nor closes it.
    ''' No transaction is set, so the command fails if scConnection has a pending local transaction;
    ''' in that case use the overload that takes stTransaction.
    ''' </summary>
    Friend Shared Sub Delete( _
                ByVal scConnection As SqlConnection, _
                ByVal intSaleNotesTemplateID As Integer)

        Try
            ' Build the SQL query
            Dim strSQL As String = "DELETE FROM [PosSaleNotesTemplates] WHERE [SaleNotesTemplateID] = @SaleNotesTemplateID"

            ' Open a new Command
            Using cmdCommand As New SqlCommand(strSQL, scConnection)
                cmdCommand.CommandTimeout = 30
                cmdCommand.Parameters.AddWithValue("@SaleNotesTemplateID", intSaleNotesTemplateID)

                cmdCommand.ExecuteNonQuery()

            End Using ' cmdCommand

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPosSaleNotesTemplates.Delete: Error deleting data from table ""PosSaleNotesTemplates"": " & _
                    ex.Message, ex)

        End Try

    End Sub


    ''' <summary>
    ''' Builds the filter the same way as the parameter overload above, on the caller's open
    ''' connection and without a transaction. Each value is compared with '=', and an empty
    ''' parameter list deletes every row.
    ''' </summary>
    Friend Shared Sub Delete( _
                ByVal scConnection As SqlConnection, _
                ByVal ParamArray aspParams As SqlParameter())

        Try
            ' Build the actual WHERE clause
            Dim lstrParams As New List(Of String)
            Dim strSQL As String = "DELETE FROM [PosSaleNotesTemplates]"
            For Each spThis As SqlParameter In aspParams
                If (Not spThis.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spThis.ParameterName)
                End If
                lstrParams.Add("[" & spThis.ParameterName.Trim("@"c) & "] = " & spThis.ParameterName)
            Next
            If (lstrParams.Count > 0) Then strSQL &= " WHERE " & String.Join(" AND ", lstrParams.ToArray())

            ' Open a new Command
            Using cmdCommand As New SqlCommand(strSQL, scConnection)
                cmdCommand.CommandTimeout = 30
                cmdCommand.Parameters.AddRange(aspParams)

                cmdCommand.ExecuteNonQuery()

            End Using ' cmdCommand

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPosSaleNotesTemplates.Delete: Error deleting data from table ""PosSaleNotesTemplates"": " & _
                    ex.Message, ex)

        End Try

    End Sub


    ''' <summary>
    ''' Runs inside the caller's transaction, so the delete becomes permanent only when the caller
    ''' commits, and a rollback undoes it. stTransaction must belong to scConnection.
    ''' </summary>
    Friend Shared Sub Delete( _
                ByVal scConnection As SqlConnection, _
                ByVal stTransaction As SqlTransaction, _
                ByVal intSaleNotesTemplateID As Integer)

        Try
            ' Build the SQL query
            Dim strSQL As String = "DELETE FROM [PosSaleNotesTemplates] WHERE [SaleNotesTemplateID] = @SaleNotesTemplateID"

            ' Open a new Command in the Transaction
            Using cmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdCommand.CommandTimeout = 30
                cmdCommand.Parameters.AddWithValue("@SaleNotesTemplateID", intSaleNotesTemplateID)

                cmdCommand.ExecuteNonQuery()

            End Using ' cmdCommand

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPosSaleNotesTemplates.Delete: Error deleting data from table ""PosSaleNotesTemplates"": " & _
                    ex.Message, ex)

        End Try

    End Sub


    ''' <summary>
    ''' Parameter-based delete inside the caller's transaction. As in the other parameter overloads,
    ''' each value is compared with '=' and an empty parameter list deletes every row, which a
    ''' rollback still undoes.
    ''' </summary>
    Friend Shared Sub Delete( _
                ByVal scConnection As SqlConnection, _
                ByVal stTransaction As SqlTransaction, _
                ByVal ParamArray aspParams As SqlParameter())

        Try
            ' Build the actual WHERE clause
            Dim lstrParams As New List(Of String)
            Dim strSQL As String = "DELETE FROM [PosSaleNotesTemplates]"
            For Each spThis As SqlParameter In aspParams
                If (Not spThis.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spThis.ParameterName)
                End If
                lstrParams.Add("[" & spThis.ParameterName.Trim("@"c) & "] = " & spThis.ParameterName)
            Next
            If (lstrParams.Count > 0) Then strSQL &= " WHERE " & String.Join(" AND ", lstrParams.ToArray())

            ' Open a new Command in the Transaction
            Using cmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdCommand.CommandTimeout = 30
                cmdCommand.Parameters.AddRange(aspParams)

                cmdCommand.ExecuteNonQuery()

            End Using ' cmdCommand

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPosSaleNotesTemplates.Delete: Error deleting data from table ""PosSaleNotesTemplates"": " & _
                    ex.Message, ex)

        End Try

    End Sub


#End Region

#Region "LookupDataRowFromTable"

    ''' <summary>
    ''' Searches rows already in dtTable, not the database. It builds a DataTable.Select filter from
    ''' the parameters, joins the conditions with AND, and returns the first match or Nothing. Only
    ''' the parameter names and values are read. With no parameters the filter is empty and Select
    ''' returns every row, so the table's first row is returned, or Nothing if the table is empty.
    ''' </summary>
    Friend Shared Function LookupDataRowFromTable( _
                ByVal dtTable As clsDtPosSaleNotesTemplates, _
                ByVal ParamArray aspParams As SqlParameter()) _
                        As clsDrPosSaleNotesTemplates

        ' Build the Select filter
        Dim lstrParams As New List(Of String)
        ' Every failure in the loop or in Select, such as an unsupported value type or a malformed
        ' filter, is wrapped in the ApplicationException below.
        Try
            ' Branch order matters. String is tested before IsNumeric, so a numeric string such as
            ' "12" is compared as the text '12'. Boolean is tested before IsNumeric because
            ' IsNumeric accepts Booleans. Numbers are formatted with InvariantCulture, so 1.5 is
            ' written with a '.' whatever the thread culture. Guids are quoted, and any other type
            ' throws.
            For Each spThis As SqlParameter In aspParams
                If (Not spThis.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                                spThis.ParameterName)
                End If
                ' The column name is the parameter name minus its first character. For example,
                ' @SaleNotesTemplateText holding it's becomes SaleNotesTemplateText = 'it''s',
                ' where the doubled quote keeps the apostrophe inside the string literal. Dates
                ' use InvariantCulture so that '/' and ':' are not replaced by the thread
                ' culture's separators.
                If (TypeOf (spThis.Value) Is String) Then
                    ' If it is a string, then we delimit the comparison value with ' characters
                    lstrParams.Add(spThis.ParameterName.Substring(1) & " = '" & _
                            CStr(spThis.Value).Replace("'", "''") & "'")
                ElseIf (TypeOf (spThis.Value) Is Boolean) Then
                    ' If it is a bit, we compare it with True or False
                    lstrParams.Add(spThis.ParameterName.Substring(1) & " = " & _
                            CStr(CBool(spThis.Value)))
                ElseIf (TypeOf (spThis.Value) Is Date) Then
                    ' If its a date, we delimit the comparison value with # characters and use
                    ' month/day/year format
                    lstrParams.Add(String.Format( _
                        System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat(), _
                        spThis.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spThis.Value))
                ElseIf (IsNumeric(spThis.Value)) Then
                    ' Numeric values, hopefully self explanitory
                    lstrParams.Add(String.Format( _
                        System.Globalization.CultureInfo.InvariantCulture.NumberFormat(), _
                        spThis.ParameterName.Substring(1) & " = {0}", spThis.Value))
                ElseIf (TypeOf (spThis.Value) Is Guid) Then
                    ' UniqueIdentifier fields accept string representation of a GUID ID
                    lstrParams.Add(spThis.ParameterName.Substring(1) & " = '" & _
                            spThis.Value.ToString() & "'")
                Else
                    ' Some other data type
                    Throw New ApplicationException( _
                            "Cannot select by data type '" & _
                            spThis.Value.GetType().ToString() & "' on field [" & _
                            spThis.ParameterName.Substring(1) & "]")
                End If
            Next

            ' Retrieve the row array based on the filter created above
            Dim drFound As clsDrPosSaleNotesTemplates() = _
                    CType(dtTable.Select(String.Join(" AND ", lstrParams.ToArray())),  _
                    clsDrPosSaleNotesTemplates())

            ' If we could not find a matching row, then return nothing.
            If (drFound Is Nothing OrElse drFound.Length = 0) Then Return Nothing

            ' Otherwise, return the first DataRow from the DataTable.
            Return drFound(0)

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPosSaleNotesTemplates.LookupDataRowFromTable: Error filtering data in table ""PosSaleNotesTemplates"": " & _
                    ex.Message, ex)

        End Try

    End Function


#End Region

#Region "LookupDataTableFromTable"

    ''' <summary>
    ''' Builds the filter the same way as LookupDataRowFromTable, but returns every match copied
    ''' into a new standalone table, so edits to the result do not touch dtTable. No match gives an
    ''' empty table rather than Nothing.
    ''' </summary>
    Friend Shared Function LookupDataTableFromTable( _
                ByVal dtTable As clsDtPosSaleNotesTemplates, _
                ByVal ParamArray aspParams As SqlParameter()) _
                        As clsDtPosSaleNotesTemplates

        ' Assigned only inside the Try. Every failure path throws, so the final Return runs only
        ' after dtReturn has been set.
        Dim dtReturn As clsDtPosSaleNotesTemplates
        Dim lstrParams As New List(Of String)
        Try
            ' Iterate through the SqlParameters provided, building a filter for the
            ' table's Select method
            For Each spThis As SqlParameter In aspParams
                If (Not spThis.ParameterName.StartsWith("@")) Then
                    ' Throw an exception here so that a user knows the proper way to call
                    ' this method.  Realistically, this could be hard-coded as any string
                    ' prefix.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                                spThis.ParameterName)
                End If
                If (TypeOf (spThis.Value) Is String) Then
                    ' If it is a string, then we delimit the comparison value with ' characters
                    lstrParams.Add(spThis.ParameterName.Substring(1) & " = '" & _
                            CStr(spThis.Value).Replace("'", "''") & "'")
                ElseIf (TypeOf (spThis.Value) Is Boolean) Then
                    ' If it is a bit, we compare it with True or False
                    lstrParams.Add(spThis.ParameterName.Substring(1) & " = " & _
                            CStr(CBool(spThis.Value)))
                ElseIf (TypeOf (spThis.Value) Is Date) Then
                    ' If its a date, we delimit the comparison value with # characters and use
                    ' month/day/year format
                    lstrParams.Add(String.Format( _
                        System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat(), _
                        spThis.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spThis.Value))
                ElseIf (IsNumeric(spThis.Value)) Then
                    ' Numeric values, hopefully self explanitory
                    lstrParams.Add(String.Format( _
                        System.Globalization.CultureInfo.InvariantCulture.NumberFormat(), _
                        spThis.ParameterName.Substring(1) & " = {0}", spThis.Value))
                ElseIf (TypeOf (spThis.Value) Is Guid) Then
                    ' UniqueIdentifier fields accept string representation of a GUID ID
                    lstrParams.Add(spThis.ParameterName.Substring(1) & " = '" & _
                            spThis.Value.ToString() & "'")
                Else
                    ' Some other data type
                    Throw New ApplicationException( _
                            "Cannot select by data type '" & _
                            spThis.Value.GetType().ToString() & "' on field [" & _
                            spThis.ParameterName.Substring(1) & "]")
                End If
            Next

            ' Retrieve the row array based on the filter created above
            Dim drFound As clsDrPosSaleNotesTemplates() = _
                    CType(dtTable.Select(String.Join(" AND ", lstrParams.ToArray())),  _
                    clsDrPosSaleNotesTemplates())

            ' Create the return table
            dtReturn = New clsDtPosSaleNotesTemplates()

            ' Select returns an empty array rather than Nothing when no row matches, and the
            ' returned table is then simply empty.
            If (Not drFound Is Nothing) Then

                ' Iterate through the array of DataRows and copy them into
                ' the return table.
                For Each drThis As clsDrPosSaleNotesTemplates In drFound
                    ' ImportRow copies the current and original values and the RowState, so a row
                    ' that is Modified in dtTable is also Modified in the result. Rows keep the
                    ' order in which Select returned them.
                    dtReturn.ImportRow(drThis)
                Next

            End If

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPosSaleNotesTemplates.LookupDataTableFromTable: Error filtering data in table ""PosSaleNotesTemplates"": " & _
                    ex.Message, ex)

        End Try

        ' Return the extracted table
        Return dtReturn

    End Function


#End Region

#Region "SqlParameters"

    ''' <summary>
    ''' The name and type match the SaleNotesTemplateID column, so the result can be passed to any
    ''' overload that takes SqlParameters. Because the value is not a String, it is compared with
    ''' '=' in the Fill and Delete SQL, and as a number in the Lookup filters.
    ''' </summary>
    Friend Shared Function ParamSaleNotesTemplateID(ByVal intSaleNotesTemplateID As Integer) As SqlParameter
        Return New SqlParameter() With {.ParameterName = "@SaleNotesTemplateID", .SqlDbType = SqlDbType.Int, .Value = intSaleNotesTemplateID}
    End Function

    ''' <summary>
    ''' Holds the text unchanged. Passed to FillLike or FillLikeSort, a String value produces a LIKE
    ''' condition, so any %, _ or [ in it acts as a wildcard there. The Delete overloads and the
    ''' Lookup functions compare the text with '='.
    ''' </summary>
    Friend Shared Function ParamSaleNotesTemplateText(ByVal strSaleNotesTemplateText As String) As SqlParameter
        Return New SqlParameter() With {.ParameterName = "@SaleNotesTemplateText", .SqlDbType = SqlDbType.NVarChar, .Value = strSaleNotesTemplateText}
    End Function

    ''' <summary>
    ''' Meant for FillLike and FillLikeSort, where the String value produces a LIKE condition. In a
    ''' Delete overload or a Lookup function, the same value would be compared with '=', and the
    ''' added % signs would then be matched as literal characters.
    ''' </summary>
    Friend Shared Function LikeParamSaleNotesTemplateText(ByVal strSaleNotesTemplateText As String) As SqlParameter
        ' The text is wrapped in % signs and each literal %, _ or [ is bracketed so SQL LIKE
        ' matches it as a character, e.g. "50%" becomes "%50[%]%" and matches any text containing
        ' "50%". strSaleNotesTemplateText must not be Nothing, or Replace throws.
        Return New SqlParameter() With {.ParameterName = "@SaleNotesTemplateText", .SqlDbType = SqlDbType.NVarChar, .Value = "%" & EscapeLikeWildcards(strSaleNotesTemplateText) & "%"}
    End Function

#End Region


End Class
