' Writes changes to existing rows of the HideCompany table through a SqlConnection that the caller
' supplies, and it does this in two ways. One overload copies every column of a typed row object
' into a fixed, parameterized UPDATE keyed on fldHideCompanyID. The other builds the SET list at
' run time from the SqlParameter objects the caller passes, so only those columns change. Both run
' a single ExecuteNonQuery with a 30 second timeout, let ThreadAbortException pass unchanged, and
' wrap any other failure in an ApplicationException that keeps the original as InnerException.
' Neither opens nor closes the connection, so the caller must open it beforehand and owns its
' lifetime.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbHideCompany

#Region " Fieldname Constants "

#End Region ' Fieldname Constants

#Region " Update "

    ''' <summary>
    ''' Updates and existing record in the "HideCompany" table.
    ''' </summary>
    ''' <param name="scConnection">Connection to use for the update.</param>
    ''' <remarks>Auto-generated. Any changes to this procedure will be overwritten by the code generator.</remarks>
    Friend Shared Sub Update( _
            ByVal scConnection As SqlClient.SqlConnection, _
            ByVal drRow As clsDbHideCompany.clsDrHideCompany)

        ' Built from literals only, so no row data ever appears in the statement text; every value
        ' reaches the server through the named parameters added below.
        Dim strSQL As String

        ' The Try covers both building the parameters and running the command, so a column missing
        ' from drRow is reported with the table name just like a server error.
        Try
            ' Generate the SQL statement.
            strSQL = "UPDATE " & "[HideCompany]" & " SET " & _
                "[fldHideCompanyCode] = @fldHideCompanyCode, " & _
                "[fldHideCompanyName] = @fldHideCompanyName, " & _
                "[fldHideCompanyAddress] = @fldHideCompanyAddress, " & _
                "[fldHideCompanyCity] = @fldHideCompanyCity, " & _
                "[fldHideCompanyState] = @fldHideCompanyState, " & _
                "[fldHideCompanyPostcode] = @fldHideCompanyPostcode, " & _
                "[fldHideCompanyTel] = @fldHideCompanyTel, " & _
                "[fldHideCompanyFax] = @fldHideCompanyFax, " & _
                "[fldHideCompanyEmail] = @fldHideCompanyEmail, " & _
                "[fldHideCompanyWeb] = @fldHideCompanyWeb, " & _
                "[fldHideCompanyABN] = @fldHideCompanyABN, " & _
                "[fldHideCompanyContact1] = @fldHideCompanyContact1, " & _
                "[fldHideCompanyContact2] = @fldHideCompanyContact2, " & _
                "[fldHideCompanyActive] = @fldHideCompanyActive, " & _
                "[fldHideCompanyWeight1Min] = @fldHideCompanyWeight1Min, " & _
                "[fldHideCompanyWeight1Price] = @fldHideCompanyWeight1Price, " & _
                "[fldHideCompanyWeight2Min] = @fldHideCompanyWeight2Min, " & _
                "[fldHideCompanyWeight2Max] = @fldHideCompanyWeight2Max, " & _
                "[fldHideCompanyWeight2Price] = @fldHideCompanyWeight2Price, " & _
                "[fldHideCompanyWeight3Min] = @fldHideCompanyWeight3Min, " & _
                "[fldHideCompanyWeight3Max] = @fldHideCompanyWeight3Max, " & _
                "[fldHideCompanyWeight3Price] = @fldHideCompanyWeight3Price, " & _
                "[fldHideCompanyWeight4Min] = @fldHideCompanyWeight4Min, " & _
                "[fldHideCompanyWeight4Max] = @fldHideCompanyWeight4Max, " & _
                "[fldHideCompanyWeight4Price] = @fldHideCompanyWeight4Price, " & _
                "[fldHideCompanyWeight5Min] = @fldHideCompanyWeight5Min, " & _
                "[fldHideCompanyWeight5Max] = @fldHideCompanyWeight5Max, " & _
                "[fldHideCompanyWeight5Price] = @fldHideCompanyWeight5Price, " & _
                "[fldHideCompanyWeight6Min] = @fldHideCompanyWeight6Min, " & _
                "[fldHideCompanyWeight6Max] = @fldHideCompanyWeight6Max, " & _
                "[fldHideCompanyWeight6Price] = @fldHideCompanyWeight6Price, " & _
                "[fldHideCompanyWeight7Min] = @fldHideCompanyWeight7Min, " & _
                "[fldHideCompanyWeight7Max] = @fldHideCompanyWeight7Max, " & _
                "[fldHideCompanyWeight7Price] = @fldHideCompanyWeight7Price, " & _
                "[fldHideCompanyWeight8Min] = @fldHideCompanyWeight8Min, " & _
                "[fldHideCompanyWeight8Max] = @fldHideCompanyWeight8Max, " & _
                "[fldHideCompanyWeight8Price] = @fldHideCompanyWeight8Price, " & _
                "[fldHideCompanyWeight9Min] = @fldHideCompanyWeight9Min, " & _
                "[fldHideCompanyWeight9Max] = @fldHideCompanyWeight9Max, " & _
                "[fldHideCompanyWeight9Price] = @fldHideCompanyWeight9Price, " & _
                "[fldHideCompanyWeight10Min] = @fldHideCompanyWeight10Min, " & _
                "[fldHideCompanyWeight10Price] = @fldHideCompanyWeight10Price" & _
                " WHERE " & "[fldHideCompanyID]" & " = @fldHideCompanyID"
            ' Set up the command object.
            Using scmdCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                ' Measured in seconds; zero would mean waiting without limit.
                scmdCommand.CommandTimeout = 30
                ' Specify command parameters.
                With scmdCommand.Parameters
                    ' This parameter feeds only the WHERE clause, so the key column itself is
                    ' never rewritten. If no row has this ID, ExecuteNonQuery affects zero rows
                    ' and the method still returns normally, because the returned count is not
                    ' checked. Parameters are matched by name, so their order here need not follow
                    ' the SET clause.
                    .Add("@fldHideCompanyID", SqlDbType.BigInt).Value = drRow(FieldNamefldHideCompanyID)
                    ' Each SqlDbType here must suit its column. The value is passed as read from
                    ' drRow, so a DBNull in the row writes NULL to the column. No size is given
                    ' for VarChar, so the size is taken from each string value.
                    .Add("@fldHideCompanyCode", SqlDbType.VarChar).Value = drRow(FieldNamefldHideCompanyCode)
                    .Add("@fldHideCompanyName", SqlDbType.VarChar).Value = drRow(FieldNamefldHideCompanyName)
                    .Add("@fldHideCompanyAddress", SqlDbType.VarChar).Value = drRow(FieldNamefldHideCompanyAddress)
                    .Add("@fldHideCompanyCity", SqlDbType.VarChar).Value = drRow(FieldNamefldHideCompanyCity)
                    .Add("@fldHideCompanyState", SqlDbType.VarChar).Value = drRow(FieldNamefldHideCompanyState)
                    .Add("@fldHideCompanyPostcode", SqlDbType.VarChar).Value = drRow(FieldNamefldHideCompanyPostcode)
                    .Add("@fldHideCompanyTel", SqlDbType.VarChar).Value = drRow(FieldNamefldHideCompanyTel)
                    .Add("@fldHideCompanyFax", SqlDbType.VarChar).Value = drRow(FieldNamefldHideCompanyFax)
                    .Add("@fldHideCompanyEmail", SqlDbType.VarChar).Value = drRow(FieldNamefldHideCompanyEmail)
                    .Add("@fldHideCompanyWeb", SqlDbType.VarChar).Value = drRow(FieldNamefldHideCompanyWeb)
                    .Add("@fldHideCompanyABN", SqlDbType.VarChar).Value = drRow(FieldNamefldHideCompanyABN)
                    .Add("@fldHideCompanyContact1", SqlDbType.VarChar).Value = drRow(FieldNamefldHideCompanyContact1)
                    .Add("@fldHideCompanyContact2", SqlDbType.VarChar).Value = drRow(FieldNamefldHideCompanyContact2)
                    ' The row's Boolean value is sent as a Bit, 1 for True and 0 for False.
                    .Add("@fldHideCompanyActive", SqlDbType.Bit).Value = drRow(FieldNamefldHideCompanyActive)
                    ' The weight tiers run from 1 to 10 as Money values. Tiers 1 and 10 carry only
                    ' a minimum and a price, while tiers 2 to 9 each carry a minimum, a maximum
                    ' and a price. This list must stay in step with the SET clause above, since a
                    ' placeholder with no matching parameter makes the command fail.
                    .Add("@fldHideCompanyWeight1Min", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight1Min)
                    .Add("@fldHideCompanyWeight1Price", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight1Price)
                    .Add("@fldHideCompanyWeight2Min", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight2Min)
                    .Add("@fldHideCompanyWeight2Max", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight2Max)
                    .Add("@fldHideCompanyWeight2Price", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight2Price)
                    .Add("@fldHideCompanyWeight3Min", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight3Min)
                    .Add("@fldHideCompanyWeight3Max", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight3Max)
                    .Add("@fldHideCompanyWeight3Price", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight3Price)
                    .Add("@fldHideCompanyWeight4Min", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight4Min)
                    .Add("@fldHideCompanyWeight4Max", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight4Max)
                    .Add("@fldHideCompanyWeight4Price", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight4Price)
                    .Add("@fldHideCompanyWeight5Min", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight5Min)
                    .Add("@fldHideCompanyWeight5Max", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight5Max)
                    .Add("@fldHideCompanyWeight5Price", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight5Price)
                    .Add("@fldHideCompanyWeight6Min", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight6Min)
                    .Add("@fldHideCompanyWeight6Max", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight6Max)
                    .Add("@fldHideCompanyWeight6Price", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight6Price)
                    .Add("@fldHideCompanyWeight7Min", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight7Min)
                    .Add("@fldHideCompanyWeight7Max", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight7Max)
                    .Add("@fldHideCompanyWeight7Price", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight7Price)
                    .Add("@fldHideCompanyWeight8Min", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight8Min)
                    .Add("@fldHideCompanyWeight8Max", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight8Max)
                    .Add("@fldHideCompanyWeight8Price", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight8Price)
                    .Add("@fldHideCompanyWeight9Min", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight9Min)
                    .Add("@fldHideCompanyWeight9Max", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight9Max)
                    .Add("@fldHideCompanyWeight9Price", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight9Price)
                    .Add("@fldHideCompanyWeight10Min", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight10Min)
                    ' Last parameter; it matches the final SET column, the one written without a
                    ' trailing comma.
                    .Add("@fldHideCompanyWeight10Price", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight10Price)
                End With
                ' Execute the query.
                scmdCommand.ExecuteNonQuery()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' Rethrown as is so that a thread abort is not turned into an ApplicationException by
            ' the general catch below.
            Throw

        Catch ex As Exception
            ' Any other error, whether from SQL Server, a closed connection or a missing drRow
            ' column, is rewrapped with the method and table name in front of the original
            ' message. The original exception is kept as InnerException so its stack trace
            ' survives.
            Throw New System.ApplicationException("clsDbHideCompany.Update: Error updating record in table ""HideCompany"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Updates and existing record in the "HideCompany" table.
    ''' </summary>
    ''' <param name="scConnection">Connection to use for the update.</param>
    ''' <param name="lngfldHideCompanyID">ID of the row to update.</param>
    ''' <param name="aspParams">
    ''' Parameter names are of the form ParameterName = ParameterValue,
    ''' where ParameterName is the name of the column to be updated, and
    ''' ParameterValue is the value to set. ParameterName must match a
    ''' column defined in the current record of drRow, and ParameterValue
    ''' must be of the correct type.  You can also supply parameters not
    ''' present in drRow.
    ''' </param>
    ''' <remarks>Auto-generated. Any changes to this procedure will be overwritten by the code generator.</remarks>
    Friend Shared Sub Update( _
            ByVal scConnection As SqlClient.SqlConnection, _
            ByVal lngfldHideCompanyID As Long, _
            ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        Dim strSQL As String
        ' Holds one "[column] = @column" fragment per supplied parameter, in the order given. If
        ' no parameters are supplied, the list stays empty and the SET clause is blank, so the
        ' server rejects the statement and the error comes back wrapped by the catch below.
        Dim aliSetArgumentList As New List(Of String)()

        Try
            ' Assemble the argument list from the supplied arguments.
            For Each sParam As SqlParameter In aspParams
                ' Each name serves twice: with its '@' it is the placeholder, and with the '@'
                ' stripped it is the column name. A name that lacks the '@' is therefore refused
                ' before any SQL is built.
                If Not sParam.ParameterName.StartsWith("@") Then
                    ' Raised inside the Try, so it reaches the caller wrapped a second time by the
                    ' general catch, with the table prefix added.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sParam.ParameterName)
                End If
                ' For a parameter named "@fldHideCompanyName" this adds "[fldHideCompanyName] =
                ' @fldHideCompanyName". TrimStart removes every leading '@', so a name such as
                ' "@@x" would give the column "[x]" but keep "@@x" as its placeholder.
                aliSetArgumentList.Add("[" & sParam.ParameterName.TrimStart("@"c) & "] = " & sParam.ParameterName)
            Next ' sParam
            ' Generate the SQL statement.
            strSQL = "UPDATE " & "[HideCompany]" & " SET " & _
                String.Join(", ", aliSetArgumentList.ToArray()) & _
                " WHERE " & "[fldHideCompanyID]" & " = @fldHideCompanyID"
            ' Set up the command object.
            Using sacmdCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                ' Same 30 second limit as the full-row overload.
                sacmdCommand.CommandTimeout = 30
                ' Specify command parameters.
                sacmdCommand.Parameters.Add("@fldHideCompanyID", SqlDbType.BigInt).Value = lngfldHideCompanyID
                ' The caller's own SqlParameter objects join this command's collection, so none of
                ' them may already belong to another command. A caller parameter named
                ' "@fldHideCompanyID" would clash with the key parameter added just above and
                ' would also put the key column into the SET list.
                sacmdCommand.Parameters.AddRange(aspParams)
                ' Execute the query.
                sacmdCommand.ExecuteNonQuery()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' Same reasoning as in the full-row overload: a thread abort passes through unwrapped.
            Throw

        Catch ex As Exception
            ' Uses the same message prefix as the full-row overload, so callers cannot tell from
            ' the text which overload failed; the InnerException carries the specific cause.
            Throw New System.ApplicationException("clsDbHideCompany.Update: Error updating record in table ""HideCompany"": " & ex.Message, ex)

        End Try

    End Sub

#End Region ' Update

End Class
