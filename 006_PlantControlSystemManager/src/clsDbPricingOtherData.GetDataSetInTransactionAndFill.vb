' Reads rows of the PricingOtherData table, always the same six columns, either into a new typed
' clsDsPricingOtherData or into a DataSet the caller passes in. The ParamArray overloads turn each
' SqlParameter name into a WHERE condition on the column of that name and join the conditions with
' AND. The plain forms compare with '=', while the Like forms use LIKE for String values. The Sort
' forms append an ORDER BY list, but only after CheckOrderBy has checked it. GetDataSet and
' GetRecord run on the caller's connection and transaction, while the Fill subs open their own
' connection from modGlobals.Connection.PcsConnectionString. Any failure other than a thread abort
' is rethrown as an ApplicationException whose message names the table.
Option Strict On
Option Explicit On

Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbPricingOtherData

    ''' <summary>
    ''' Returns a new typed data set holding the rows whose columns equal every given parameter.
    ''' With no parameters the loop adds nothing, the WHERE clause is left off, and the whole table
    ''' is loaded.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsPricingOtherData
        Try
            Dim strSQL As String
            Dim astrSQL As New List(Of String)

            ' Every method here reads these same six columns; fldPricingOtherPenalty is the only
            ' one that is not among the five arguments of the typed overloads.
            strSQL = "SELECT [fldPricingOtherCode], [fldPricingOtherMinFat], [fldPricingOtherMaxFat], " & _
                "[fldPricingOtherMinWeight], [fldPricingOtherMaxWeight], [fldPricingOtherPenalty] " & _
                "FROM [PricingOtherData]"

            ' Each parameter's name serves as both the column name and the placeholder, so callers
            ' must name their parameters after the table's columns.
            For Each p As SqlParameter In aspParams
                ' The name is the only source of the column, so it must start with '@'. A Nothing
                ' ParameterName throws here, and the outer Catch wraps that error like any other.
                If Not p.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
                End If

                ' Trim strips '@' from both ends, so '@fldPricingOtherMinFat' yields
                ' '[fldPricingOtherMinFat] = @fldPricingOtherMinFat'. A name that is not a column
                ' of the table fails on the server, not here.
                astrSQL.Add("[" & p.ParameterName.Trim(New Char() {"@"c}) & "] = " & p.ParameterName)
            Next

            ' Conditions are joined with AND: @fldPricingOtherCode plus @fldPricingOtherMinFat
            ' give WHERE [fldPricingOtherCode] = @fldPricingOtherCode AND [fldPricingOtherMinFat]
            ' = @fldPricingOtherMinFat. With ANSI_NULLS on, a DBNull value matches no rows,
            ' because = NULL is never true.
            If astrSQL.Count > 0 Then strSQL &= " WHERE " & Join(astrSQL.ToArray, " AND ")

            ' stTransaction must be passed when scConnection has a pending local transaction,
            ' because ADO.NET refuses a command on that connection without it. Nothing runs the
            ' query outside any transaction, and the adapter opens and closes a closed connection
            ' by itself.
            Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction), ad As New SqlDataAdapter(cmdSelect)
                cmdSelect.CommandTimeout = 30 ' Set 30 second timeout on command.
                ' AddRange attaches the caller's own SqlParameter objects, which supply the values
                ' that the WHERE text refers to by name.
                cmdSelect.Parameters.AddRange(aspParams)
                GetDataSet = New clsDsPricingOtherData
                ' Fill puts the result into the data set's table named PricingOtherData and
                ' returns once all rows are read.
                ad.Fill(GetDataSet, "PricingOtherData")
            End Using
        Catch Ex As Threading.ThreadAbortException
            ' A thread abort is rethrown as is, so it is not wrapped in an ApplicationException
            ' like other errors.
            Throw

        Catch Ex As Exception
            ' The caught exception is kept as InnerException and its message is appended, so a
            ' server error such as an unknown column stays visible to the caller.
            Throw New ApplicationException("clsDbPricingOtherData.GetDataSet: Error retrieving data from table ""PricingOtherData"": " & Ex.Message, Ex)

        End Try
    End Function

    ''' <summary>
    ''' Filters by equality like the ParamArray GetDataSet, then orders the rows by strOrderBy once
    ''' CheckOrderBy has passed it.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsPricingOtherData
        Try
            Dim strSQL As String
            Dim astrSQL As New List(Of String)

            strSQL = "SELECT [fldPricingOtherCode], [fldPricingOtherMinFat], [fldPricingOtherMaxFat], " & _
                "[fldPricingOtherMinWeight], [fldPricingOtherMaxWeight], [fldPricingOtherPenalty] " & _
                "FROM [PricingOtherData]"

            For Each p As SqlParameter In aspParams
                If Not p.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
                End If

                astrSQL.Add("[" & p.ParameterName.Trim(New Char() {"@"c}) & "] = " & p.ParameterName)
            Next

            If astrSQL.Count > 0 Then strSQL &= " WHERE " & Join(astrSQL.ToArray, " AND ")

            ' ORDER BY follows the WHERE clause, as SQL requires. If CheckOrderBy refuses the list
            ' it throws before any command is built, and the Catch below wraps that error too.
            strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)

            Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction), ad As New SqlDataAdapter(cmdSelect)
                cmdSelect.CommandTimeout = 30 ' Set 30 second timeout on command.
                cmdSelect.Parameters.AddRange(aspParams)
                GetDataSetSort = New clsDsPricingOtherData
                ad.Fill(GetDataSetSort, "PricingOtherData")
            End Using
        Catch Ex As Threading.ThreadAbortException
            Throw

        Catch Ex As Exception
            Throw New ApplicationException("clsDbPricingOtherData.GetDataSet: Error retrieving data from table ""PricingOtherData"": " & Ex.Message, Ex)

        End Try
    End Function

    ''' <summary>
    ''' Works like GetDataSet but matches patterns: each String-valued parameter becomes a LIKE
    ''' condition, so any wildcards come from the caller's value.
    ''' </summary>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsPricingOtherData
        Try
            Dim strSQL As String
            Dim astrSQL As New List(Of String)

            strSQL = "SELECT [fldPricingOtherCode], [fldPricingOtherMinFat], [fldPricingOtherMaxFat], " & _
                "[fldPricingOtherMinWeight], [fldPricingOtherMaxWeight], [fldPricingOtherPenalty] " & _
                "FROM [PricingOtherData]"

            For Each p As SqlParameter In aspParams
                If Not p.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
                End If

                ' The choice rests on the runtime type of Value, not on SqlDbType. A Value of 'A%'
                ' gives '[fldPricingOtherCode] LIKE @fldPricingOtherCode', while an Integer 5 or
                ' DBNull gives '='. A string without %, _ or [ matches much like an equality test.
                If TypeOf p.Value Is String Then
                    astrSQL.Add("[" & p.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & p.ParameterName)
                Else
                    astrSQL.Add("[" & p.ParameterName.Trim(New Char() {"@"c}) & "] = " & p.ParameterName)
                End If
            Next

            If astrSQL.Count > 0 Then strSQL &= " WHERE " & Join(astrSQL.ToArray, " AND ")

            Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction), ad As New SqlDataAdapter(cmdSelect)
                cmdSelect.CommandTimeout = 30 ' Set 30 second timeout on command.
                cmdSelect.Parameters.AddRange(aspParams)
                GetDataSetLike = New clsDsPricingOtherData
                ad.Fill(GetDataSetLike, "PricingOtherData")
            End Using
        Catch Ex As Threading.ThreadAbortException
            Throw

        Catch Ex As Exception
            Throw New ApplicationException("clsDbPricingOtherData.GetDataSet: Error retrieving data from table ""PricingOtherData"": " & Ex.Message, Ex)

        End Try
    End Function

    ''' <summary>
    ''' Pattern filter as in GetDataSetLike, sorted by the checked ORDER BY list; an empty
    ''' strOrderBy leaves the rows unsorted.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsPricingOtherData
        ' Takes the same steps as GetDataSetLike up to the WHERE clause, then adds the checked
        ' ORDER BY, all on the caller's connection and transaction.
        Try
            Dim strSQL As String
            Dim astrSQL As New List(Of String)

            strSQL = "SELECT [fldPricingOtherCode], [fldPricingOtherMinFat], [fldPricingOtherMaxFat], " & _
                "[fldPricingOtherMinWeight], [fldPricingOtherMaxWeight], [fldPricingOtherPenalty] " & _
                "FROM [PricingOtherData]"

            For Each p As SqlParameter In aspParams
                If Not p.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
                End If

                ' As in GetDataSetLike, only String values get LIKE, so a Decimal weight parameter
                ' is still compared exactly.
                If TypeOf p.Value Is String Then
                    astrSQL.Add("[" & p.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & p.ParameterName)
                Else
                    astrSQL.Add("[" & p.ParameterName.Trim(New Char() {"@"c}) & "] = " & p.ParameterName)
                End If
            Next

            If astrSQL.Count > 0 Then strSQL &= " WHERE " & Join(astrSQL.ToArray, " AND ")

            ' Appended last so that ORDER BY comes after the WHERE clause.
            strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)

            Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction), ad As New SqlDataAdapter(cmdSelect)
                cmdSelect.CommandTimeout = 30 ' Set 30 second timeout on command.
                cmdSelect.Parameters.AddRange(aspParams)
                GetDataSetLikeSort = New clsDsPricingOtherData
                ad.Fill(GetDataSetLikeSort, "PricingOtherData")
            End Using
        Catch Ex As Threading.ThreadAbortException
            Throw

        Catch Ex As Exception
            Throw New ApplicationException("clsDbPricingOtherData.GetDataSet: Error retrieving data from table ""PricingOtherData"": " & Ex.Message, Ex)

        End Try
    End Function

    ''' <summary>
    ''' Matches all five filter columns exactly, so a row is returned only when it agrees on every
    ''' value. Nothing here limits the result to one row.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal strfldPricingOtherCode As String, ByVal intfldPricingOtherMinFat As Integer, ByVal intfldPricingOtherMaxFat As Integer, ByVal decfldPricingOtherMinWeight As Decimal, ByVal decfldPricingOtherMaxWeight As Decimal) As clsDsPricingOtherData
        Try
            Dim strSQL As String

            ' The SQL text is fixed, so no name check is needed, but each @name in it must match
            ' one of the AddWithValue names below.
            strSQL = "SELECT [fldPricingOtherCode], [fldPricingOtherMinFat], [fldPricingOtherMaxFat], " & _
                "[fldPricingOtherMinWeight], [fldPricingOtherMaxWeight], [fldPricingOtherPenalty] " & _
                "FROM [PricingOtherData] WHERE [fldPricingOtherCode] = @fldPricingOtherCode " & _
                "AND [fldPricingOtherMinFat] = @fldPricingOtherMinFat AND [fldPricingOtherMaxFat] = @fldPricingOtherMaxFat " & _
                "AND [fldPricingOtherMinWeight] = @fldPricingOtherMinWeight AND [fldPricingOtherMaxWeight] = @fldPricingOtherMaxWeight"

            Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 30 ' Set 30 second timeout on command.
                ' AddWithValue infers the SQL type from the argument: String goes as nvarchar,
                ' Integer as int and Decimal as decimal. A Nothing code counts as a parameter that
                ' was not supplied, and the query is then rejected.
                cmdSelect.Parameters.AddWithValue("@fldPricingOtherCode", strfldPricingOtherCode)
                cmdSelect.Parameters.AddWithValue("@fldPricingOtherMinFat", intfldPricingOtherMinFat)
                cmdSelect.Parameters.AddWithValue("@fldPricingOtherMaxFat", intfldPricingOtherMaxFat)
                cmdSelect.Parameters.AddWithValue("@fldPricingOtherMinWeight", decfldPricingOtherMinWeight)
                cmdSelect.Parameters.AddWithValue("@fldPricingOtherMaxWeight", decfldPricingOtherMaxWeight)

                ' Nesting the adapter inside the command's Using disposes the adapter first and
                ' the command after it.
                Using adData As New SqlDataAdapter(cmdSelect)
                    GetDataSet = New clsDsPricingOtherData
                    adData.Fill(GetDataSet, "PricingOtherData")
                End Using
            End Using
        Catch Ex As Threading.ThreadAbortException
            Throw

        Catch Ex As Exception
            Throw New ApplicationException("clsDbPricingOtherData.GetDataSet: Error retrieving data from table ""PricingOtherData"": " & Ex.Message, Ex)

        End Try
    End Function

    ''' <summary>
    ''' Runs the same query with the same arguments as the typed GetDataSet. When no row matches,
    ''' the returned PricingOtherData table is empty rather than Nothing.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal strfldPricingOtherCode As String, ByVal intfldPricingOtherMinFat As Integer, ByVal intfldPricingOtherMaxFat As Integer, ByVal decfldPricingOtherMinWeight As Decimal, ByVal decfldPricingOtherMaxWeight As Decimal) As clsDsPricingOtherData
        Try
            Dim strSQL As String

            strSQL = "SELECT [fldPricingOtherCode], [fldPricingOtherMinFat], [fldPricingOtherMaxFat], " & _
                "[fldPricingOtherMinWeight], [fldPricingOtherMaxWeight], [fldPricingOtherPenalty] " & _
                "FROM [PricingOtherData] WHERE [fldPricingOtherCode] = @fldPricingOtherCode " & _
                "AND [fldPricingOtherMinFat] = @fldPricingOtherMinFat AND [fldPricingOtherMaxFat] = @fldPricingOtherMaxFat " & _
                "AND [fldPricingOtherMinWeight] = @fldPricingOtherMinWeight AND [fldPricingOtherMaxWeight] = @fldPricingOtherMaxWeight"

            Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 30 ' Set 30 second timeout on command.
                cmdSelect.Parameters.AddWithValue("@fldPricingOtherCode", strfldPricingOtherCode)
                cmdSelect.Parameters.AddWithValue("@fldPricingOtherMinFat", intfldPricingOtherMinFat)
                cmdSelect.Parameters.AddWithValue("@fldPricingOtherMaxFat", intfldPricingOtherMaxFat)
                cmdSelect.Parameters.AddWithValue("@fldPricingOtherMinWeight", decfldPricingOtherMinWeight)
                cmdSelect.Parameters.AddWithValue("@fldPricingOtherMaxWeight", decfldPricingOtherMaxWeight)

                Using adData As New SqlDataAdapter(cmdSelect)
                    GetRecord = New clsDsPricingOtherData
                    adData.Fill(GetRecord, "PricingOtherData")
                End Using
            End Using
        Catch Ex As Threading.ThreadAbortException
            Throw

        Catch Ex As Exception
            Throw New ApplicationException("clsDbPricingOtherData.GetRecord: Error retrieving data from table ""PricingOtherData"": " & Ex.Message, Ex)

        End Try
    End Function

    ''' <summary>
    ''' ParamArray form of GetRecord; it builds the same AND-joined equality WHERE clause as
    ''' GetDataSet, and the caller reads the rows from the returned table.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsPricingOtherData
        Try
            Dim strSQL As String
            Dim astrSQL As New List(Of String)

            strSQL = "SELECT [fldPricingOtherCode], [fldPricingOtherMinFat], [fldPricingOtherMaxFat], " & _
                "[fldPricingOtherMinWeight], [fldPricingOtherMaxWeight], [fldPricingOtherPenalty] " & _
                "FROM [PricingOtherData]"

            For Each p As SqlParameter In aspParams
                If Not p.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
                End If

                ' The column name is the parameter name with '@' trimmed, inside brackets; the
                ' full name with '@' stays as the placeholder.
                astrSQL.Add("[" & p.ParameterName.Trim(New Char() {"@"c}) & "] = " & p.ParameterName)
            Next

            If astrSQL.Count > 0 Then strSQL &= " WHERE " & Join(astrSQL.ToArray, " AND ")

            Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction), ad As New SqlDataAdapter(cmdSelect)
                cmdSelect.CommandTimeout = 30 ' Set 30 second timeout on command.
                cmdSelect.Parameters.AddRange(aspParams)
                GetRecord = New clsDsPricingOtherData
                ad.Fill(GetRecord, "PricingOtherData")
            End Using
        Catch Ex As Threading.ThreadAbortException
            Throw

        Catch Ex As Exception
            Throw New ApplicationException("clsDbPricingOtherData.GetRecord: Error retrieving data from table ""PricingOtherData"": " & Ex.Message, Ex)

        End Try
    End Function

    ''' <summary>
    ''' Pattern form of GetRecord: String values are compared with LIKE and all others with '='. A
    ''' pattern such as 'A%' can therefore return several rows.
    ''' </summary>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsPricingOtherData
        Try
            Dim strSQL As String
            Dim astrSQL As New List(Of String)

            strSQL = "SELECT [fldPricingOtherCode], [fldPricingOtherMinFat], [fldPricingOtherMaxFat], " & _
                "[fldPricingOtherMinWeight], [fldPricingOtherMaxWeight], [fldPricingOtherPenalty] " & _
                "FROM [PricingOtherData]"

            For Each p As SqlParameter In aspParams
                If Not p.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
                End If

                If TypeOf p.Value Is String Then
                    astrSQL.Add("[" & p.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & p.ParameterName)
                Else
                    astrSQL.Add("[" & p.ParameterName.Trim(New Char() {"@"c}) & "] = " & p.ParameterName)
                End If
            Next

            If astrSQL.Count > 0 Then strSQL &= " WHERE " & Join(astrSQL.ToArray, " AND ")

            Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction), ad As New SqlDataAdapter(cmdSelect)
                cmdSelect.CommandTimeout = 30 ' Set 30 second timeout on command.
                cmdSelect.Parameters.AddRange(aspParams)
                GetRecordLike = New clsDsPricingOtherData
                ad.Fill(GetRecordLike, "PricingOtherData")
            End Using
        Catch Ex As Threading.ThreadAbortException
            Throw

        Catch Ex As Exception
            Throw New ApplicationException("clsDbPricingOtherData.GetRecord: Error retrieving data from table ""PricingOtherData"": " & Ex.Message, Ex)

        End Try
    End Function

    ''' <summary>
    ''' Loads every row into the caller's dsDataSet on a connection of its own, outside any
    ''' transaction the caller holds. Fill adds the rows to the PricingOtherData table, or creates
    ''' that table if the data set lacks it.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet)
        Try
            Dim strSQL As String

            strSQL = "SELECT [fldPricingOtherCode], [fldPricingOtherMinFat], [fldPricingOtherMaxFat], " & _
                "[fldPricingOtherMinWeight], [fldPricingOtherMaxWeight], [fldPricingOtherPenalty] " & _
                "FROM [PricingOtherData]"

            ' The Using block disposes the connection even when Fill throws, so the error path
            ' leaves no connection open.
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()

                Using cmdSelect As New SqlCommand(strSQL, scConnection)
                    cmdSelect.CommandTimeout = 30 ' Set 30 second timeout on command.

                    Using adData As New SqlDataAdapter(cmdSelect)
                        ' Rows already in the table are kept. Rows with a matching primary key are
                        ' refreshed, and without a key a second call adds the rows again.
                        adData.Fill(dsDataSet, "PricingOtherData")
                    End Using
                End Using

                scConnection.Close()
            End Using
        Catch Ex As Threading.ThreadAbortException
            Throw

        Catch Ex As Exception
            Throw New ApplicationException("clsDbPricingOtherData.Fill: Error retrieving data from table ""PricingOtherData"": " & Ex.Message, Ex)

        End Try
    End Sub

    ''' <summary>
    ''' Loads every row sorted by the checked ORDER BY list on its own connection; an empty
    ''' strOrderBy leaves the rows unsorted.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String)
        ' CheckOrderBy runs inside this Try, so an invalid sort list reaches the caller as a Fill
        ' error that wraps the 'Invalid sort order' message.
        Try
            Dim strSQL As String

            strSQL = "SELECT [fldPricingOtherCode], [fldPricingOtherMinFat], [fldPricingOtherMaxFat], " & _
                "[fldPricingOtherMinWeight], [fldPricingOtherMaxWeight], [fldPricingOtherPenalty] " & _
                "FROM [PricingOtherData] ORDER BY " & CheckOrderBy(strOrderBy)

            ' The connection string is read at each call, so every call gets a fresh connection,
            ' which the Using block disposes.
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()

                Using cmdSelect As New SqlCommand(strSQL, scConnection)
                    cmdSelect.CommandTimeout = 30 ' Set 30 second timeout on command.

                    Using adData As New SqlDataAdapter(cmdSelect)
                        adData.Fill(dsDataSet, "PricingOtherData")
                    End Using
                End Using

                scConnection.Close()
            End Using
        Catch Ex As Threading.ThreadAbortException
            Throw

        Catch Ex As Exception
            Throw New ApplicationException("clsDbPricingOtherData.Fill: Error retrieving data from table ""PricingOtherData"": " & Ex.Message, Ex)

        End Try
    End Sub

    ''' <summary>
    ''' Builds the same equality filter as GetDataSet from the parameters, but reads on a new
    ''' connection into the caller's data set. With no parameters, every row is loaded.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSQL As String
            Dim astrSQL As New List(Of String)

            strSQL = "SELECT [fldPricingOtherCode], [fldPricingOtherMinFat], [fldPricingOtherMaxFat], " & _
                "[fldPricingOtherMinWeight], [fldPricingOtherMaxWeight], [fldPricingOtherPenalty] " & _
                "FROM [PricingOtherData]"

            For Each p As SqlParameter In aspParams
                If Not p.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
                End If

                astrSQL.Add("[" & p.ParameterName.Trim(New Char() {"@"c}) & "] = " & p.ParameterName)
            Next

            If astrSQL.Count > 0 Then strSQL &= " WHERE " & Join(astrSQL.ToArray, " AND ")

            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()

                Using cmdSelect As New SqlCommand(strSQL, scConnection)
                    cmdSelect.CommandTimeout = 30 ' Set 30 second timeout on command.
                    ' ADO.NET lets a SqlParameter belong to only one parameter collection at a
                    ' time, so objects that are already in another command's collection are
                    ' refused here.
                    cmdSelect.Parameters.AddRange(aspParams)

                    Using adData As New SqlDataAdapter(cmdSelect)
                        adData.Fill(dsDataSet, "PricingOtherData")
                    End Using
                End Using

                scConnection.Close()
            End Using
        Catch Ex As Threading.ThreadAbortException
            Throw

        Catch Ex As Exception
            Throw New ApplicationException("clsDbPricingOtherData.Fill: Error retrieving data from table ""PricingOtherData"": " & Ex.Message, Ex)

        End Try
    End Sub

    ''' <summary>
    ''' Equality filter plus the checked ORDER BY, on its own connection; an empty strOrderBy
    ''' leaves the rows unsorted.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSQL As String
            Dim astrSQL As New List(Of String)

            strSQL = "SELECT [fldPricingOtherCode], [fldPricingOtherMinFat], [fldPricingOtherMaxFat], " & _
                "[fldPricingOtherMinWeight], [fldPricingOtherMaxWeight], [fldPricingOtherPenalty] " & _
                "FROM [PricingOtherData]"

            For Each p As SqlParameter In aspParams
                If Not p.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
                End If

                astrSQL.Add("[" & p.ParameterName.Trim(New Char() {"@"c}) & "] = " & p.ParameterName)
            Next

            If astrSQL.Count > 0 Then strSQL &= " WHERE " & Join(astrSQL.ToArray, " AND ")

            ' The sort list is checked and appended after the WHERE clause, in the same order as
            ' in GetDataSetSort.
            strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)

            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()

                Using cmdSelect As New SqlCommand(strSQL, scConnection)
                    cmdSelect.CommandTimeout = 30 ' Set 30 second timeout on command.
                    cmdSelect.Parameters.AddRange(aspParams)

                    Using adData As New SqlDataAdapter(cmdSelect)
                        adData.Fill(dsDataSet, "PricingOtherData")
                    End Using
                End Using

                scConnection.Close()
            End Using
        Catch Ex As Threading.ThreadAbortException
            Throw

        Catch Ex As Exception
            Throw New ApplicationException("clsDbPricingOtherData.Fill: Error retrieving data from table ""PricingOtherData"": " & Ex.Message, Ex)

        End Try
    End Sub

    ''' <summary>
    ''' Fills the caller's data set on its own connection, using LIKE for String-valued parameters
    ''' and '=' for the rest, as in GetDataSetLike.
    ''' </summary>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSQL As String
            Dim astrSQL As New List(Of String)

            strSQL = "SELECT [fldPricingOtherCode], [fldPricingOtherMinFat], [fldPricingOtherMaxFat], " & _
                "[fldPricingOtherMinWeight], [fldPricingOtherMaxWeight], [fldPricingOtherPenalty] " & _
                "FROM [PricingOtherData]"

            For Each p As SqlParameter In aspParams
                If Not p.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
                End If

                ' The runtime type decides the operator: an Integer 30 for @fldPricingOtherMaxFat
                ' gives '[fldPricingOtherMaxFat] = @fldPricingOtherMaxFat', while a String '%X'
                ' gives LIKE.
                If TypeOf p.Value Is String Then
                    astrSQL.Add("[" & p.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & p.ParameterName)
                Else
                    astrSQL.Add("[" & p.ParameterName.Trim(New Char() {"@"c}) & "] = " & p.ParameterName)
                End If
            Next

            If astrSQL.Count > 0 Then strSQL &= " WHERE " & Join(astrSQL.ToArray, " AND ")

            ' This connection has no transaction, so the query does not run inside any transaction
            ' the caller holds elsewhere.
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()

                Using cmdSelect As New SqlCommand(strSQL, scConnection)
                    cmdSelect.CommandTimeout = 30 ' Set 30 second timeout on command.
                    cmdSelect.Parameters.AddRange(aspParams)

                    Using adData As New SqlDataAdapter(cmdSelect)
                        adData.Fill(dsDataSet, "PricingOtherData")
                    End Using
                End Using

                scConnection.Close()
            End Using
        Catch Ex As Threading.ThreadAbortException
            Throw

        Catch Ex As Exception
            Throw New ApplicationException("clsDbPricingOtherData.Fill: Error retrieving data from table ""PricingOtherData"": " & Ex.Message, Ex)

        End Try
    End Sub

    ' Allows only column names, brackets, commas, dots and sort keywords in an ORDER BY list.
    Private Shared Function CheckOrderBy(ByVal strOrderBy As String) As String
        ' Allows column names, each with an optional ASC or DESC. "[fldPricingOtherCode],
        ' fldPricingOtherPenalty DESC" passes, while a semicolon, quote, hyphen or
        ' parenthesis fails. Column names are not checked against the table; an unknown one
        ' fails on the server.
        If Not String.IsNullOrEmpty(strOrderBy) AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
            ' An empty or Nothing list skips the pattern test. Any other text must match
            ' SortListOrBlankPattern, or the sort is refused before any SQL runs.
            Throw New ApplicationException("Invalid sort order: " & strOrderBy)
        End If

        ' Both checked and empty input go on to OrderByTerm, and every Sort method puts its result
        ' right after ' ORDER BY '.
        Return OrderByTerm(strOrderBy)
    End Function

End Class
