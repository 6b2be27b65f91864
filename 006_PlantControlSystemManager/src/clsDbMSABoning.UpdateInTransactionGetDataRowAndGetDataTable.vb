' Reads and updates rows of the MSABoning table in SQL Server through parameterized commands. The
' three Update overloads write either a full set of column values or a caller-chosen subset, keyed
' on fldMSABoningGroupID. They run on a connection and transaction that the caller opens and later
' commits or rolls back. The read methods each open their own connection from
' modGlobals.Connection.PcsConnectionString, fill a clsDtMSABoning, and return either the whole
' table or only its first row. Every method lets a ThreadAbortException pass unchanged and wraps
' any other failure in an ApplicationException that names the method and keeps the original as
' InnerException.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbMSABoning

#Region "Field Name Constants"

#End Region

#Region "Database Methods"

    ''' <summary>
    ''' Writes every column of the row chosen by intfldMSABoningGroupID, inside the caller's
    ''' transaction. The connection must already be open and stTransaction must belong to it; this
    ''' method neither commits nor rolls back. If no row has that ID, the statement changes zero
    ''' rows and no error is raised. A string argument of Nothing is not sent as NULL: SqlClient
    ''' treats the parameter as not supplied, and the server rejects the command.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intfldMSABoningGroupID As Integer, ByVal decfldMSABoningGroupMCMin As Decimal, ByVal decfldMSABoningGroupMCMax As Decimal, ByVal decfldMSABoningGroupPHMin As Decimal, ByVal decfldMSABoningGroupPHMax As Decimal, ByVal decfldMSABoningGroupRFTMin As Decimal, ByVal decfldMSABoningGroupRFTMax As Decimal, ByVal decfldMSABoningGroupOSSMin As Decimal, ByVal decfldMSABoningGroupOSSMax As Decimal, ByVal decfldMSABoningGroupMinWeight As Decimal, ByVal decfldMSABoningGroupMaxWeight As Decimal, ByVal decfldMSABoningGroupEMAMin As Decimal, ByVal decfldMSABoningGroupEMAMAx As Decimal, ByVal blnfldMSABoningGroupEQSRef As Boolean, ByVal strfldMSABoningGroupDescription As String, ByVal decfldMSABoningGroupLoinTempMin As Decimal, ByVal decfldMSABoningGroupLoinTempMax As Decimal, ByVal blnfldMSABoningGroupActive As Boolean, ByVal strfldMSABoningGroupNo As String, ByVal blnfldMSABoningGroupBrand As Boolean)
        ' The ID appears only in the WHERE clause, so the key itself is never changed. Every other
        ' column is overwritten, so a caller changing one field must pass the current values of
        ' all the rest.
        Const strSQLExpression As String = "UPDATE [MSABoning] " & _
                    "SET [fldMSABoningGroupMCMin] = @fldMSABoningGroupMCMin, " & _
                    "[fldMSABoningGroupMCMax] = @fldMSABoningGroupMCMax, " & _
                    "[fldMSABoningGroupPHMin] = @fldMSABoningGroupPHMin, " & _
                    "[fldMSABoningGroupPHMax] = @fldMSABoningGroupPHMax, " & _
                    "[fldMSABoningGroupRFTMin] = @fldMSABoningGroupRFTMin, " & _
                    "[fldMSABoningGroupRFTMax] = @fldMSABoningGroupRFTMax, " & _
                    "[fldMSABoningGroupOSSMin] = @fldMSABoningGroupOSSMin, " & _
                    "[fldMSABoningGroupOSSMax] = @fldMSABoningGroupOSSMax, " & _
                    "[fldMSABoningGroupMinWeight] = @fldMSABoningGroupMinWeight, " & _
                    "[fldMSABoningGroupMaxWeight] = @fldMSABoningGroupMaxWeight, " & _
                    "[fldMSABoningGroupEMAMin] = @fldMSABoningGroupEMAMin, " & _
                    "[fldMSABoningGroupEMAMAx] = @fldMSABoningGroupEMAMAx, " & _
                    "[fldMSABoningGroupEQSRef] = @fldMSABoningGroupEQSRef, " & _
                    "[fldMSABoningGroupDescription] = @fldMSABoningGroupDescription, " & _
                    "[fldMSABoningGroupLoinTempMin] = @fldMSABoningGroupLoinTempMin, " & _
                    "[fldMSABoningGroupLoinTempMax] = @fldMSABoningGroupLoinTempMax, " & _
                    "[fldMSABoningGroupActive] = @fldMSABoningGroupActive, " & _
                    "[fldMSABoningGroupNo] = @fldMSABoningGroupNo, " & _
                    "[fldMSABoningGroupBrand] = @fldMSABoningGroupBrand " & _
                    "WHERE [fldMSABoningGroupID] = @fldMSABoningGroupID"

        ' Both the parameter setup and the execution sit inside Try, so any failure, including a
        ' SqlException from the server, reaches the wrapping catch below.
        Try

            ' Passing stTransaction is required when the connection has a pending transaction;
            ' SqlCommand refuses to execute on such a connection without it. The Using disposes
            ' only the command and leaves the caller's connection open.
            Using cmdToExecute As New SqlCommand(strSQLExpression, scConnection, stTransaction)

                ' Thirty seconds, which is also the SqlCommand default; a statement running longer
                ' raises a timeout SqlException that the catch rewraps.
                cmdToExecute.CommandTimeout = 30

                ' Parameters are matched by name, so the order they are added in need not follow
                ' the order of the placeholders in the SQL text.
                cmdToExecute.Parameters.Add("@fldMSABoningGroupID", SqlDbType.Int).Value = intfldMSABoningGroupID
                ' Money keeps four decimal places, so a Decimal such as 12.34567 is stored with
                ' only four fractional digits; the same holds for every Money parameter below.
                cmdToExecute.Parameters.Add("@fldMSABoningGroupMCMin", SqlDbType.Money).Value = decfldMSABoningGroupMCMin
                cmdToExecute.Parameters.Add("@fldMSABoningGroupMCMax", SqlDbType.Money).Value = decfldMSABoningGroupMCMax
                cmdToExecute.Parameters.Add("@fldMSABoningGroupPHMin", SqlDbType.Money).Value = decfldMSABoningGroupPHMin
                cmdToExecute.Parameters.Add("@fldMSABoningGroupPHMax", SqlDbType.Money).Value = decfldMSABoningGroupPHMax
                cmdToExecute.Parameters.Add("@fldMSABoningGroupRFTMin", SqlDbType.Money).Value = decfldMSABoningGroupRFTMin
                cmdToExecute.Parameters.Add("@fldMSABoningGroupRFTMax", SqlDbType.Money).Value = decfldMSABoningGroupRFTMax
                cmdToExecute.Parameters.Add("@fldMSABoningGroupOSSMin", SqlDbType.Money).Value = decfldMSABoningGroupOSSMin
                cmdToExecute.Parameters.Add("@fldMSABoningGroupOSSMax", SqlDbType.Money).Value = decfldMSABoningGroupOSSMax
                cmdToExecute.Parameters.Add("@fldMSABoningGroupMinWeight", SqlDbType.Money).Value = decfldMSABoningGroupMinWeight
                cmdToExecute.Parameters.Add("@fldMSABoningGroupMaxWeight", SqlDbType.Money).Value = decfldMSABoningGroupMaxWeight
                cmdToExecute.Parameters.Add("@fldMSABoningGroupEMAMin", SqlDbType.Money).Value = decfldMSABoningGroupEMAMin
                cmdToExecute.Parameters.Add("@fldMSABoningGroupEMAMAx", SqlDbType.Money).Value = decfldMSABoningGroupEMAMAx
                cmdToExecute.Parameters.Add("@fldMSABoningGroupEQSRef", SqlDbType.Bit).Value = blnfldMSABoningGroupEQSRef
                ' VarChar with no size set lets SqlClient size the parameter from the string's
                ' length on each call.
                cmdToExecute.Parameters.Add("@fldMSABoningGroupDescription", SqlDbType.VarChar).Value = strfldMSABoningGroupDescription
                cmdToExecute.Parameters.Add("@fldMSABoningGroupLoinTempMin", SqlDbType.Money).Value = decfldMSABoningGroupLoinTempMin
                cmdToExecute.Parameters.Add("@fldMSABoningGroupLoinTempMax", SqlDbType.Money).Value = decfldMSABoningGroupLoinTempMax
                cmdToExecute.Parameters.Add("@fldMSABoningGroupActive", SqlDbType.Bit).Value = blnfldMSABoningGroupActive
                cmdToExecute.Parameters.Add("@fldMSABoningGroupNo", SqlDbType.VarChar).Value = strfldMSABoningGroupNo
                cmdToExecute.Parameters.Add("@fldMSABoningGroupBrand", SqlDbType.Bit).Value = blnfldMSABoningGroupBrand

                ' The affected-row count returned here is discarded, which is why a missing ID
                ' goes unnoticed.
                cmdToExecute.ExecuteNonQuery()

            End Using

        Catch Exc As System.Threading.ThreadAbortException

            ' Rethrown as it is, so a thread abort is not turned into a data error by the wrapping
            ' below.
            Throw

        Catch excError As Exception

            ' The message is prefixed with the method and table, and excError is kept as
            ' InnerException so the SqlException number and stack stay available to callers.
            Throw New ApplicationException("" & _
                        "clsDbMSABoning.Update: " & _
                        "Error updating record in table ""MSABoning"": " & _
                        excError.Message, excError)

        End Try

    End Sub

    ''' <summary>
    ''' Runs the same statement as the overload above, but takes its values from a clsDrMSABoning
    ''' through the FieldName column constants. The DataRow indexer returns DBNull.Value for an
    ''' empty column, so nulls in the row are written as SQL NULL rather than failing. A row read by
    ''' GetDataRow, edited, then passed here writes its edited values back under its own ID.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsDrMSABoning)
        Const strSQLExpression As String = "UPDATE [MSABoning] " & _
                    "SET [fldMSABoningGroupMCMin] = @fldMSABoningGroupMCMin, " & _
                    "[fldMSABoningGroupMCMax] = @fldMSABoningGroupMCMax, " & _
                    "[fldMSABoningGroupPHMin] = @fldMSABoningGroupPHMin, " & _
                    "[fldMSABoningGroupPHMax] = @fldMSABoningGroupPHMax, " & _
                    "[fldMSABoningGroupRFTMin] = @fldMSABoningGroupRFTMin, " & _
                    "[fldMSABoningGroupRFTMax] = @fldMSABoningGroupRFTMax, " & _
                    "[fldMSABoningGroupOSSMin] = @fldMSABoningGroupOSSMin, " & _
                    "[fldMSABoningGroupOSSMax] = @fldMSABoningGroupOSSMax, " & _
                    "[fldMSABoningGroupMinWeight] = @fldMSABoningGroupMinWeight, " & _
                    "[fldMSABoningGroupMaxWeight] = @fldMSABoningGroupMaxWeight, " & _
                    "[fldMSABoningGroupEMAMin] = @fldMSABoningGroupEMAMin, " & _
                    "[fldMSABoningGroupEMAMAx] = @fldMSABoningGroupEMAMAx, " & _
                    "[fldMSABoningGroupEQSRef] = @fldMSABoningGroupEQSRef, " & _
                    "[fldMSABoningGroupDescription] = @fldMSABoningGroupDescription, " & _
                    "[fldMSABoningGroupLoinTempMin] = @fldMSABoningGroupLoinTempMin, " & _
                    "[fldMSABoningGroupLoinTempMax] = @fldMSABoningGroupLoinTempMax, " & _
                    "[fldMSABoningGroupActive] = @fldMSABoningGroupActive, " & _
                    "[fldMSABoningGroupNo] = @fldMSABoningGroupNo, " & _
                    "[fldMSABoningGroupBrand] = @fldMSABoningGroupBrand " & _
                    "WHERE [fldMSABoningGroupID] = @fldMSABoningGroupID"

        Try

            Using cmdToExecute As New SqlCommand(strSQLExpression, scConnection, stTransaction)

                cmdToExecute.CommandTimeout = 30

                ' The key comes from the row itself, so the row must still carry the ID it was
                ' read with; changing that column would make the statement target a different row.
                cmdToExecute.Parameters.Add("@fldMSABoningGroupID", SqlDbType.Int).Value = drRow(FieldNamefldMSABoningGroupID)
                ' Each value keeps the .NET type it has in the row; SqlClient converts it to the
                ' declared SqlDbType when the command runs, and a value it cannot convert raises
                ' an error caught below.
                cmdToExecute.Parameters.Add("@fldMSABoningGroupMCMin", SqlDbType.Money).Value = drRow(FieldNamefldMSABoningGroupMCMin)
                cmdToExecute.Parameters.Add("@fldMSABoningGroupMCMax", SqlDbType.Money).Value = drRow(FieldNamefldMSABoningGroupMCMax)
                cmdToExecute.Parameters.Add("@fldMSABoningGroupPHMin", SqlDbType.Money).Value = drRow(FieldNamefldMSABoningGroupPHMin)
                cmdToExecute.Parameters.Add("@fldMSABoningGroupPHMax", SqlDbType.Money).Value = drRow(FieldNamefldMSABoningGroupPHMax)
                cmdToExecute.Parameters.Add("@fldMSABoningGroupRFTMin", SqlDbType.Money).Value = drRow(FieldNamefldMSABoningGroupRFTMin)
                cmdToExecute.Parameters.Add("@fldMSABoningGroupRFTMax", SqlDbType.Money).Value = drRow(FieldNamefldMSABoningGroupRFTMax)
                cmdToExecute.Parameters.Add("@fldMSABoningGroupOSSMin", SqlDbType.Money).Value = drRow(FieldNamefldMSABoningGroupOSSMin)
                cmdToExecute.Parameters.Add("@fldMSABoningGroupOSSMax", SqlDbType.Money).Value = drRow(FieldNamefldMSABoningGroupOSSMax)
                cmdToExecute.Parameters.Add("@fldMSABoningGroupMinWeight", SqlDbType.Money).Value = drRow(FieldNamefldMSABoningGroupMinWeight)
                cmdToExecute.Parameters.Add("@fldMSABoningGroupMaxWeight", SqlDbType.Money).Value = drRow(FieldNamefldMSABoningGroupMaxWeight)
                cmdToExecute.Parameters.Add("@fldMSABoningGroupEMAMin", SqlDbType.Money).Value = drRow(FieldNamefldMSABoningGroupEMAMin)
                cmdToExecute.Parameters.Add("@fldMSABoningGroupEMAMAx", SqlDbType.Money).Value = drRow(FieldNamefldMSABoningGroupEMAMAx)
                cmdToExecute.Parameters.Add("@fldMSABoningGroupEQSRef", SqlDbType.Bit).Value = drRow(FieldNamefldMSABoningGroupEQSRef)
                cmdToExecute.Parameters.Add("@fldMSABoningGroupDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldMSABoningGroupDescription)
                cmdToExecute.Parameters.Add("@fldMSABoningGroupLoinTempMin", SqlDbType.Money).Value = drRow(FieldNamefldMSABoningGroupLoinTempMin)
                cmdToExecute.Parameters.Add("@fldMSABoningGroupLoinTempMax", SqlDbType.Money).Value = drRow(FieldNamefldMSABoningGroupLoinTempMax)
                cmdToExecute.Parameters.Add("@fldMSABoningGroupActive", SqlDbType.Bit).Value = drRow(FieldNamefldMSABoningGroupActive)
                cmdToExecute.Parameters.Add("@fldMSABoningGroupNo", SqlDbType.VarChar).Value = drRow(FieldNamefldMSABoningGroupNo)
                cmdToExecute.Parameters.Add("@fldMSABoningGroupBrand", SqlDbType.Bit).Value = drRow(FieldNamefldMSABoningGroupBrand)

                cmdToExecute.ExecuteNonQuery()

            End Using

        Catch Exc As System.Threading.ThreadAbortException

            Throw

        Catch excError As Exception

            Throw New ApplicationException("" & _
                        "clsDbMSABoning.Update: " & _
                        "Error updating record in table ""MSABoning"": " & _
                        excError.Message, excError)

        End Try

    End Sub

    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intfldMSABoningGroupID As Integer, ByVal ParamArray aspParams() As SqlParameter)
        Dim strSQLExpression As String
        ' Holds one "[column] = @param" assignment for each supplied parameter, in the order
        ' given.
        Dim colFields As New List(Of String)

        Try

            For Each spThisParam As SqlParameter In aspParams
                ' This check runs inside Try, so its ApplicationException is itself caught below
                ' and rewrapped with the method prefix; callers see its text inside the outer
                ' message and as InnerException.
                If Not spThisParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("" & _
                                "Parameter name missing leading '@'. " & _
                                "Parameter: " & spThisParam.ParameterName)
                End If
                ' TrimStart removes every leading '@', so "@fldMSABoningGroupNo" becomes the
                ' bracketed column [fldMSABoningGroupNo] while the placeholder keeps the original
                ' name.
                colFields.Add("[" & spThisParam.ParameterName.TrimStart(New Char() {CChar("@")}) & "] = " & spThisParam.ParameterName)
            Next

            ' The ID placeholder is fixed here and its parameter is added separately below, so
            ' callers pass the key as an argument and not among aspParams.
            strSQLExpression = "" & _
                    "UPDATE [MSABoning] " & _
                    "SET " & String.Join(", ", colFields.ToArray) & " WHERE [fldMSABoningGroupID] = @fldMSABoningGroupID"

            Using cmdToExecute As New SqlCommand(strSQLExpression, scConnection, stTransaction)

                cmdToExecute.CommandTimeout = 30

                cmdToExecute.Parameters.Add("@fldMSABoningGroupID", SqlDbType.Int).Value = intfldMSABoningGroupID
                ' A SqlParameter can belong to only one parameter collection, so the objects
                ' passed in cannot be added to another command afterwards; each call needs fresh
                ' instances.
                cmdToExecute.Parameters.AddRange(aspParams)

                ' The change becomes permanent only when the caller commits the transaction.
                cmdToExecute.ExecuteNonQuery()

            End Using

        Catch Exc As System.Threading.ThreadAbortException

            Throw

        Catch excError As Exception

            Throw New ApplicationException("" & _
                        "clsDbMSABoning.Update: " & _
                        "Error updating record in table ""MSABoning"": " & _
                        excError.Message, excError)

        End Try

    End Sub

    ''' <summary>
    ''' Returns the first row the query yields from the whole table, or Nothing when the table is
    ''' empty. With no ORDER BY, the server decides which row comes first.
    ''' </summary>
    Friend Shared Function GetDataRow() As clsDrMSABoning
        Dim drReturn As clsDrMSABoning = Nothing

        Const strSQLExpression As String = "" & _
                        "SELECT [fldMSABoningGroupID], " & _
                        "[fldMSABoningGroupMCMin], " & _
                        "[fldMSABoningGroupMCMax], " & _
                        "[fldMSABoningGroupPHMin], " & _
                        "[fldMSABoningGroupPHMax], " & _
                        "[fldMSABoningGroupRFTMin], " & _
                        "[fldMSABoningGroupRFTMax], " & _
                        "[fldMSABoningGroupOSSMin], " & _
                        "[fldMSABoningGroupOSSMax], " & _
                        "[fldMSABoningGroupMinWeight], " & _
                        "[fldMSABoningGroupMaxWeight], " & _
                        "[fldMSABoningGroupEMAMin], " & _
                        "[fldMSABoningGroupEMAMAx], " & _
                        "[fldMSABoningGroupEQSRef], " & _
                        "[fldMSABoningGroupDescription], " & _
                        "[fldMSABoningGroupLoinTempMin], " & _
                        "[fldMSABoningGroupLoinTempMax], " & _
                        "[fldMSABoningGroupActive], " & _
                        "[fldMSABoningGroupNo], " & _
                        "[fldMSABoningGroupBrand] " & _
                    "FROM [MSABoning]"

        Try

            ' Reads open a separate connection, so they run outside any transaction passed to the
            ' Update methods.
            Using cnConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)

                cnConnection.Open()

                Using cmdToExecute As New SqlCommand(strSQLExpression, cnConnection)

                    cmdToExecute.CommandTimeout = 30

                    Using daData As New SqlDataAdapter(cmdToExecute)

                        ' Only the first row is kept. The table object is disposed at End Using,
                        ' and the returned row still belongs to it.
                        Using dtData As New clsDtMSABoning
                            daData.Fill(dtData)
                            ' An empty result leaves drReturn as Nothing, which callers must test
                            ' for.
                            If dtData.Rows.Count > 0 Then drReturn = dtData.Rows(0)
                        End Using

                    End Using

                End Using

                ' Closing here returns the connection to the pool at once; when an exception skips
                ' this line, the Using still disposes the connection.
                cnConnection.Close()

            End Using

        Catch Exc As System.Threading.ThreadAbortException

            Throw

        Catch excError As Exception

            Throw New ApplicationException("" & _
                        "clsDbMSABoning.GetDataRow: " & _
                        "Error retrieving data from table ""MSABoning"": " & _
                        excError.Message, excError)

        End Try

        ' Reached only when no exception was thrown; every failure leaves through the catch blocks
        ' above.
        Return drReturn

    End Function

    Friend Shared Function GetDataRow(ByVal ParamArray aspParams() As SqlParameter) As clsDrMSABoning
        Dim drReturn As clsDrMSABoning = Nothing

        ' Declared with Dim rather than Const because the WHERE clause is appended below.
        Dim strSQLExpression As String = "" & _
                            "SELECT [fldMSABoningGroupID], " & _
                            "[fldMSABoningGroupMCMin], " & _
                            "[fldMSABoningGroupMCMax], " & _
                            "[fldMSABoningGroupPHMin], " & _
                            "[fldMSABoningGroupPHMax], " & _
                            "[fldMSABoningGroupRFTMin], " & _
                            "[fldMSABoningGroupRFTMax], " & _
                            "[fldMSABoningGroupOSSMin], " & _
                            "[fldMSABoningGroupOSSMax], " & _
                            "[fldMSABoningGroupMinWeight], " & _
                            "[fldMSABoningGroupMaxWeight], " & _
                            "[fldMSABoningGroupEMAMin], " & _
                            "[fldMSABoningGroupEMAMAx], " & _
                            "[fldMSABoningGroupEQSRef], " & _
                            "[fldMSABoningGroupDescription], " & _
                            "[fldMSABoningGroupLoinTempMin], " & _
                            "[fldMSABoningGroupLoinTempMax], " & _
                            "[fldMSABoningGroupActive], " & _
                            "[fldMSABoningGroupNo], " & _
                            "[fldMSABoningGroupBrand] " & _
                        "FROM [MSABoning]"
        Dim colFields As New List(Of String)

        Try

            For Each spThisParam As SqlParameter In aspParams
                If Not spThisParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("" & _
                                "Parameter name missing leading '@'. " & _
                                "Parameter: " & spThisParam.ParameterName)
                End If
                ' Trim removes '@' from both ends of the name, so the column is the parameter name
                ' without any leading or trailing '@'.
                colFields.Add("[" & spThisParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spThisParam.ParameterName)
            Next

            ' Conditions are joined with AND, so a row must satisfy every parameter; VB's Join
            ' gives the same text as String.Join.
            If colFields.Count > 0 Then strSQLExpression &= " WHERE " & Join(colFields.ToArray, " AND ")

            Using cnConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)

                cnConnection.Open()

                Using cmdToExecute As New SqlCommand(strSQLExpression, cnConnection)

                    cmdToExecute.CommandTimeout = 30
                    ' The same parameter objects that named the WHERE placeholders supply their
                    ' values, so names and placeholders match by construction.
                    cmdToExecute.Parameters.AddRange(aspParams)

                    Using daData As New SqlDataAdapter(cmdToExecute)

                        Using dtData As New clsDtMSABoning
                            daData.Fill(dtData)
                            If dtData.Rows.Count > 0 Then drReturn = dtData.Rows(0)
                        End Using

                    End Using

                End Using

                cnConnection.Close()

            End Using

        Catch Exc As System.Threading.ThreadAbortException

            Throw

        Catch excError As Exception

            Throw New ApplicationException("" & _
                        "clsDbMSABoning.GetDataRow: " & _
                        "Error retrieving data from table ""MSABoning"": " & _
                        excError.Message, excError)

        End Try

        Return drReturn

    End Function

    Friend Shared Function GetDataRowLike(ByVal ParamArray aspParams() As SqlParameter) As clsDrMSABoning
        Dim drReturn As clsDrMSABoning = Nothing

        Dim strSQLExpression As String = "" & _
                            "SELECT [fldMSABoningGroupID], " & _
                            "[fldMSABoningGroupMCMin], " & _
                            "[fldMSABoningGroupMCMax], " & _
                            "[fldMSABoningGroupPHMin], " & _
                            "[fldMSABoningGroupPHMax], " & _
                            "[fldMSABoningGroupRFTMin], " & _
                            "[fldMSABoningGroupRFTMax], " & _
                            "[fldMSABoningGroupOSSMin], " & _
                            "[fldMSABoningGroupOSSMax], " & _
                            "[fldMSABoningGroupMinWeight], " & _
                            "[fldMSABoningGroupMaxWeight], " & _
                            "[fldMSABoningGroupEMAMin], " & _
                            "[fldMSABoningGroupEMAMAx], " & _
                            "[fldMSABoningGroupEQSRef], " & _
                            "[fldMSABoningGroupDescription], " & _
                            "[fldMSABoningGroupLoinTempMin], " & _
                            "[fldMSABoningGroupLoinTempMax], " & _
                            "[fldMSABoningGroupActive], " & _
                            "[fldMSABoningGroupNo], " & _
                            "[fldMSABoningGroupBrand] " & _
                        "FROM [MSABoning]"
        Dim colFields As New List(Of String)

        Try

            For Each spThisParam As SqlParameter In aspParams
                If Not spThisParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("" & _
                                "Parameter name missing leading '@'. " & _
                                "Parameter: " & spThisParam.ParameterName)
                End If
                ' The test is on the .NET type of the value, so a string placed in a parameter for
                ' a numeric or bit column also gets LIKE. A Nothing value is not a String and gets
                ' '='.
                If TypeOf spThisParam.Value Is String Then
                    colFields.Add("[" & spThisParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & spThisParam.ParameterName)
                Else
                    colFields.Add("[" & spThisParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spThisParam.ParameterName)
                End If
            Next

            ' Every condition, LIKE or '=', must hold; with no parameters the whole table is read.
            If colFields.Count > 0 Then strSQLExpression &= " WHERE " & Join(colFields.ToArray, " AND ")

            Using cnConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)

                cnConnection.Open()

                Using cmdToExecute As New SqlCommand(strSQLExpression, cnConnection)

                    cmdToExecute.CommandTimeout = 30
                    ' A SqlParameter can belong to only one collection, so these objects cannot be
                    ' reused in a later call.
                    cmdToExecute.Parameters.AddRange(aspParams)

                    Using daData As New SqlDataAdapter(cmdToExecute)

                        Using dtData As New clsDtMSABoning
                            daData.Fill(dtData)
                            If dtData.Rows.Count > 0 Then drReturn = dtData.Rows(0)
                        End Using

                    End Using

                End Using

                cnConnection.Close()

            End Using

        Catch Exc As System.Threading.ThreadAbortException

            Throw

        Catch excError As Exception

            Throw New ApplicationException("" & _
                        "clsDbMSABoning.GetDataRow: " & _
                        "Error retrieving data from table ""MSABoning"": " & _
                        excError.Message, excError)

        End Try

        Return drReturn

    End Function

    ''' <summary>
    ''' Looks up a row by its ID and returns Nothing when no row has that ID; only the first row of
    ''' the result is kept.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal intfldMSABoningGroupID As Integer) As clsDrMSABoning
        Dim drReturn As clsDrMSABoning = Nothing

        Const strSQLExpression As String = "" & _
                        "SELECT [fldMSABoningGroupID], " & _
                        "[fldMSABoningGroupMCMin], " & _
                        "[fldMSABoningGroupMCMax], " & _
                        "[fldMSABoningGroupPHMin], " & _
                        "[fldMSABoningGroupPHMax], " & _
                        "[fldMSABoningGroupRFTMin], " & _
                        "[fldMSABoningGroupRFTMax], " & _
                        "[fldMSABoningGroupOSSMin], " & _
                        "[fldMSABoningGroupOSSMax], " & _
                        "[fldMSABoningGroupMinWeight], " & _
                        "[fldMSABoningGroupMaxWeight], " & _
                        "[fldMSABoningGroupEMAMin], " & _
                        "[fldMSABoningGroupEMAMAx], " & _
                        "[fldMSABoningGroupEQSRef], " & _
                        "[fldMSABoningGroupDescription], " & _
                        "[fldMSABoningGroupLoinTempMin], " & _
                        "[fldMSABoningGroupLoinTempMax], " & _
                        "[fldMSABoningGroupActive], " & _
                        "[fldMSABoningGroupNo], " & _
                        "[fldMSABoningGroupBrand] " & _
                    "FROM [MSABoning] " & _
                    "WHERE [fldMSABoningGroupID] = @fldMSABoningGroupID"

        Try

            Using cnConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)

                cnConnection.Open()

                Using cmdToExecute As New SqlCommand(strSQLExpression, cnConnection)

                    cmdToExecute.CommandTimeout = 30
                    ' AddWithValue infers the SQL type from the Integer argument, which gives an
                    ' int parameter like the explicit SqlDbType.Int used in Update.
                    cmdToExecute.Parameters.AddWithValue("@fldMSABoningGroupID", intfldMSABoningGroupID)

                    Using daData As New SqlDataAdapter(cmdToExecute)

                        Using dtData As New clsDtMSABoning
                            daData.Fill(dtData)
                            If dtData.Rows.Count > 0 Then drReturn = dtData.Rows(0)
                        End Using

                    End Using

                End Using

                cnConnection.Close()

            End Using

        Catch Exc As System.Threading.ThreadAbortException

            Throw

        Catch excError As Exception

            Throw New ApplicationException("" & _
                        "clsDbMSABoning.GetDataRow: " & _
                        "Error retrieving data from table ""MSABoning"": " & _
                        excError.Message, excError)

        End Try

        Return drReturn

    End Function

    ''' <summary>
    ''' Returns every row of the table in a new clsDtMSABoning that the caller owns. When there are
    ''' no rows, the result is an empty table, not Nothing.
    ''' </summary>
    Friend Shared Function GetDataTable() As clsDtMSABoning
        Dim dtReturn As clsDtMSABoning

        Const strSQLExpression As String = "" & _
                        "SELECT [fldMSABoningGroupID], " & _
                        "[fldMSABoningGroupMCMin], " & _
                        "[fldMSABoningGroupMCMax], " & _
                        "[fldMSABoningGroupPHMin], " & _
                        "[fldMSABoningGroupPHMax], " & _
                        "[fldMSABoningGroupRFTMin], " & _
                        "[fldMSABoningGroupRFTMax], " & _
                        "[fldMSABoningGroupOSSMin], " & _
                        "[fldMSABoningGroupOSSMax], " & _
                        "[fldMSABoningGroupMinWeight], " & _
                        "[fldMSABoningGroupMaxWeight], " & _
                        "[fldMSABoningGroupEMAMin], " & _
                        "[fldMSABoningGroupEMAMAx], " & _
                        "[fldMSABoningGroupEQSRef], " & _
                        "[fldMSABoningGroupDescription], " & _
                        "[fldMSABoningGroupLoinTempMin], " & _
                        "[fldMSABoningGroupLoinTempMax], " & _
                        "[fldMSABoningGroupActive], " & _
                        "[fldMSABoningGroupNo], " & _
                        "[fldMSABoningGroupBrand] " & _
                    "FROM [MSABoning]"

        Try

            Using cnConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)

                cnConnection.Open()

                Using cmdToExecute As New SqlCommand(strSQLExpression, cnConnection)

                    cmdToExecute.CommandTimeout = 30

                    Using daData As New SqlDataAdapter(cmdToExecute)

                        ' Created here and not inside a Using because it is the return value;
                        ' disposing it would hand the caller a disposed table.
                        dtReturn = New clsDtMSABoning
                        ' Fill maps result columns to the table's columns by name and adds one row
                        ' per record.
                        daData.Fill(dtReturn)

                    End Using

                End Using

                cnConnection.Close()

            End Using

        Catch Exc As System.Threading.ThreadAbortException

            Throw

        Catch excError As Exception

            Throw New ApplicationException("" & _
                        "clsDbMSABoning.GetDataTable: " & _
                        "Error retrieving data from table ""MSABoning"": " & _
                        excError.Message, excError)

        End Try

        ' dtReturn is always assigned when this line is reached, since any failure before the
        ' assignment leaves through a Throw.
        Return dtReturn

    End Function

#End Region

End Class
