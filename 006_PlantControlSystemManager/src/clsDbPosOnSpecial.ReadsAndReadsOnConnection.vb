Option Strict On
Option Explicit On
Option Infer Off

Imports System
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbPosOnSpecial

#Region "Public Shared Methods - GetDataSet(intID)"

    ' Purpose: Selects a single record from the PosOnSpecial table.
    Friend Shared Function GetDataSet(ByVal intID As Integer) As clsDsPosOnSpecial

        ' Returns a new typed data set holding the row with this ID; an unknown ID gives no rows
        ' rather than an error. The connection is opened here and disposed when Return leaves the
        ' Using blocks. ThreadAbortException is caught before Exception so it is rethrown
        ' unwrapped. Every other failure is rethrown as ApplicationException with the original as
        ' the inner exception.
        Try

            ' Pass the connection to a command object.
            Dim strSelect As String = _
                "SELECT [ID], [ProductCode], [DateStart], [DateEnd], [PriceIncTax], [Enabled], [IsDeleted] " & _
                "FROM [PosOnSpecial] " & _
                "WHERE [ID] = @ID"

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using cmdCommand As New SqlCommand(strSelect, scConnection)
                    ' CommandTimeout is in seconds. A query that runs longer raises a
                    ' SqlException, which reaches callers wrapped in ApplicationException.
                    cmdCommand.CommandTimeout = 30
                    ' AddWithValue infers SqlDbType.Int from the Integer argument, so the ID is
                    ' sent as a typed value, not as text.
                    cmdCommand.Parameters.AddWithValue("@ID", intID)
                    Using sdaAdapter As New SqlDataAdapter(cmdCommand)

                        ' Execute the query and fill the data set.
                        Dim dsPosOnSpecial As New clsDsPosOnSpecial
                        ' The source table name decides which data set table receives the rows. It
                        ' must match the typed table's name, or Fill adds a separate untyped table
                        ' and the typed one stays empty.
                        sdaAdapter.Fill(dsPosOnSpecial, _
                            "PosOnSpecial")

                        Return dsPosOnSpecial

                    End Using          ' sdaAdapter As New SqlDataAdapter(cmdCommand)
                End Using          ' cmdCommand As New SqlCommand(strSelect, scConnection)
                scConnection.Close()
            End Using          ' scConnection As New SqlConnection(Connection.PcsConnectionString)

        Catch ex As System.Threading.ThreadAbortException

            ' Do not write to event log on Response.End().
            Throw

        Catch ex As Exception

            Throw New ApplicationException( _
                "clsDbPosOnSpecial.GetDataSet: Error retrieving data " & _
                    "from table ""PosOnSpecial"": " & _
                    ex.Message, _
                ex)

        End Try

    End Function

#End Region

#Region "Public Shared Methods - GetDataSetSort(strOrderBy, intID)"

    ' Purpose: Selects a single record from the PosOnSpecial table.
    Friend Shared Function GetDataSetSort( _
            ByVal strOrderBy As String, _
            ByVal intID As Integer _
            ) As clsDsPosOnSpecial

        ' The same ID lookup as GetDataSet, with the rows ordered by strOrderBy. That text goes
        ' into the SQL unchanged, so it must be a complete sort list such as "[DateStart] DESC,
        ' [ID]".
        Try

            ' Pass the connection to a command object.
            Dim strSelect As String = _
                "SELECT [ID], [ProductCode], [DateStart], [DateEnd], [PriceIncTax], [Enabled], [IsDeleted] " & _
                "FROM [PosOnSpecial] " & _
                "WHERE " & _
                    "[ID] = @ID " & _
                "ORDER BY " & OrderByTerm(strOrderBy)

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using cmdCommand As New SqlCommand(strSelect, scConnection)
                    cmdCommand.CommandTimeout = 30
                    cmdCommand.Parameters.AddWithValue("@ID", intID)
                    Using sdaAdapter As New SqlDataAdapter(cmdCommand)

                        ' Execute the query and fill the data set.
                        Dim dsPosOnSpecial As New clsDsPosOnSpecial
                        sdaAdapter.Fill(dsPosOnSpecial, _
                            "PosOnSpecial")

                        Return dsPosOnSpecial

                    End Using          ' sdaAdapter As New SqlDataAdapter(cmdCommand)
                End Using          ' cmdCommand As New SqlCommand(strSelect, scConnection)
                scConnection.Close()
            End Using          ' scConnection As New SqlConnection(Connection.PcsConnectionString)

        Catch ex As System.Threading.ThreadAbortException

            ' Do not write to event log on Response.End().
            Throw

        Catch ex As Exception

            Throw New ApplicationException( _
                "clsDbPosOnSpecial.GetDataSet: Error retrieving data " & _
                    "from table ""PosOnSpecial"": " & _
                    ex.Message, _
                ex)

        End Try

    End Function

#End Region

#Region "Public Shared Methods - GetRecord"

    ' Purpose: Selects a single record from the PosOnSpecial table.
    Friend Shared Function GetRecord(ByVal intID As Integer) As clsDsPosOnSpecial

        ' Runs the same query as GetDataSet(intID) and has the same empty-result and error
        ' behaviour.
        Try

            ' Pass the connection to a command object.
            Dim strSelect As String = _
                "SELECT [ID], [ProductCode], [DateStart], [DateEnd], [PriceIncTax], [Enabled], [IsDeleted] " & _
                "FROM [PosOnSpecial] " & _
                "WHERE [ID] = @ID"

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using cmdCommand As New SqlCommand(strSelect, scConnection)
                    cmdCommand.CommandTimeout = 30
                    cmdCommand.Parameters.AddWithValue("@ID", intID)
                    Using sdaAdapter As New SqlDataAdapter(cmdCommand)

                        ' Execute the query and fill the data set.
                        Dim dsPosOnSpecial As New clsDsPosOnSpecial
                        sdaAdapter.Fill(dsPosOnSpecial, "PosOnSpecial")
                        Return dsPosOnSpecial

                    End Using
                End Using          ' cmdCommand As New SqlCommand(strSelect, scConnection)
                scConnection.Close()
            End Using          ' scConnection As New SqlConnection(Connection.PcsConnectionString)

        Catch ex As System.Threading.ThreadAbortException

            ' Do not write to event log on Response.End().
            Throw

        Catch ex As Exception

            Throw New ApplicationException( _
                "clsDbPosOnSpecial.GetRecord: Error retrieving data " & _
                    "from table ""PosOnSpecial"": " & _
                    ex.Message, _
                ex)

        End Try

    End Function

    ' Purpose: Selects a single record from the PosOnSpecial table.
    Friend Shared Function GetRecord(ByVal ParamArray aspParams() As SqlParameter) As clsDsPosOnSpecial

        ' Returns every row that matches all the given filters, not only one. Opens and disposes
        ' its own connection.
        Try

            ' Pass the connection to a command object.
            Dim strFrom As String = _
                "SELECT [ID], [ProductCode], [DateStart], [DateEnd], [PriceIncTax], [Enabled], [IsDeleted] " & _
                "FROM [PosOnSpecial]"

            Dim lstSelect As New List(Of String)

            For Each prmValue As SqlParameter In aspParams
                ' This check runs before any SQL is built. The ApplicationException thrown here is
                ' caught by the general handler below and wrapped again, so callers find this
                ' message in the inner exception.
                If Not prmValue.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prmValue.ParameterName)
                End If
                ' Each parameter name, minus its '@', becomes the column name inside brackets, so
                ' it must match a PosOnSpecial column exactly. For example "@ProductCode" yields
                ' "[ProductCode] = @ProductCode". Trim strips '@' from both ends of the name.
                lstSelect.Add("[" & prmValue.ParameterName.Trim(New Char() {"@"c}) & "] = " & prmValue.ParameterName)
            Next          ' For Each prmValue As SqlParameter In aspParams

            ' With no parameters there is no WHERE clause and every row in the table is returned.
            ' With several, all conditions must hold: "@ProductCode" and "@Enabled" give
            ' "[ProductCode] = @ProductCode AND [Enabled] = @Enabled".
            If lstSelect.Count > 0 Then
                strFrom &= " WHERE " & _
                    Join(lstSelect.ToArray(), " AND ")
            End If          ' If lstSelect.Count > 0 Then

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using cmdCommand As New SqlCommand(strFrom, scConnection)
                    cmdCommand.CommandTimeout = 30
                    ' The caller's own SqlParameter objects join this command's collection. A
                    ' parameter still held by another command's collection cannot be added again,
                    ' so each call needs fresh parameter instances.
                    cmdCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlDataAdapter(cmdCommand)

                        ' Execute the query and fill the data set.
                        Dim dsPosOnSpecial As New clsDsPosOnSpecial
                        sdaAdapter.Fill(dsPosOnSpecial, "PosOnSpecial")
                        Return dsPosOnSpecial

                    End Using
                End Using          ' cmdCommand As New SqlCommand(strFrom, scConnection)
                scConnection.Close()
            End Using          ' scConnection As New SqlConnection(Connection.PcsConnectionString)

        Catch ex As System.Threading.ThreadAbortException

            ' Do not write to event log on Response.End().
            Throw

        Catch ex As Exception

            Throw New ApplicationException( _
                "clsDbPosOnSpecial.GetRecord: Error retrieving data " & _
                    "from table ""PosOnSpecial"": " & _
                    ex.Message, _
                ex)

        End Try

    End Function

    ' Purpose: Selects a single record from the PosOnSpecial table.
    Friend Shared Function GetRecordLike(ByVal ParamArray aspParams() As SqlParameter) As clsDsPosOnSpecial

        ' Same as GetRecord(aspParams), except that String values are matched with LIKE.
        Try

            ' Pass the connection to a command object.
            Dim strFrom As String = _
                "SELECT [ID], [ProductCode], [DateStart], [DateEnd], [PriceIncTax], [Enabled], [IsDeleted] " & _
                "FROM [PosOnSpecial]"

            Dim lstSelect As New List(Of String)

            For Each prmValue As SqlParameter In aspParams
                If Not prmValue.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prmValue.ParameterName)
                End If
                ' Only values that are String at call time are compared with LIKE, so wildcards in
                ' them apply: "ABC%" matches every product code starting with "ABC". Numbers,
                ' dates, booleans and DBNull.Value take the exact "=" branch.
                If TypeOf (prmValue.Value) Is String Then
                    lstSelect.Add("[" & prmValue.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & prmValue.ParameterName)
                Else
                    lstSelect.Add("[" & prmValue.ParameterName.Trim(New Char() {"@"c}) & "] = " & prmValue.ParameterName)
                End If          ' If TypeOf (prmValue.Value) Is String Then
            Next          ' For Each prmValue As SqlParameter In aspParams

            If lstSelect.Count > 0 Then
                strFrom &= " WHERE " & _
                    Join(lstSelect.ToArray(), " AND ")
            End If          ' If lstSelect.Count > 0 Then

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using cmdCommand As New SqlCommand(strFrom, scConnection)
                    cmdCommand.CommandTimeout = 30
                    cmdCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlDataAdapter(cmdCommand)

                        ' Execute the query and fill the data set.
                        Dim dsPosOnSpecial As New clsDsPosOnSpecial
                        sdaAdapter.Fill(dsPosOnSpecial, "PosOnSpecial")
                        Return dsPosOnSpecial

                    End Using
                End Using          ' cmdCommand As New SqlCommand(strFrom, scConnection)
                scConnection.Close()
            End Using          ' scConnection As New SqlConnection(Connection.PcsConnectionString)

        Catch ex As System.Threading.ThreadAbortException

            ' Do not write to event log on Response.End().
            Throw

        Catch ex As Exception

            Throw New ApplicationException( _
                "clsDbPosOnSpecial.GetRecord: Error retrieving data " & _
                    "from table ""PosOnSpecial"": " & _
                    ex.Message, _
                ex)

        End Try

    End Function

#End Region

#Region "Public Shared Methods - GetDataRow"

    ' Purpose: Selects a single record from the PosOnSpecial table.
    Friend Shared Function GetDataRow( _
            ByVal scConnection As SqlConnection) As clsDbPosOnSpecial.clsDrPosOnSpecial

        ' Stays Nothing when no row matches, and that Nothing is what callers receive.
        Dim drPosOnSpecial As clsDbPosOnSpecial.clsDrPosOnSpecial = Nothing

        ' Returns the first row of the whole table, or Nothing when the table is empty. The caller
        ' supplies and keeps ownership of the connection. If it is closed, Fill opens it and
        ' closes it again; if it is open, it stays open.
        Try

            ' Pass the connection to a command object.
            Dim cmdCommand As New SqlCommand( _
                "SELECT [ID], [ProductCode], [DateStart], [DateEnd], [PriceIncTax], [Enabled], [IsDeleted] " & _
                "FROM [PosOnSpecial]", _
                scConnection)
            cmdCommand.CommandTimeout = 30
            Using cmdCommand
                Using sdaAdapter As New SqlDataAdapter(cmdCommand)
                    ' The cast in this block relies on this table creating clsDrPosOnSpecial rows.
                    Using dsPosOnSpecial As New clsDtPosOnSpecial
                        sdaAdapter.Fill(dsPosOnSpecial)
                        ' Only the first row is kept and any further matches are dropped. With no
                        ' ORDER BY in the query, the server decides which matching row comes
                        ' first.
                        If dsPosOnSpecial.Rows.Count > 0 Then
                            drPosOnSpecial = CType(dsPosOnSpecial.Rows(0), clsDrPosOnSpecial)
                        End If          ' If dsPosOnSpecial.Rows.Count > 0 Then
                    End Using
                End Using          ' sdaAdapter As New SqlDataAdapter(cmdCommand)
            End Using          ' cmdCommand As New SqlCommand( _

            Return drPosOnSpecial

        Catch ex As System.Threading.ThreadAbortException

            ' Do not write to event log on Response.End().
            Throw

        Catch ex As Exception

            Throw New ApplicationException( _
                "clsDbPosOnSpecial.GetDataRow: Error retrieving data " & _
                    "from table ""PosOnSpecial"": " & _
                    ex.Message, _
                ex)

        End Try

    End Function

#End Region

#Region "Public Shared Methods - GetDataRow (Param Array)"

    ' Purpose: Selects a single record from the PosOnSpecial table.
    Friend Shared Function GetDataRow( _
            ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams() As SqlParameter) As clsDbPosOnSpecial.clsDrPosOnSpecial

        Dim drPosOnSpecial As clsDbPosOnSpecial.clsDrPosOnSpecial = Nothing

        ' Uses the same filter rules as GetRecord(aspParams), on the caller's connection, and
        ' returns only the first matching row or Nothing.
        Try

            ' Pass the connection to a command object.
            Dim strFrom As String = _
                "SELECT [ID], [ProductCode], [DateStart], [DateEnd], [PriceIncTax], [Enabled], [IsDeleted] " & _
                "FROM [PosOnSpecial]"

            Dim lstSelect As New List(Of String)

            ' A Nothing entry in aspParams fails at ParameterName and surfaces wrapped in
            ' ApplicationException.
            For Each prmValue As SqlParameter In aspParams
                If Not prmValue.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prmValue.ParameterName)
                End If
                lstSelect.Add("[" & prmValue.ParameterName.Trim(New Char() {"@"c}) & "] = " & prmValue.ParameterName)
            Next          ' For Each prmValue As SqlParameter In aspParams

            If lstSelect.Count > 0 Then
                strFrom &= " WHERE " & _
                    Join(lstSelect.ToArray(), " AND ")
            End If          ' If lstSelect.Count > 0 Then

            Using cmdCommand As New SqlCommand(strFrom, scConnection)
                cmdCommand.CommandTimeout = 30
                cmdCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(cmdCommand)
                    Using dsPosOnSpecial As New clsDtPosOnSpecial
                        sdaAdapter.Fill(dsPosOnSpecial)
                        If dsPosOnSpecial.Rows.Count > 0 Then
                            drPosOnSpecial = CType(dsPosOnSpecial.Rows(0), clsDrPosOnSpecial)
                        End If          ' If dsPosOnSpecial.Rows.Count > 0 Then
                    End Using
                End Using          ' sdaAdapter As New SqlDataAdapter(cmdCommand)
            End Using          ' cmdCommand As New SqlCommand(strFrom, scConnection)

            Return drPosOnSpecial

        Catch ex As System.Threading.ThreadAbortException

            ' Do not write to event log on Response.End().
            Throw

        Catch ex As Exception

            Throw New ApplicationException( _
                "clsDbPosOnSpecial.GetDataRow: Error retrieving data " & _
                    "from table ""PosOnSpecial"": " & _
                    ex.Message, _
                ex)

        End Try

    End Function

    ' Purpose: Selects a single record from the PosOnSpecial table.
    Friend Shared Function GetDataRowLike( _
            ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams() As SqlParameter) As clsDbPosOnSpecial.clsDrPosOnSpecial

        Dim drPosOnSpecial As clsDbPosOnSpecial.clsDrPosOnSpecial = Nothing

        ' Same as GetDataRow(scConnection, aspParams), except that String values are matched with
        ' LIKE. With a pattern like "A%", several rows can match but only the first is returned.
        Try

            ' Pass the connection to a command object.
            Dim strFrom As String = _
                "SELECT [ID], [ProductCode], [DateStart], [DateEnd], [PriceIncTax], [Enabled], [IsDeleted] " & _
                "FROM [PosOnSpecial]"

            Dim lstSelect As New List(Of String)

            For Each prmValue As SqlParameter In aspParams
                If Not prmValue.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prmValue.ParameterName)
                End If
                If TypeOf (prmValue.Value) Is String Then
                    lstSelect.Add("[" & prmValue.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & prmValue.ParameterName)
                Else
                    lstSelect.Add("[" & prmValue.ParameterName.Trim(New Char() {"@"c}) & "] = " & prmValue.ParameterName)
                End If          ' If TypeOf (prmValue.Value) Is String Then
            Next          ' For Each prmValue As SqlParameter In aspParams

            If lstSelect.Count > 0 Then
                strFrom &= " WHERE " & _
                    Join(lstSelect.ToArray(), " AND ")
            End If          ' If lstSelect.Count > 0 Then

            Using cmdCommand As New SqlCommand(strFrom, scConnection)
                cmdCommand.CommandTimeout = 30
                cmdCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(cmdCommand)
                    Using dsPosOnSpecial As New clsDtPosOnSpecial
                        sdaAdapter.Fill(dsPosOnSpecial)
                        If dsPosOnSpecial.Rows.Count > 0 Then
                            drPosOnSpecial = CType(dsPosOnSpecial.Rows(0), clsDrPosOnSpecial)
                        End If          ' If dsPosOnSpecial.Rows.Count > 0 Then
                    End Using
                End Using          ' sdaAdapter As New SqlDataAdapter(cmdCommand)
            End Using          ' cmdCommand As New SqlCommand(strFrom, scConnection)

            Return drPosOnSpecial

        Catch ex As System.Threading.ThreadAbortException

            ' Do not write to event log on Response.End().
            Throw

        Catch ex As Exception

            Throw New ApplicationException( _
                "clsDbPosOnSpecial.GetDataRow: Error retrieving data " & _
                    "from table ""PosOnSpecial"": " & _
                    ex.Message, _
                ex)

        End Try

    End Function

#End Region

#Region "Public Shared Methods - GetDataRow (Public Key)"

    ' Purpose: Selects a single record from the PosOnSpecial table.
    Friend Shared Function GetDataRow( _
            ByVal scConnection As SqlConnection, _
            ByVal intID As Integer) As clsDbPosOnSpecial.clsDrPosOnSpecial

        Dim drPosOnSpecial As clsDbPosOnSpecial.clsDrPosOnSpecial = Nothing

        ' Looks up one row by ID on the caller's connection. Returns Nothing when the ID is not
        ' present.
        Try

            ' Pass the connection to a command object.
            Dim cmdCommand As New SqlCommand( _
                "SELECT [ID], [ProductCode], [DateStart], [DateEnd], [PriceIncTax], [Enabled], [IsDeleted] " & _
                "FROM [PosOnSpecial] " & _
                "WHERE [ID] = @ID", _
                scConnection)
            cmdCommand.CommandTimeout = 30
            cmdCommand.Parameters.AddWithValue("@ID", intID)

            Using cmdCommand
                Using sdaAdapter As New SqlDataAdapter(cmdCommand)
                    Using dsPosOnSpecial As New clsDtPosOnSpecial
                        sdaAdapter.Fill(dsPosOnSpecial)
                        If dsPosOnSpecial.Rows.Count > 0 Then
                            drPosOnSpecial = CType(dsPosOnSpecial.Rows(0), clsDrPosOnSpecial)
                        End If          ' If dsPosOnSpecial.Rows.Count > 0 Then
                    End Using
                End Using          ' sdaAdapter As New SqlDataAdapter(cmdCommand)
            End Using          ' cmdCommand As New SqlCommand( _

            Return drPosOnSpecial

        Catch ex As System.Threading.ThreadAbortException

            ' Do not write to event log on Response.End().
            Throw

        Catch ex As Exception

            Throw New ApplicationException( _
                "clsDbPosOnSpecial.GetDataRow: Error retrieving data " & _
                    "from table ""PosOnSpecial"": " & _
                    ex.Message, _
                ex)

        End Try

    End Function

#End Region

#Region "Public Shared Methods - GetDataTable"

    ' Purpose: Selects all records from the PosOnSpecial table.
    Friend Shared Function GetDataTable( _
            ByVal scConnection As SqlConnection) As clsDbPosOnSpecial.clsDtPosOnSpecial

        ' Returns every row of the table on the caller's connection. The returned table is not
        ' disposed here; it passes to the caller.
        Try

            ' Pass the connection to a command object.
            Dim cmdCommand As New SqlCommand( _
                "SELECT [ID], [ProductCode], [DateStart], [DateEnd], [PriceIncTax], [Enabled], [IsDeleted] " & _
                "FROM [PosOnSpecial]", _
                scConnection)
            cmdCommand.CommandTimeout = 30
            Using cmdCommand
                Using sdaAdapter As New SqlDataAdapter(cmdCommand)

                    ' Execute the command and fill the data table.
                    Dim dsPosOnSpecial As New clsDtPosOnSpecial
                    sdaAdapter.Fill(dsPosOnSpecial)

                    Return dsPosOnSpecial

                End Using          ' sdaAdapter As New SqlDataAdapter(cmdCommand)
            End Using          ' cmdCommand As New SqlCommand( _

        Catch ex As System.Threading.ThreadAbortException

            ' Do not write to event log on Response.End().
            Throw

        Catch ex As Exception

            Throw New ApplicationException( _
                "clsDbPosOnSpecial.GetDataTable: Error retrieving data " & _
                    "from table ""PosOnSpecial"": " & _
                    ex.Message, _
                ex)

        End Try

    End Function

#End Region

#Region "Public Shared Methods - GetDataTableSort"

    ' Purpose: Selects all records from the PosOnSpecial table.
    Friend Shared Function GetDataTableSort( _
            ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection) As clsDbPosOnSpecial.clsDtPosOnSpecial

        ' Returns every row, ordered by strOrderBy. That text is inserted as raw SQL after ORDER
        ' BY and must be a valid sort list.
        Try

            ' Pass the connection to a command object.
            Dim cmdCommand As New SqlCommand( _
                "SELECT [ID], [ProductCode], [DateStart], [DateEnd], [PriceIncTax], [Enabled], [IsDeleted] " & _
                "FROM [PosOnSpecial] " & _
                "ORDER BY " & OrderByTerm(strOrderBy), _
                scConnection)
            cmdCommand.CommandTimeout = 30
            Using cmdCommand
                Using sdaAdapter As New SqlDataAdapter(cmdCommand)

                    ' Execute the command and fill the data table.
                    Dim dsPosOnSpecial As New clsDtPosOnSpecial
                    sdaAdapter.Fill(dsPosOnSpecial)

                    Return dsPosOnSpecial

                End Using          ' sdaAdapter As New SqlDataAdapter(cmdCommand)
            End Using          ' cmdCommand As New SqlCommand( _

        Catch ex As System.Threading.ThreadAbortException

            ' Do not write to event log on Response.End().
            Throw

        Catch ex As Exception

            Throw New ApplicationException( _
                "clsDbPosOnSpecial.GetDataTable: Error retrieving data " & _
                    "from table ""PosOnSpecial"": " & _
                    ex.Message, _
                ex)

        End Try

    End Function

#End Region

#Region "Public Shared Methods - GetDataTable (Param Array)"

    ' Purpose: Selects all records from the PosOnSpecial table.
    Friend Shared Function GetDataTable( _
            ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams() As SqlParameter) As clsDbPosOnSpecial.clsDtPosOnSpecial

        ' Returns all rows matching every filter, using exact "=" comparisons; with no parameters,
        ' it returns the whole table. The connection stays under the caller's control.
        Try

            ' Pass the connection to a command object.
            Dim strFrom As String = _
                "SELECT [ID], [ProductCode], [DateStart], [DateEnd], [PriceIncTax], [Enabled], [IsDeleted] " & _
                "FROM [PosOnSpecial]"

            Dim lstSelect As New List(Of String)

            For Each prmValue As SqlParameter In aspParams
                If Not prmValue.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prmValue.ParameterName)
                End If
                lstSelect.Add("[" & prmValue.ParameterName.Trim(New Char() {"@"c}) & "] = " & prmValue.ParameterName)
            Next          ' For Each prmValue As SqlParameter In aspParams

            If lstSelect.Count > 0 Then
                strFrom &= " WHERE " & _
                    Join(lstSelect.ToArray(), " AND ")
            End If          ' If lstSelect.Count > 0 Then

            Using cmdCommand As New SqlCommand(strFrom, scConnection)
                cmdCommand.CommandTimeout = 30
                cmdCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(cmdCommand)

                    ' Execute the command and fill the data table.
                    Dim dsPosOnSpecial As New clsDtPosOnSpecial
                    sdaAdapter.Fill(dsPosOnSpecial)

                    Return dsPosOnSpecial

                End Using          ' sdaAdapter As New SqlDataAdapter(cmdCommand)
            End Using          ' cmdCommand As New SqlCommand(strFrom, scConnection)

        Catch ex As System.Threading.ThreadAbortException

            ' Do not write to event log on Response.End().
            Throw

        Catch ex As Exception

            Throw New ApplicationException( _
                "clsDbPosOnSpecial.GetDataTable: Error retrieving data " & _
                    "from table ""PosOnSpecial"": " & _
                    ex.Message, _
                ex)

        End Try

    End Function

#End Region

#Region "Public Shared Methods - GetDataTableSort (Param Array)"

    ' Purpose: Selects all records from the PosOnSpecial table.
    Friend Shared Function GetDataTableSort( _
            ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams() As SqlParameter) As clsDbPosOnSpecial.clsDtPosOnSpecial

        ' The same filtering as GetDataTable(scConnection, aspParams), followed by ORDER BY
        ' strOrderBy.
        Try

            ' Pass the connection to a command object.
            Dim strFrom As String = _
                "SELECT [ID], [ProductCode], [DateStart], [DateEnd], [PriceIncTax], [Enabled], [IsDeleted] " & _
                "FROM [PosOnSpecial]"

            Dim lstSelect As New List(Of String)

            For Each prmValue As SqlParameter In aspParams
                If Not prmValue.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prmValue.ParameterName)
                End If
                lstSelect.Add("[" & prmValue.ParameterName.Trim(New Char() {"@"c}) & "] = " & prmValue.ParameterName)
            Next          ' For Each prmValue As SqlParameter In aspParams

            If lstSelect.Count > 0 Then
                strFrom &= " WHERE " & _
                    Join(lstSelect.ToArray(), " AND ")
            End If          ' If lstSelect.Count > 0 Then
            ' ORDER BY must come after the optional WHERE clause. It is appended even when no
            ' filters were given; an empty strOrderBy leaves the rows unsorted.
            strFrom &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using cmdCommand As New SqlCommand(strFrom, scConnection)
                cmdCommand.CommandTimeout = 30
                cmdCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(cmdCommand)

                    ' Execute the command and fill the data table.
                    Dim dsPosOnSpecial As New clsDtPosOnSpecial
                    sdaAdapter.Fill(dsPosOnSpecial)

                    Return dsPosOnSpecial

                End Using          ' sdaAdapter As New SqlDataAdapter(cmdCommand)
            End Using          ' cmdCommand As New SqlCommand(strFrom, scConnection)

        Catch ex As System.Threading.ThreadAbortException

            ' Do not write to event log on Response.End().
            Throw

        Catch ex As Exception

            Throw New ApplicationException( _
                "clsDbPosOnSpecial.GetDataTable: Error retrieving data " & _
                    "from table ""PosOnSpecial"": " & _
                    ex.Message, _
                ex)

        End Try

    End Function

#End Region

#Region "Public Shared Methods - GetDataTableLike (Param Array)"

    ' Purpose: Selects all records from the PosOnSpecial table.
    Friend Shared Function GetDataTableLike( _
            ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams() As SqlParameter) As clsDbPosOnSpecial.clsDtPosOnSpecial

        ' Returns all rows matching every filter, with LIKE for String values and "=" for all
        ' others.
        Try

            ' Pass the connection to a command object.
            Dim strFrom As String = _
                "SELECT [ID], [ProductCode], [DateStart], [DateEnd], [PriceIncTax], [Enabled], [IsDeleted] " & _
                "FROM [PosOnSpecial]"

            Dim lstSelect As New List(Of String)

            For Each prmValue As SqlParameter In aspParams
                If Not prmValue.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prmValue.ParameterName)
                End If
                If TypeOf (prmValue.Value) Is String Then
                    lstSelect.Add("[" & prmValue.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & prmValue.ParameterName)
                Else
                    lstSelect.Add("[" & prmValue.ParameterName.Trim(New Char() {"@"c}) & "] = " & prmValue.ParameterName)
                End If          ' If TypeOf (prmValue.Value) Is String Then
            Next          ' For Each prmValue As SqlParameter In aspParams

            If lstSelect.Count > 0 Then
                strFrom &= " WHERE " & _
                    Join(lstSelect.ToArray(), " AND ")
            End If          ' If lstSelect.Count > 0 Then

            Using cmdCommand As New SqlCommand(strFrom, scConnection)
                cmdCommand.CommandTimeout = 30
                cmdCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(cmdCommand)

                    ' Execute the command and fill the data table.
                    Dim dsPosOnSpecial As New clsDtPosOnSpecial
                    sdaAdapter.Fill(dsPosOnSpecial)

                    Return dsPosOnSpecial

                End Using          ' sdaAdapter As New SqlDataAdapter(cmdCommand)
            End Using          ' cmdCommand As New SqlCommand(strFrom, scConnection)

        Catch ex As System.Threading.ThreadAbortException

            ' Do not write to event log on Response.End().
            Throw

        Catch ex As Exception

            Throw New ApplicationException( _
                "clsDbPosOnSpecial.GetDataTable: Error retrieving data " & _
                    "from table ""PosOnSpecial"": " & _
                    ex.Message, _
                ex)

        End Try

    End Function

#End Region

#Region "Public Shared Methods - GetDataTableLikeSort (Param Array)"

    ' Purpose: Selects all records from the PosOnSpecial table.
    Friend Shared Function GetDataTableLikeSort( _
            ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams() As SqlParameter) As clsDbPosOnSpecial.clsDtPosOnSpecial

        ' The same filtering as GetDataTableLike, followed by ORDER BY strOrderBy.
        Try

            ' Pass the connection to a command object.
            Dim strFrom As String = _
                "SELECT [ID], [ProductCode], [DateStart], [DateEnd], [PriceIncTax], [Enabled], [IsDeleted] " & _
                "FROM [PosOnSpecial]"

            Dim lstSelect As New List(Of String)

            For Each prmValue As SqlParameter In aspParams
                If Not prmValue.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prmValue.ParameterName)
                End If
                ' Whether LIKE is used depends on the runtime type of Value, not on the
                ' parameter's SqlDbType.
                If TypeOf (prmValue.Value) Is String Then
                    lstSelect.Add("[" & prmValue.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & prmValue.ParameterName)
                Else
                    lstSelect.Add("[" & prmValue.ParameterName.Trim(New Char() {"@"c}) & "] = " & prmValue.ParameterName)
                End If          ' If TypeOf (prmValue.Value) Is String Then
            Next          ' For Each prmValue As SqlParameter In aspParams

            If lstSelect.Count > 0 Then
                strFrom &= " WHERE " & _
                    Join(lstSelect.ToArray(), " AND ")
            End If          ' If lstSelect.Count > 0 Then
            strFrom &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using cmdCommand As New SqlCommand(strFrom, scConnection)
                cmdCommand.CommandTimeout = 30
                ' Each call needs fresh parameter instances, since they now belong to this
                ' command's collection.
                cmdCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(cmdCommand)

                    ' Execute the command and fill the data table.
                    Dim dsPosOnSpecial As New clsDtPosOnSpecial
                    sdaAdapter.Fill(dsPosOnSpecial)

                    Return dsPosOnSpecial

                End Using          ' sdaAdapter As New SqlDataAdapter(cmdCommand)
            End Using          ' cmdCommand As New SqlCommand(strFrom, scConnection)

        Catch ex As System.Threading.ThreadAbortException

            ' Do not write to event log on Response.End().
            Throw

        Catch ex As Exception

            Throw New ApplicationException( _
                "clsDbPosOnSpecial.GetDataTable: Error retrieving data " & _
                    "from table ""PosOnSpecial"": " & _
                    ex.Message, _
                ex)

        End Try

    End Function

#End Region

End Class
