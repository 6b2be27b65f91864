' Writes changes to one row of the MSABoning table, chosen by its group ID, through four Update
' overloads. Two overloads overwrite every editable column, taking the values from a record object
' or from separate typed arguments. The other two set only the columns named by caller-supplied
' SqlParameters, building the SET list at run time. Overloads without a connection argument open
' and dispose their own connection from Connection.PcsConnectionString; those that take a
' SqlConnection run on the caller's open connection and leave it open. Every overload rethrows a
' thread abort unchanged and wraps any other failure in an ApplicationException that keeps the
' original as its inner exception.
Option Explicit On
Option Strict On

Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbMSABoning


    ''' <summary>
    ''' Saves every editable column of the row whose group ID the record holds, on a connection
    ''' opened for this one statement. The key column appears only in the WHERE clause, so it
    ''' selects the row and is never changed. If no row has that ID, zero rows are updated and no
    ''' error is raised, because the row count from ExecuteNonQuery is not read.
    ''' </summary>
    Friend Shared Sub Update( _
        ByVal drRow As clsDbMSABoning.clsDrMSABoning)
        ' **********************************************************************************
        '   Procedure:      Update
        '   Description:    Update a record in database table "MSABoning".
        '   Parameters:     Record object to be saved.
        ' **********************************************************************************
        Const cstrSql As String = "UPDATE " & _
                                        "[MSABoning] SET " & _
                                            "[fldMSABoningGroupMCMin] = @fldMSABoningGroupMCMin, " & _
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
                                        "WHERE " & _
                                            "[fldMSABoningGroupID] = @fldMSABoningGroupID"
        ' Any failure from opening, binding or executing lands in the catches below; nothing is
        ' retried.
        Try
            ' The connection lives only for this statement, and the Using disposes it even when
            ' the command throws, so a failure leaves no connection open.
            Using cnPCS As New SqlConnection(Connection.PcsConnectionString)
                cnPCS.Open()
                Using cmdPCS As New SqlCommand(cstrSql, cnPCS)
                    With cmdPCS
                        ' Thirty seconds is set explicitly; a statement that runs longer fails
                        ' with a timeout, which the catch below wraps.
                        .CommandTimeout = 30

                        ' Each value is read from the record through its field-name constant, and
                        ' each parameter name must match a placeholder in cstrSql exactly; a
                        ' placeholder left without a parameter makes the server reject the
                        ' statement.
                        .Parameters.Add("@fldMSABoningGroupID", SqlDbType.Int).Value = drRow(FieldNamefldMSABoningGroupID)
                        ' The limits and weights are all sent as money, so that SQL type's range
                        ' and four-decimal scale bound what can be stored.
                        .Parameters.Add("@fldMSABoningGroupMCMin", SqlDbType.Money).Value = drRow(FieldNamefldMSABoningGroupMCMin)
                        .Parameters.Add("@fldMSABoningGroupMCMax", SqlDbType.Money).Value = drRow(FieldNamefldMSABoningGroupMCMax)
                        .Parameters.Add("@fldMSABoningGroupPHMin", SqlDbType.Money).Value = drRow(FieldNamefldMSABoningGroupPHMin)
                        .Parameters.Add("@fldMSABoningGroupPHMax", SqlDbType.Money).Value = drRow(FieldNamefldMSABoningGroupPHMax)
                        .Parameters.Add("@fldMSABoningGroupRFTMin", SqlDbType.Money).Value = drRow(FieldNamefldMSABoningGroupRFTMin)
                        .Parameters.Add("@fldMSABoningGroupRFTMax", SqlDbType.Money).Value = drRow(FieldNamefldMSABoningGroupRFTMax)
                        .Parameters.Add("@fldMSABoningGroupOSSMin", SqlDbType.Money).Value = drRow(FieldNamefldMSABoningGroupOSSMin)
                        .Parameters.Add("@fldMSABoningGroupOSSMax", SqlDbType.Money).Value = drRow(FieldNamefldMSABoningGroupOSSMax)
                        .Parameters.Add("@fldMSABoningGroupMinWeight", SqlDbType.Money).Value = drRow(FieldNamefldMSABoningGroupMinWeight)
                        .Parameters.Add("@fldMSABoningGroupMaxWeight", SqlDbType.Money).Value = drRow(FieldNamefldMSABoningGroupMaxWeight) 'TMS 897
                        .Parameters.Add("@fldMSABoningGroupEMAMin", SqlDbType.Money).Value = drRow(FieldNamefldMSABoningGroupEMAMin)
                        .Parameters.Add("@fldMSABoningGroupEMAMAx", SqlDbType.Money).Value = drRow(FieldNamefldMSABoningGroupEMAMAx)
                        ' EQSRef, Active and Brand are sent as bit, so the record must hold values
                        ' that SqlClient can convert to a bit.
                        .Parameters.Add("@fldMSABoningGroupEQSRef", SqlDbType.Bit).Value = drRow(FieldNamefldMSABoningGroupEQSRef)
                        ' No size is given for the varchar parameters, so SqlClient sizes each one
                        ' from the value it carries.
                        .Parameters.Add("@fldMSABoningGroupDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldMSABoningGroupDescription)
                        .Parameters.Add("@fldMSABoningGroupLoinTempMin", SqlDbType.Money).Value = drRow(FieldNamefldMSABoningGroupLoinTempMin)
                        .Parameters.Add("@fldMSABoningGroupLoinTempMax", SqlDbType.Money).Value = drRow(FieldNamefldMSABoningGroupLoinTempMax)
                        .Parameters.Add("@fldMSABoningGroupActive", SqlDbType.Bit).Value = drRow(FieldNamefldMSABoningGroupActive)
                        .Parameters.Add("@fldMSABoningGroupNo", SqlDbType.VarChar).Value = drRow(FieldNamefldMSABoningGroupNo)
                        .Parameters.Add("@fldMSABoningGroupBrand", SqlDbType.Bit).Value = drRow(FieldNamefldMSABoningGroupBrand)
                        .ExecuteNonQuery()
                    End With
                End Using
                ' Closing here returns the connection before the Using ends; if an exception skips
                ' this line, End Using still disposes the connection, and so closes it.
                cnPCS.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            ' A thread abort is rethrown unchanged, so callers see the abort itself rather than an
            ' ApplicationException wrapping it.
            Throw
        Catch ex As Exception
            ' Every other failure, such as a bad connection string, a timeout or a constraint
            ' violation, reaches the caller as an ApplicationException. Its message names this
            ' method and table, and the original is kept as InnerException.
            Throw New ApplicationException( _
                "clsDbMSABoning.Update: Error updating record in table ""MSABoning"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Updates only the columns the caller names, on a connection opened for this call. Each
    ''' SqlParameter both names a column, through its ParameterName minus the leading '@', and
    ''' carries the new value with its type.
    ''' </summary>
    Friend Shared Sub Update( _
        ByVal intfldMSABoningGroupID As Integer, _
        ByVal ParamArray aspParams() As SqlParameter)
        ' **********************************************************************************
        '   Procedure:      Update
        '   Description:    Update a record in database table "MSABoning".
        '   Parameters:     Record key, and list of fields and new values.
        ' **********************************************************************************
        Const cstrUpdate As String = "UPDATE [MSABoning] SET"
        ' The key placeholder is fixed here and is bound below to the integer argument, separately
        ' from the caller's parameters.
        Const cstrWhere As String = "WHERE [fldMSABoningGroupID] = @fldMSABoningGroupID"

        Dim lst As New List(Of String)
        Dim strSql As String

        Try
            ' Example: parameters named "@fldMSABoningGroupActive" and
            ' "@fldMSABoningGroupDescription" give the SET list "[fldMSABoningGroupActive] =
            ' @fldMSABoningGroupActive, [fldMSABoningGroupDescription] =
            ' @fldMSABoningGroupDescription", in the order passed.
            For Each sp As SqlParameter In aspParams
                ' This check runs before any connection is opened, so a misnamed parameter fails
                ' without touching the database. The exception thrown here is caught below and
                ' wrapped a second time.
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                        "Parameter: " & sp.ParameterName)
                End If
                ' TrimStart removes every leading '@', and the remaining text goes into the
                ' statement as the column name, so a parameter name must be exactly the column
                ' name with an '@' in front.
                lst.Add("[" & sp.ParameterName.TrimStart("@"c) & "] = " & sp.ParameterName)
            Next

            ' With no parameters the SET list is empty, which gives "UPDATE [MSABoning] SET  WHERE
            ' ...". The server rejects that as a syntax error, and the catch wraps it.
            strSql = cstrUpdate & " " & String.Join(", ", lst.ToArray) & " " & cstrWhere

            Using cnPCS As New SqlConnection(Connection.PcsConnectionString)
                cnPCS.Open()
                Using cmdPCS As New SqlCommand(strSql, cnPCS)
                    With cmdPCS
                        .CommandTimeout = 30

                        ' Because the key parameter is added here, a caller parameter also named
                        ' "@fldMSABoningGroupID" would give the command two declarations of that
                        ' name and would put the key column in the SET list.
                        .Parameters.Add("@fldMSABoningGroupID", SqlDbType.Int).Value = intfldMSABoningGroupID
                        ' A SqlParameter can belong to only one command's collection. The objects
                        ' passed in must not already be attached to another command, and once
                        ' added here they cannot be passed to a later call.
                        .Parameters.AddRange(aspParams)
                        .ExecuteNonQuery()

                    End With
                End Using
                ' Closed on success; on failure, End Using still closes the connection.
                cnPCS.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            ' Keeps the abort as it is, as in the other overloads.
            Throw
        Catch ex As Exception
            ' Wraps the failure, including the missing-'@' exception thrown above, with the
            ' original as InnerException.
            Throw New ApplicationException( _
                "clsDbMSABoning.Update: Error updating record in table ""MSABoning"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Overwrites every editable column of the row with the given typed values on the caller's
    ''' connection, which must already be open. That connection is neither opened nor closed here,
    ''' so the caller keeps ownership and can run several updates on it. No Transaction is assigned
    ''' to the command, so if the connection has a pending local transaction, SqlClient refuses to
    ''' execute the command.
    ''' </summary>
    Friend Shared Sub Update( _
        ByVal scConnection As SqlConnection, _
        ByVal intfldMSABoningGroupID As Integer, _
        ByVal decfldMSABoningGroupMCMin As Decimal, _
        ByVal decfldMSABoningGroupMCMax As Decimal, _
        ByVal decfldMSABoningGroupPHMin As Decimal, _
        ByVal decfldMSABoningGroupPHMax As Decimal, _
        ByVal decfldMSABoningGroupRFTMin As Decimal, _
        ByVal decfldMSABoningGroupRFTMax As Decimal, _
        ByVal decfldMSABoningGroupOSSMin As Decimal, _
        ByVal decfldMSABoningGroupOSSMax As Decimal, _
        ByVal decfldMSABoningGroupMinWeight As Decimal, _
        ByVal decfldMSABoningGroupMaxWeight As Decimal, _
        ByVal decfldMSABoningGroupEMAMin As Decimal, _
        ByVal decfldMSABoningGroupEMAMAx As Decimal, _
        ByVal blnfldMSABoningGroupEQSRef As Boolean, _
        ByVal strfldMSABoningGroupDescription As String, _
        ByVal decfldMSABoningGroupLoinTempMin As Decimal, _
        ByVal decfldMSABoningGroupLoinTempMax As Decimal, _
        ByVal blnfldMSABoningGroupActive As Boolean, _
        ByVal strfldMSABoningGroupNo As String, _
        ByVal blnfldMSABoningGroupBrand As Boolean)
        ' **********************************************************************************
        '   Procedure:      Update
        '   Description:    Update a record in database table "MSABoning".
        '   Parameters:     Open connection, record key and new field values.
        ' **********************************************************************************
        Const cstrSql As String = "UPDATE " & _
                                        "[MSABoning] SET " & _
                                            "[fldMSABoningGroupMCMin] = @fldMSABoningGroupMCMin, " & _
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
                                        "WHERE " & _
                                            "[fldMSABoningGroupID] = @fldMSABoningGroupID"
        Try
            ' Only the command is disposed at End Using; the caller's connection stays open
            ' afterwards, even after a failure.
            Using cmdPCS As New SqlCommand(cstrSql, scConnection)
                With cmdPCS
                    .CommandTimeout = 30

                    ' The key goes only into the WHERE clause; an ID that matches no row updates
                    ' nothing and raises no error.
                    .Parameters.Add("@fldMSABoningGroupID", SqlDbType.Int).Value = intfldMSABoningGroupID
                    .Parameters.Add("@fldMSABoningGroupMCMin", SqlDbType.Money).Value = decfldMSABoningGroupMCMin
                    .Parameters.Add("@fldMSABoningGroupMCMax", SqlDbType.Money).Value = decfldMSABoningGroupMCMax
                    .Parameters.Add("@fldMSABoningGroupPHMin", SqlDbType.Money).Value = decfldMSABoningGroupPHMin
                    .Parameters.Add("@fldMSABoningGroupPHMax", SqlDbType.Money).Value = decfldMSABoningGroupPHMax
                    .Parameters.Add("@fldMSABoningGroupRFTMin", SqlDbType.Money).Value = decfldMSABoningGroupRFTMin
                    .Parameters.Add("@fldMSABoningGroupRFTMax", SqlDbType.Money).Value = decfldMSABoningGroupRFTMax
                    .Parameters.Add("@fldMSABoningGroupOSSMin", SqlDbType.Money).Value = decfldMSABoningGroupOSSMin
                    .Parameters.Add("@fldMSABoningGroupOSSMax", SqlDbType.Money).Value = decfldMSABoningGroupOSSMax
                    .Parameters.Add("@fldMSABoningGroupMinWeight", SqlDbType.Money).Value = decfldMSABoningGroupMinWeight
                    .Parameters.Add("@fldMSABoningGroupMaxWeight", SqlDbType.Money).Value = decfldMSABoningGroupMaxWeight 'TMS 897
                    .Parameters.Add("@fldMSABoningGroupEMAMin", SqlDbType.Money).Value = decfldMSABoningGroupEMAMin
                    .Parameters.Add("@fldMSABoningGroupEMAMAx", SqlDbType.Money).Value = decfldMSABoningGroupEMAMAx
                    ' Boolean arguments reach the bit columns as 1 for True and 0 for False.
                    .Parameters.Add("@fldMSABoningGroupEQSRef", SqlDbType.Bit).Value = blnfldMSABoningGroupEQSRef
                    ' A Nothing string leaves the value unset, so SqlClient reports the parameter
                    ' as not supplied and the command fails; that error reaches the caller wrapped
                    ' by the catch below.
                    .Parameters.Add("@fldMSABoningGroupDescription", SqlDbType.VarChar).Value = strfldMSABoningGroupDescription
                    .Parameters.Add("@fldMSABoningGroupLoinTempMin", SqlDbType.Money).Value = decfldMSABoningGroupLoinTempMin
                    .Parameters.Add("@fldMSABoningGroupLoinTempMax", SqlDbType.Money).Value = decfldMSABoningGroupLoinTempMax
                    .Parameters.Add("@fldMSABoningGroupActive", SqlDbType.Bit).Value = blnfldMSABoningGroupActive
                    .Parameters.Add("@fldMSABoningGroupNo", SqlDbType.VarChar).Value = strfldMSABoningGroupNo
                    .Parameters.Add("@fldMSABoningGroupBrand", SqlDbType.Bit).Value = blnfldMSABoningGroupBrand
                    .ExecuteNonQuery()
                End With
            End Using
        Catch ex As Threading.ThreadAbortException
            ' A thread abort passes through without wrapping.
            Throw
        Catch ex As Exception
            ' The caller's connection is not closed on this path; it remains the caller's to
            ' handle.
            Throw New ApplicationException( _
                "clsDbMSABoning.Update: Error updating record in table ""MSABoning"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Saves every editable column from the record, like the first overload, but on the caller's
    ''' already open connection, which stays open afterwards. No Transaction is set on the command,
    ''' so the connection must not have a pending local transaction.
    ''' </summary>
    Friend Shared Sub Update( _
        ByVal scConnection As SqlConnection, _
        ByVal drRow As clsDbMSABoning.clsDrMSABoning)
        ' **********************************************************************************
        '   Procedure:      Update
        '   Description:    Update a record in database table "MSABoning".
        '   Parameters:     Record object to be saved.
        ' **********************************************************************************
        Const cstrSql As String = "UPDATE " & _
                                        "[MSABoning] SET " & _
                                            "[fldMSABoningGroupMCMin] = @fldMSABoningGroupMCMin, " & _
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
                                        "WHERE " & _
                                            "[fldMSABoningGroupID] = @fldMSABoningGroupID"
        Try
            ' Only the command is created and disposed here; the connection's lifetime belongs to
            ' the caller.
            Using cmdPCS As New SqlCommand(cstrSql, scConnection)
                With cmdPCS
                    .CommandTimeout = 30

                    ' Values are read through the record's field-name constants, and the key value
                    ' selects the row without being changed.
                    .Parameters.Add("@fldMSABoningGroupID", SqlDbType.Int).Value = drRow(FieldNamefldMSABoningGroupID)
                    .Parameters.Add("@fldMSABoningGroupMCMin", SqlDbType.Money).Value = drRow(FieldNamefldMSABoningGroupMCMin)
                    .Parameters.Add("@fldMSABoningGroupMCMax", SqlDbType.Money).Value = drRow(FieldNamefldMSABoningGroupMCMax)
                    .Parameters.Add("@fldMSABoningGroupPHMin", SqlDbType.Money).Value = drRow(FieldNamefldMSABoningGroupPHMin)
                    .Parameters.Add("@fldMSABoningGroupPHMax", SqlDbType.Money).Value = drRow(FieldNamefldMSABoningGroupPHMax)
                    .Parameters.Add("@fldMSABoningGroupRFTMin", SqlDbType.Money).Value = drRow(FieldNamefldMSABoningGroupRFTMin)
                    .Parameters.Add("@fldMSABoningGroupRFTMax", SqlDbType.Money).Value = drRow(FieldNamefldMSABoningGroupRFTMax)
                    .Parameters.Add("@fldMSABoningGroupOSSMin", SqlDbType.Money).Value = drRow(FieldNamefldMSABoningGroupOSSMin)
                    .Parameters.Add("@fldMSABoningGroupOSSMax", SqlDbType.Money).Value = drRow(FieldNamefldMSABoningGroupOSSMax)
                    .Parameters.Add("@fldMSABoningGroupMinWeight", SqlDbType.Money).Value = drRow(FieldNamefldMSABoningGroupMinWeight)
                    .Parameters.Add("@fldMSABoningGroupMaxWeight", SqlDbType.Money).Value = drRow(FieldNamefldMSABoningGroupMaxWeight) 'TMS 897
                    .Parameters.Add("@fldMSABoningGroupEMAMin", SqlDbType.Money).Value = drRow(FieldNamefldMSABoningGroupEMAMin)
                    .Parameters.Add("@fldMSABoningGroupEMAMAx", SqlDbType.Money).Value = drRow(FieldNamefldMSABoningGroupEMAMAx)
                    .Parameters.Add("@fldMSABoningGroupEQSRef", SqlDbType.Bit).Value = drRow(FieldNamefldMSABoningGroupEQSRef)
                    .Parameters.Add("@fldMSABoningGroupDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldMSABoningGroupDescription)
                    .Parameters.Add("@fldMSABoningGroupLoinTempMin", SqlDbType.Money).Value = drRow(FieldNamefldMSABoningGroupLoinTempMin)
                    .Parameters.Add("@fldMSABoningGroupLoinTempMax", SqlDbType.Money).Value = drRow(FieldNamefldMSABoningGroupLoinTempMax)
                    .Parameters.Add("@fldMSABoningGroupActive", SqlDbType.Bit).Value = drRow(FieldNamefldMSABoningGroupActive)
                    .Parameters.Add("@fldMSABoningGroupNo", SqlDbType.VarChar).Value = drRow(FieldNamefldMSABoningGroupNo)
                    .Parameters.Add("@fldMSABoningGroupBrand", SqlDbType.Bit).Value = drRow(FieldNamefldMSABoningGroupBrand)
                    ' The affected-row count is ignored, so an ID that matches no row passes
                    ' silently.
                    .ExecuteNonQuery()
                End With
            End Using
        Catch ex As Threading.ThreadAbortException
            ' A thread abort passes through without wrapping.
            Throw
        Catch ex As Exception
            ' Other failures are wrapped, and the caller's connection is left open.
            Throw New ApplicationException( _
                "clsDbMSABoning.Update: Error updating record in table ""MSABoning"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Updates only the named columns, building the SET list exactly as the other parameter-list
    ''' overload does, but on the caller's already open connection, which stays open afterwards.
    ''' </summary>
    Friend Shared Sub Update( _
        ByVal scConnection As SqlConnection, _
        ByVal intfldMSABoningGroupID As Integer, _
        ByVal ParamArray aspParams() As SqlParameter)
        ' **********************************************************************************
        '   Procedure:      Update
        '   Description:    Update a record in database table "MSABoning".
        '   Parameters:     Record key, and list of fields and new values.
        ' **********************************************************************************
        Const cstrUpdate As String = "UPDATE [MSABoning] SET"
        Const cstrWhere As String = "WHERE [fldMSABoningGroupID] = @fldMSABoningGroupID"

        Dim lst As New List(Of String)
        Dim strSql As String

        Try
            For Each sp As SqlParameter In aspParams
                ' A misnamed parameter fails before the command is created, so nothing is sent on
                ' the caller's connection.
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                        "Parameter: " & sp.ParameterName)
                End If
                ' The text after the leading '@' characters becomes the column name inside square
                ' brackets.
                lst.Add("[" & sp.ParameterName.TrimStart("@"c) & "] = " & sp.ParameterName)
            Next

            ' An empty parameter list gives a SET with no assignments, which the server rejects.
            strSql = cstrUpdate & " " & String.Join(", ", lst.ToArray) & " " & cstrWhere

            ' Only the command is disposed at End Using; the connection stays open.
            Using cmdPCS As New SqlCommand(strSql, scConnection)
                With cmdPCS
                    .CommandTimeout = 30

                    ' A caller parameter also named "@fldMSABoningGroupID" would duplicate this
                    ' declaration.
                    .Parameters.Add("@fldMSABoningGroupID", SqlDbType.Int).Value = intfldMSABoningGroupID
                    ' The passed parameters join this command's collection, so they must not
                    ' already belong to another command and cannot be reused after this call.
                    .Parameters.AddRange(aspParams)
                    .ExecuteNonQuery()

                End With
            End Using

        Catch ex As Threading.ThreadAbortException
            ' A thread abort passes through without wrapping.
            Throw
        Catch ex As Exception
            ' Wraps the failure, including the missing-'@' check above, with the original as
            ' InnerException.
            Throw New ApplicationException( _
                "clsDbMSABoning.Update: Error updating record in table ""MSABoning"": " & ex.Message, ex)
        End Try
    End Sub

End Class
