' Writes and reads rows of the Grade table through parameterized SqlClient commands. Eight Update
' overloads combine three input forms (a clsDrGrade row, one typed argument per column, or a
' ParamArray of SqlParameter naming only the columns to set) with three ways of reaching the
' database: a connection opened here from Connection.PcsConnectionString, a caller's open
' connection, or a caller's connection plus SqlTransaction; the typed form exists only for the
' caller-supplied cases. Every Update finds the row by fldGradeCode alone and never writes that
' column. GetDataRow opens its own connection, fills a clsDtGrade and returns its first row, or
' Nothing when the result is empty. Every method rethrows a ThreadAbortException unchanged and
' wraps any other failure in an ApplicationException that names the method and keeps the original
' as inner exception.
Partial Friend NotInheritable Class clsDbGrade

    ''--------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Update row in table "Grade"
    ''' </summary>
    ''' <param name="drRow">Data row to be used for update</param>
    ''' <remarks>Primary column(s) cannot be changed as these are used to locate the row to update.</remarks>
    ''--------------------------------------------------------------------------------------------------
    Friend Overloads Shared Sub Update(ByVal drRow As clsDrGrade)
        ' Opens a private connection for this one statement and takes no SqlTransaction, so it
        ' cannot be grouped with a caller's transactional work; the scConnection and stTransaction
        ' overloads exist for that.
        Try
            ' Nine columns are overwritten from the row; fldGradeCode appears only in the WHERE
            ' clause, so a drRow whose key was edited updates whichever row holds the new code.
            ' The affected-row count is never checked, so a code matching no row changes nothing
            ' and raises no error.
            Const c_strUpdate As String = "UPDATE [Grade] SET " _
                                            & "[fldGradeDescription] = @fldGradeDescription, " _
                                            & "[fldGradeActive] = @fldGradeActive, " _
                                            & "[fldSexCode] = @fldSexCode, " _
                                            & "[fldDentition] = @fldDentition, " _
                                            & "[fldMinWeight] = @fldMinWeight, " _
                                            & "[fldMaxWeight] = @fldMaxWeight, " _
                                            & "[fldSpecieCode] = @fldSpecieCode, " _
                                            & "[fldGradeTare] = @fldGradeTare, " _
                                            & "[fldGRADEBarcode] = @fldGRADEBarcode " _
                                            & "WHERE [fldGradeCode] = @fldGradeCode"

            ' The Using blocks dispose command and connection even when a step throws, so an
            ' exception caught below never leaves this connection open.
            Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                ' The command is created after Open so that both live inside the connection's
                ' Using; ExecuteNonQuery needs an open connection.
                Using scCommand As New SqlClient.SqlCommand(c_strUpdate, scConnection)

                    ' Timeout is in seconds; a statement that waits longer, for example on a lock,
                    ' ends in a SqlException that the Catch wraps.
                    scCommand.CommandTimeout = 30
                    ' Values are taken from drRow as stored, so a column holding DBNull in the row
                    ' is written as NULL; the SqlDbType given only fixes how a non-null value is
                    ' sent.
                    scCommand.Parameters.Add("@fldGradeCode", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldGradeCode)

                    scCommand.Parameters.Add("@fldGradeDescription", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldGradeDescription)

                    scCommand.Parameters.Add("@fldGradeActive", SqlDbType.Bit).Value = drRow.Item(FieldNamefldGradeActive)

                    scCommand.Parameters.Add("@fldSexCode", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldSexCode)

                    scCommand.Parameters.Add("@fldDentition", SqlDbType.SmallInt).Value = drRow.Item(FieldNamefldDentition)

                    ' Money holds at most four decimal places, so any finer fraction in the
                    ' minimum weight is not stored.
                    scCommand.Parameters.Add("@fldMinWeight", SqlDbType.Money).Value = drRow.Item(FieldNamefldMinWeight)

                    scCommand.Parameters.Add("@fldMaxWeight", SqlDbType.Money).Value = drRow.Item(FieldNamefldMaxWeight)

                    scCommand.Parameters.Add("@fldSpecieCode", SqlDbType.SmallInt).Value = drRow.Item(FieldNamefldSpecieCode)

                    scCommand.Parameters.Add("@fldGradeTare", SqlDbType.Money).Value = drRow.Item(FieldNamefldGradeTare)

                    ' Only the barcode is sent as NVarChar; the other text columns in this
                    ' statement go as VarChar.
                    scCommand.Parameters.Add("@fldGRADEBarcode", SqlDbType.NVarChar).Value = drRow.Item(FieldNamefldGRADEBarcode)

                    scCommand.ExecuteNonQuery()

                End Using

                ' Reached only after a successful update; on an exception, leaving the Using block
                ' disposes the connection instead.
                scConnection.Close()

            End Using

        Catch Common As System.Threading.ThreadAbortException
            ' Rethrown as is so that an aborting thread is not reported as a database error by the
            ' wrapping Catch below.
            Throw

        Catch Ex As Exception
            ' The message is prefixed with method and table, and Ex is kept as InnerException so
            ' the SqlException's number and details stay reachable.
            Throw New ApplicationException("clsDbGrade.Update: Error updating record in table ""Grade"": " & Ex.Message, Ex)
        End Try
    End Sub

    ''--------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Update table "Grade" using given parameters
    ''' </summary>
    ''' <param name=strfldGradeCode>Primary Key</param>
    ''--------------------------------------------------------------------------------------------------
    Friend Overloads Shared Sub Update(ByVal strfldGradeCode As String, _
                                        ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        ' Builds the SET list from whatever parameters the caller passes, so only those columns
        ' change and all other columns of the row keep their values.
        Try
            Dim strUpdate As String
            Dim astrSetList As New List(Of String)

            ' Each parameter becomes one assignment; for @fldGradeActive and @fldMinWeight the
            ' list holds [fldGradeActive] = @fldGradeActive and [fldMinWeight] = @fldMinWeight.
            For Each spParam As SqlClient.SqlParameter In aspParams
                ' The column name is derived from the parameter name, so a name without the
                ' leading '@' is refused here; that ApplicationException is then caught by the
                ' Catch at the end and wrapped a second time.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Apart from losing its '@', the name is put in brackets unchanged, so it must
                ' match a Grade column exactly or the server rejects the statement.
                astrSetList.Add("[" & spParam.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            ' With the two parameters above the text reads UPDATE [Grade] SET [fldGradeActive] =
            ' @fldGradeActive, [fldMinWeight] = @fldMinWeight WHERE [fldGradeCode] =
            ' @fldGradeCode.
            strUpdate = "UPDATE [Grade] SET " & String.Join(", ", astrSetList.ToArray) _
                            & " WHERE [fldGradeCode] = @fldGradeCode"

            Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strUpdate, scConnection)
                    scCommand.CommandTimeout = 30

                    ' The key parameter is added here, so aspParams must not also carry
                    ' @fldGradeCode: the name would be declared twice and the command would fail,
                    ' which also means the key column cannot be changed through this overload.
                    scCommand.Parameters.Add("@fldGradeCode", SqlDbType.VarChar).Value = strfldGradeCode
                    ' The caller's SqlParameter objects are added as they are, so their SqlDbType,
                    ' size and value are the caller's to set; to write NULL the value must be
                    ' DBNull.Value, since SqlClient sends no value for a parameter whose Value is
                    ' Nothing.
                    scCommand.Parameters.AddRange(aspParams)
                    scCommand.ExecuteNonQuery()

                End Using
                scConnection.Close()
            End Using

        Catch Common As System.Threading.ThreadAbortException
            Throw

        Catch Ex As Exception
            Throw New ApplicationException("clsDbGrade.Update: Error updating record in table ""Grade"": " & Ex.Message, Ex)
        End Try
    End Sub

    ''--------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Update row in table "Grade"
    ''' </summary>
    ''' <param name="scConnection">SQL Connection to be used for modification</param>
    ''' <param name=strfldGradeCode>Primary Key</param>
    ''' <param name=strfldGradeDescription></param>
    ''' <param name=blnfldGradeActive></param>
    ''' <param name=strfldSexCode></param>
    ''' <param name=shtfldDentition></param>
    ''' <param name=decfldMinWeight></param>
    ''' <param name=decfldMaxWeight></param>
    ''' <param name=shtfldSpecieCode></param>
    ''' <param name=decfldGradeTare></param>
    ''' <param name=strfldGRADEBarcode></param>
    ''' <remarks>Primary column(s) cannot be changed as these are used to locate the row to update.</remarks>
    ''--------------------------------------------------------------------------------------------------
    Friend Overloads Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection _
                        , ByVal strfldGradeCode As String _
                        , ByVal strfldGradeDescription As String _
                        , ByVal blnfldGradeActive As Boolean _
                        , ByVal strfldSexCode As String _
                        , ByVal shtfldDentition As Nullable(Of Int16) _
                        , ByVal decfldMinWeight As Nullable(Of Decimal) _
                        , ByVal decfldMaxWeight As Nullable(Of Decimal) _
                        , ByVal shtfldSpecieCode As Nullable(Of Int16) _
                        , ByVal decfldGradeTare As Nullable(Of Decimal) _
                        , ByVal strfldGRADEBarcode As String _
                        )
        ' Uses the caller's connection, which must already be open; it is neither opened nor
        ' closed here, so the caller keeps ownership. Because no transaction is passed, this
        ' overload cannot run while the connection has a pending SqlTransaction.
        Try

            ' Same statement as the row-based overloads; here each value comes from a typed
            ' argument instead of a clsDrGrade.
            Const c_strUpdate As String = "UPDATE [Grade] SET " _
                                         & "[fldGradeDescription] = @fldGradeDescription, " _
                                         & "[fldGradeActive] = @fldGradeActive, " _
                                         & "[fldSexCode] = @fldSexCode, " _
                                         & "[fldDentition] = @fldDentition, " _
                                         & "[fldMinWeight] = @fldMinWeight, " _
                                         & "[fldMaxWeight] = @fldMaxWeight, " _
                                         & "[fldSpecieCode] = @fldSpecieCode, " _
                                         & "[fldGradeTare] = @fldGradeTare, " _
                                         & "[fldGRADEBarcode] = @fldGRADEBarcode " _
                                         & "WHERE [fldGradeCode] = @fldGradeCode"

            Using scUpdate As New SqlClient.SqlCommand(c_strUpdate, scConnection)
                scUpdate.CommandTimeout = 30
                ' strfldGradeCode only selects the row; a code that matches nothing leaves the
                ' table unchanged without an error.
                scUpdate.Parameters.Add("@fldGradeCode", SqlDbType.VarChar).Value = strfldGradeCode

                scUpdate.Parameters.Add("@fldGradeDescription", SqlDbType.VarChar).Value = strfldGradeDescription

                ' blnfldGradeActive is a non-nullable Boolean, so this overload always sets
                ' fldGradeActive to 0 or 1.
                scUpdate.Parameters.Add("@fldGradeActive", SqlDbType.Bit).Value = blnfldGradeActive

                ' For each optional column, Nothing (or a Nullable without a value) is sent as
                ' DBNull.Value, so passing Nothing clears the column rather than leaving it as it
                ' was; only a ParamArray overload leaves unnamed columns untouched.
                If strfldSexCode Is Nothing Then
                    scUpdate.Parameters.Add("@fldSexCode", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scUpdate.Parameters.Add("@fldSexCode", SqlDbType.VarChar).Value = strfldSexCode
                End If

                If shtfldDentition Is Nothing Then
                    scUpdate.Parameters.Add("@fldDentition", SqlDbType.SmallInt).Value = DBNull.Value
                Else
                    ' A Nullable that has a value is boxed as its plain Int16 when assigned, so
                    ' the parameter receives an ordinary number.
                    scUpdate.Parameters.Add("@fldDentition", SqlDbType.SmallInt).Value = shtfldDentition
                End If

                If decfldMinWeight Is Nothing Then
                    scUpdate.Parameters.Add("@fldMinWeight", SqlDbType.Money).Value = DBNull.Value
                Else
                    ' Example: decfldMinWeight = 20.5 sends 20.5, while decfldMinWeight = Nothing
                    ' takes the branch above and sends NULL.
                    scUpdate.Parameters.Add("@fldMinWeight", SqlDbType.Money).Value = decfldMinWeight
                End If

                If decfldMaxWeight Is Nothing Then
                    scUpdate.Parameters.Add("@fldMaxWeight", SqlDbType.Money).Value = DBNull.Value
                Else
                    scUpdate.Parameters.Add("@fldMaxWeight", SqlDbType.Money).Value = decfldMaxWeight
                End If

                If shtfldSpecieCode Is Nothing Then
                    scUpdate.Parameters.Add("@fldSpecieCode", SqlDbType.SmallInt).Value = DBNull.Value
                Else
                    scUpdate.Parameters.Add("@fldSpecieCode", SqlDbType.SmallInt).Value = shtfldSpecieCode
                End If

                If decfldGradeTare Is Nothing Then
                    scUpdate.Parameters.Add("@fldGradeTare", SqlDbType.Money).Value = DBNull.Value
                Else
                    scUpdate.Parameters.Add("@fldGradeTare", SqlDbType.Money).Value = decfldGradeTare
                End If

                If strfldGRADEBarcode Is Nothing Then
                    scUpdate.Parameters.Add("@fldGRADEBarcode", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scUpdate.Parameters.Add("@fldGRADEBarcode", SqlDbType.NVarChar).Value = strfldGRADEBarcode
                End If

                ' Runs once; the number of affected rows is discarded.
                scUpdate.ExecuteNonQuery()
            End Using

        Catch Common As System.Threading.ThreadAbortException
            Throw

        Catch Ex As Exception
            Throw New ApplicationException("clsDbGrade.Update: Error updating record in table ""Grade"": " & Ex.Message, Ex)
        End Try
    End Sub

    ''--------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Update row in table "Grade"
    ''' </summary>
    ''' <param name="scConnection">SQL Connection to be used for modification</param>
    ''' <param name="drRow">Data row to be used for update</param>
    ''' <remarks>Primary column(s) cannot be changed as these are used to locate the row to update.</remarks>
    ''--------------------------------------------------------------------------------------------------
    Friend Overloads Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal drRow As clsDrGrade)
        ' Caller-connection form of the row-based update: same SET list and value mapping as the
        ' first overload, but the open connection is supplied here and stays open afterwards.
        Try

            Const c_strUpdate As String = "UPDATE [Grade] SET " _
                                         & "[fldGradeDescription] = @fldGradeDescription, " _
                                         & "[fldGradeActive] = @fldGradeActive, " _
                                         & "[fldSexCode] = @fldSexCode, " _
                                         & "[fldDentition] = @fldDentition, " _
                                         & "[fldMinWeight] = @fldMinWeight, " _
                                         & "[fldMaxWeight] = @fldMaxWeight, " _
                                         & "[fldSpecieCode] = @fldSpecieCode, " _
                                         & "[fldGradeTare] = @fldGradeTare, " _
                                         & "[fldGRADEBarcode] = @fldGRADEBarcode " _
                                         & "WHERE [fldGradeCode] = @fldGradeCode"

            Using scUpdate As New SqlClient.SqlCommand(c_strUpdate, scConnection)
                scUpdate.CommandTimeout = 30
                ' Parameters are added key first, but SqlClient binds them by name, so their order
                ' need not follow the SET list.
                scUpdate.Parameters.Add("@fldGradeCode", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldGradeCode)

                scUpdate.Parameters.Add("@fldGradeDescription", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldGradeDescription)

                scUpdate.Parameters.Add("@fldGradeActive", SqlDbType.Bit).Value = drRow.Item(FieldNamefldGradeActive)

                scUpdate.Parameters.Add("@fldSexCode", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldSexCode)

                scUpdate.Parameters.Add("@fldDentition", SqlDbType.SmallInt).Value = drRow.Item(FieldNamefldDentition)

                scUpdate.Parameters.Add("@fldMinWeight", SqlDbType.Money).Value = drRow.Item(FieldNamefldMinWeight)

                scUpdate.Parameters.Add("@fldMaxWeight", SqlDbType.Money).Value = drRow.Item(FieldNamefldMaxWeight)

                scUpdate.Parameters.Add("@fldSpecieCode", SqlDbType.SmallInt).Value = drRow.Item(FieldNamefldSpecieCode)

                scUpdate.Parameters.Add("@fldGradeTare", SqlDbType.Money).Value = drRow.Item(FieldNamefldGradeTare)

                scUpdate.Parameters.Add("@fldGRADEBarcode", SqlDbType.NVarChar).Value = drRow.Item(FieldNamefldGRADEBarcode)

                scUpdate.ExecuteNonQuery()
            End Using

        Catch Common As System.Threading.ThreadAbortException
            Throw

        Catch Ex As Exception
            Throw New ApplicationException("clsDbGrade.Update: Error updating record in table ""Grade"": " & Ex.Message, Ex)
        End Try
    End Sub

    ''--------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Update table "Grade" using given parameters
    ''' </summary>
    ''' <param name="scConnection">SQL Connection to be used for modification</param>
    ''' <param name=strfldGradeCode>Primary Key</param>
    ''--------------------------------------------------------------------------------------------------
    Friend Overloads Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection _
                                        , ByVal strfldGradeCode As String _
                                        , ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        ' Connection-supplied form of the partial update; the SET list is built from aspParams
        ' exactly as in the self-connecting version.
        Try
            Dim strUpdate As String
            Dim astrSetList As New List(Of String)

            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                astrSetList.Add("[" & spParam.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            strUpdate = "UPDATE [Grade] SET " & String.Join(", ", astrSetList.ToArray) _
                            & " WHERE [fldGradeCode] = @fldGradeCode"

            ' No transaction is attached, so scConnection must be open and must not have a pending
            ' SqlTransaction; the stTransaction overload covers that case.
            Using scCommand As New SqlClient.SqlCommand(strUpdate, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.Add("@fldGradeCode", SqlDbType.VarChar).Value = strfldGradeCode
                ' Only the columns named in aspParams are set; every other column of the matched
                ' row keeps its value.
                scCommand.Parameters.AddRange(aspParams)
                scCommand.ExecuteNonQuery()
            End Using

        Catch Common As System.Threading.ThreadAbortException
            Throw

        Catch Ex As Exception
            Throw New ApplicationException("clsDbGrade.Update: Error updating record in table ""Grade"": " & Ex.Message, Ex)
        End Try
    End Sub

    ''--------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Update row in table "Grade"
    ''' </summary>
    ''' <param name="scConnection">SQL Connection to be used for modification</param>
    ''' <param name="stTransaction">SQL Transaction to be used for modification</param>
    ''' <param name=strfldGradeCode>Primary Key</param>
    ''' <param name=strfldGradeDescription></param>
    ''' <param name=blnfldGradeActive></param>
    ''' <param name=strfldSexCode></param>
    ''' <param name=shtfldDentition></param>
    ''' <param name=decfldMinWeight></param>
    ''' <param name=decfldMaxWeight></param>
    ''' <param name=shtfldSpecieCode></param>
    ''' <param name=decfldGradeTare></param>
    ''' <param name=strfldGRADEBarcode></param>
    ''' <remarks>Primary column(s) cannot be changed as these are used to locate the row to update.</remarks>
    ''--------------------------------------------------------------------------------------------------
    Friend Overloads Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection _
                        , ByVal stTransaction As SqlClient.SqlTransaction _
                        , ByVal strfldGradeCode As String _
                        , ByVal strfldGradeDescription As String _
                        , ByVal blnfldGradeActive As Boolean _
                        , ByVal strfldSexCode As String _
                        , ByVal shtfldDentition As Nullable(Of Int16) _
                        , ByVal decfldMinWeight As Nullable(Of Decimal) _
                        , ByVal decfldMaxWeight As Nullable(Of Decimal) _
                        , ByVal shtfldSpecieCode As Nullable(Of Int16) _
                        , ByVal decfldGradeTare As Nullable(Of Decimal) _
                        , ByVal strfldGRADEBarcode As String _
                        )
        ' Transaction form of the typed update: the statement runs inside stTransaction, so it
        ' takes effect only if the caller commits that transaction.
        Try
            Const c_strUpdate As String = "UPDATE [Grade] SET " _
                                        & "[fldGradeDescription] = @fldGradeDescription, " _
                                        & "[fldGradeActive] = @fldGradeActive, " _
                                        & "[fldSexCode] = @fldSexCode, " _
                                        & "[fldDentition] = @fldDentition, " _
                                        & "[fldMinWeight] = @fldMinWeight, " _
                                        & "[fldMaxWeight] = @fldMaxWeight, " _
                                        & "[fldSpecieCode] = @fldSpecieCode, " _
                                        & "[fldGradeTare] = @fldGradeTare, " _
                                        & "[fldGRADEBarcode] = @fldGRADEBarcode " _
                                        & "WHERE [fldGradeCode] = @fldGradeCode"

            ' Passing stTransaction is required: SqlClient refuses to run a command on a
            ' connection with a pending local transaction unless the command carries that
            ' transaction, and the transaction must belong to scConnection.
            Using scUpdate As New SqlClient.SqlCommand(c_strUpdate, scConnection, stTransaction)
                scUpdate.CommandTimeout = 30
                scUpdate.Parameters.Add("@fldGradeCode", SqlDbType.VarChar).Value = strfldGradeCode

                scUpdate.Parameters.Add("@fldGradeDescription", SqlDbType.VarChar).Value = strfldGradeDescription

                scUpdate.Parameters.Add("@fldGradeActive", SqlDbType.Bit).Value = blnfldGradeActive

                ' Same Nothing-to-NULL rule as the non-transactional typed overload: a missing
                ' optional value clears its column.
                If strfldSexCode Is Nothing Then
                    scUpdate.Parameters.Add("@fldSexCode", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scUpdate.Parameters.Add("@fldSexCode", SqlDbType.VarChar).Value = strfldSexCode
                End If

                If shtfldDentition Is Nothing Then
                    scUpdate.Parameters.Add("@fldDentition", SqlDbType.SmallInt).Value = DBNull.Value
                Else
                    scUpdate.Parameters.Add("@fldDentition", SqlDbType.SmallInt).Value = shtfldDentition
                End If

                If decfldMinWeight Is Nothing Then
                    scUpdate.Parameters.Add("@fldMinWeight", SqlDbType.Money).Value = DBNull.Value
                Else
                    scUpdate.Parameters.Add("@fldMinWeight", SqlDbType.Money).Value = decfldMinWeight
                End If

                If decfldMaxWeight Is Nothing Then
                    scUpdate.Parameters.Add("@fldMaxWeight", SqlDbType.Money).Value = DBNull.Value
                Else
                    scUpdate.Parameters.Add("@fldMaxWeight", SqlDbType.Money).Value = decfldMaxWeight
                End If

                If shtfldSpecieCode Is Nothing Then
                    scUpdate.Parameters.Add("@fldSpecieCode", SqlDbType.SmallInt).Value = DBNull.Value
                Else
                    scUpdate.Parameters.Add("@fldSpecieCode", SqlDbType.SmallInt).Value = shtfldSpecieCode
                End If

                If decfldGradeTare Is Nothing Then
                    scUpdate.Parameters.Add("@fldGradeTare", SqlDbType.Money).Value = DBNull.Value
                Else
                    scUpdate.Parameters.Add("@fldGradeTare", SqlDbType.Money).Value = decfldGradeTare
                End If

                If strfldGRADEBarcode Is Nothing Then
                    scUpdate.Parameters.Add("@fldGRADEBarcode", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scUpdate.Parameters.Add("@fldGRADEBarcode", SqlDbType.NVarChar).Value = strfldGRADEBarcode
                End If

                ' Nothing in this method commits or rolls back stTransaction; that stays with the
                ' caller, also after the wrapped exception below.
                scUpdate.ExecuteNonQuery()
            End Using

        Catch Common As System.Threading.ThreadAbortException
            Throw

        Catch Ex As Exception
            Throw New ApplicationException("clsDbGrade.Update: Error updating record in table ""Grade"": " & Ex.Message, Ex)
        End Try
    End Sub

    ''--------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Update row in table "Grade"
    ''' </summary>
    ''' <param name="scConnection">SQL Connection to be used for modification</param>
    ''' <param name="stTransaction">SQL Transaction to be used for modification</param>
    ''' <param name="drRow">Data row to be used for update</param>
    ''' <remarks>Primary column(s) cannot be changed as these are used to locate the row to update.</remarks>
    ''--------------------------------------------------------------------------------------------------
    Friend Overloads Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection _
                        , ByVal stTransaction As SqlClient.SqlTransaction _
                        , ByVal drRow As clsDrGrade)
        ' Transaction form of the row-based update; drRow's values are sent unchanged, so DBNull
        ' in the row becomes NULL in the table.
        Try

            Const c_strUpdate As String = "UPDATE [Grade] SET " _
                                        & "[fldGradeDescription] = @fldGradeDescription, " _
                                        & "[fldGradeActive] = @fldGradeActive, " _
                                        & "[fldSexCode] = @fldSexCode, " _
                                        & "[fldDentition] = @fldDentition, " _
                                        & "[fldMinWeight] = @fldMinWeight, " _
                                        & "[fldMaxWeight] = @fldMaxWeight, " _
                                        & "[fldSpecieCode] = @fldSpecieCode, " _
                                        & "[fldGradeTare] = @fldGradeTare, " _
                                        & "[fldGRADEBarcode] = @fldGRADEBarcode " _
                                        & "WHERE [fldGradeCode] = @fldGradeCode"

            ' scConnection must be open and stTransaction must have been started on it.
            Using scUpdate As New SqlClient.SqlCommand(c_strUpdate, scConnection, stTransaction)
                scUpdate.CommandTimeout = 30
                scUpdate.Parameters.Add("@fldGradeCode", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldGradeCode)

                scUpdate.Parameters.Add("@fldGradeDescription", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldGradeDescription)

                scUpdate.Parameters.Add("@fldGradeActive", SqlDbType.Bit).Value = drRow.Item(FieldNamefldGradeActive)

                scUpdate.Parameters.Add("@fldSexCode", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldSexCode)

                scUpdate.Parameters.Add("@fldDentition", SqlDbType.SmallInt).Value = drRow.Item(FieldNamefldDentition)

                scUpdate.Parameters.Add("@fldMinWeight", SqlDbType.Money).Value = drRow.Item(FieldNamefldMinWeight)

                scUpdate.Parameters.Add("@fldMaxWeight", SqlDbType.Money).Value = drRow.Item(FieldNamefldMaxWeight)

                scUpdate.Parameters.Add("@fldSpecieCode", SqlDbType.SmallInt).Value = drRow.Item(FieldNamefldSpecieCode)

                scUpdate.Parameters.Add("@fldGradeTare", SqlDbType.Money).Value = drRow.Item(FieldNamefldGradeTare)

                scUpdate.Parameters.Add("@fldGRADEBarcode", SqlDbType.NVarChar).Value = drRow.Item(FieldNamefldGRADEBarcode)

                ' A code that matches no row adds no change to the transaction and raises nothing.
                scUpdate.ExecuteNonQuery()
            End Using

        Catch Common As System.Threading.ThreadAbortException
            Throw

        Catch Ex As Exception
            Throw New ApplicationException("clsDbGrade.Update: Error updating record in table ""Grade"": " & Ex.Message, Ex)
        End Try
    End Sub

    ''--------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Update table "Grade" using given parameters
    ''' </summary>
    ''' <param name="scConnection">SQL Connection to be used for modification</param>
    ''' <param name="stTransaction">SQL Transaction to be used for modification</param>
    ''' <param name=strfldGradeCode>Primary Key</param>
    ''--------------------------------------------------------------------------------------------------
    Friend Overloads Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection _
                                        , ByVal stTransaction As SqlClient.SqlTransaction _
                                        , ByVal strfldGradeCode As String _
                                        , ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        ' Transaction form of the partial update: only columns named in aspParams change, inside
        ' the caller's transaction.
        Try
            Dim strUpdate As String
            Dim astrSetList As New List(Of String)

            ' Names are checked before any SQL is built, so a bad name fails before a command
            ' exists and the transaction receives no statement.
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                astrSetList.Add("[" & spParam.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            strUpdate = "UPDATE [Grade] SET " & String.Join(", ", astrSetList.ToArray) _
                            & " WHERE [fldGradeCode] = @fldGradeCode"

            Using scCommand As New SqlClient.SqlCommand(strUpdate, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                ' The key is again supplied separately; aspParams must not repeat @fldGradeCode.
                scCommand.Parameters.Add("@fldGradeCode", SqlDbType.VarChar).Value = strfldGradeCode
                scCommand.Parameters.AddRange(aspParams)
                scCommand.ExecuteNonQuery()
            End Using

        Catch Common As System.Threading.ThreadAbortException
            Throw

        Catch Ex As Exception
            Throw New ApplicationException("clsDbGrade.Update: Error updating record in table ""Grade"": " & Ex.Message, Ex)
        End Try
    End Sub

    ''--------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Retrieve single value from given table
    ''' </summary>
    ''' <retVal>DataRow with the data</retVal>
    ''--------------------------------------------------------------------------------------------------
    Friend Shared Function GetDataRow() As clsDrGrade
        ' The function name doubles as the result variable; setting it to Nothing first makes an
        ' empty table return Nothing.
        GetDataRow = Nothing

        Try
            ' No WHERE and no ORDER BY: the whole table is read, and the row returned is whichever
            ' the server delivers first, which this query does not fix.
            Const c_strSelect As String = "SELECT " _
                                    & "[fldGradeCode], " _
                                    & "[fldGradeDescription], " _
                                    & "[fldGradeActive], " _
                                    & "[fldSexCode], " _
                                    & "[fldDentition], " _
                                    & "[fldMinWeight], " _
                                    & "[fldMaxWeight], " _
                                    & "[fldSpecieCode], " _
                                    & "[fldGradeTare], " _
                                    & "[fldGRADEBarcode] " _
                                    & "FROM [Grade]"

            Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                Using scSelect As New SqlClient.SqlCommand(c_strSelect, scConnection)
                    scSelect.CommandTimeout = 30

                    Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scSelect)
                        Using dtData As New clsDtGrade
                            ' Fill loads every returned row into the typed table even though only
                            ' the first is kept, so the cost grows with the size of Grade.
                            sdaDataAdapter.Fill(dtData)

                            If dtData.Rows.Count > 0 Then
                                ' Only the first row is handed back; any further rows are dropped.
                                GetDataRow = dtData.Rows(0)
                            End If
                        End Using
                    End Using
                End Using

                scConnection.Close()
            End Using


        Catch Common As System.Threading.ThreadAbortException
            Throw

        Catch Ex As Exception
            Throw New ApplicationException("clsDbGrade.GetDataRow: Error retrieving data from table ""Grade"": " & Ex.Message, Ex)
        End Try

    End Function

    ''--------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Retrieve single row from given table
    ''' </summary>
    ''' <param name="aspParams">Parameter array of selection criteria</param>
    ''' <retVal>DataRow with the data</retVal>
    ''--------------------------------------------------------------------------------------------------
    Friend Shared Function GetDataRow(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDrGrade
        ' Same result rule as the parameterless version: Nothing when no row matches, otherwise
        ' the first matching row.
        GetDataRow = Nothing

        Try

            Dim strSelect As String
            Dim aspParam As SqlClient.SqlParameter
            Dim astrWhereList As New List(Of String)

            strSelect = "SELECT " _
                            & "[fldGradeCode], " _
                            & "[fldGradeDescription], " _
                            & "[fldGradeActive], " _
                            & "[fldSexCode], " _
                            & "[fldDentition], " _
                            & "[fldMinWeight], " _
                            & "[fldMaxWeight], " _
                            & "[fldSpecieCode], " _
                            & "[fldGradeTare], " _
                            & "[fldGRADEBarcode] " _
                            & "FROM [Grade]"

            ' Each parameter becomes an equality test on the column of the same name; the tests
            ' are joined with AND, so a row must match all of them.
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                ' Trim strips '@' from both ends of the name, where the Update overloads use
                ' TrimStart; for a normal name such as @fldSexCode both give fldSexCode.
                astrWhereList.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
            Next

            ' With no parameters no WHERE is added, so the call reads the whole table like the
            ' parameterless GetDataRow. Example: @fldSpecieCode and @fldGradeActive give WHERE
            ' [fldSpecieCode] = @fldSpecieCode AND [fldGradeActive] = @fldGradeActive.
            If astrWhereList.Count > 0 Then
                strSelect &= " WHERE " & Join(astrWhereList.ToArray, " AND ")
            End If

            ' The connection opens only after the statement text is complete, so a bad parameter
            ' name throws before any database work.
            Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                Using scSelect As New SqlClient.SqlCommand(strSelect, scConnection)
                    scSelect.CommandTimeout = 30
                    ' The caller's parameters are bound as given; their SqlDbType and value decide
                    ' each comparison, and only equality tests can be expressed this way.
                    scSelect.Parameters.AddRange(aspParams)

                    Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scSelect)
                        Using dtData As New clsDtGrade

                            sdaDataAdapter.Fill(dtData)

                            If dtData.Rows.Count > 0 Then
                                ' When several rows match, which one comes first is not fixed,
                                ' because the query has no ORDER BY.
                                GetDataRow = dtData.Rows(0)
                            End If
                        End Using
                    End Using

                End Using

                scConnection.Close()
            End Using

        Catch Common As System.Threading.ThreadAbortException
            Throw

        Catch Ex As Exception
            Throw New ApplicationException("clsDbGrade.GetDataRow: Error retrieving data from table ""Grade"": " & Ex.Message, Ex)
        End Try
    End Function

End Class
