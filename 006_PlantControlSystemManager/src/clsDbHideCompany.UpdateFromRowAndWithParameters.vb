' Writes changes to rows of the HideCompany table through SQL Server, in one of two ways. The
' first Update writes every column it lists from a row object. The second Update writes only the
' columns the caller names through SqlParameter objects. Both match the row on fldHideCompanyID,
' open their own connection from modGlobals.Connection.PcsConnectionString for each call, and run
' one statement. Both rethrow a ThreadAbortException unchanged and wrap any other failure in an
' ApplicationException that keeps the original as its inner exception.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbHideCompany



    ''' <summary>
    ''' Updates values within record in table "HideCompany".
    ''' </summary>
    ''' <param name="drRow">A <see cref="clsDbHideCompany.clsDrHideCompany" /> instance that contains the data to update.</param>
    ''' <exception cref="ApplicationException">Occurs if the record could not be updated.</exception>
    Friend Shared Sub Update(drRow As clsDbHideCompany.clsDrHideCompany)
        ' Any failure inside this block is wrapped once at the end, whether it comes from opening
        ' the connection, reading a field from drRow or running the statement.
        Try
            ' The SET list writes Min and Price for weight tiers 1 and 10 but no Max. Tiers 2
            ' through 9 get Min, Max and Price. A column that is not named here keeps its stored
            ' value.
            Const strSQL As String = 
            "UPDATE [HideCompany] SET [fldHideCompanyCode] = @fldHideCompanyCode, [fldHideCompanyName] = @fldHideCompanyName, [fldHideCompanyAddress] = @fldHideCompanyAddress, [fldHideCompanyCity] = @fldHideCompanyCity, [fldHideCompanyState] = @fldHideCompanyState, [fldHideCompanyPostcode] = @fldHideCompanyPostcode, [fldHideCompanyTel] = @fldHideCompanyTel, [fldHideCompanyFax] = @fldHideCompanyFax, [fldHideCompanyEmail] = @fldHideCompanyEmail, [fldHideCompanyWeb] = @fldHideCompanyWeb, [fldHideCompanyABN] = @fldHideCompanyABN, [fldHideCompanyContact1] = @fldHideCompanyContact1, [fldHideCompanyContact2] = @fldHideCompanyContact2, [fldHideCompanyActive] = @fldHideCompanyActive, [fldHideCompanyWeight1Min] = @fldHideCompanyWeight1Min, [fldHideCompanyWeight1Price] = @fldHideCompanyWeight1Price, [fldHideCompanyWeight2Min] = @fldHideCompanyWeight2Min, [fldHideCompanyWeight2Max] = @fldHideCompanyWeight2Max, [fldHideCompanyWeight2Price] = @fldHideCompanyWeight2Price, [fldHideCompanyWeight3Min] = @fldHideCompanyWeight3Min, [fldHideCompanyWeight3Max] = @fldHideCompanyWeight3Max, [fldHideCompanyWeight3Price] = @fldHideCompanyWeight3Price, [fldHideCompanyWeight4Min] = @fldHideCompanyWeight4Min, [fldHideCompanyWeight4Max] = @fldHideCompanyWeight4Max, [fldHideCompanyWeight4Price] = @fldHideCompanyWeight4Price, [fldHideCompanyWeight5Min] = @fldHideCompanyWeight5Min, [fldHideCompanyWeight5Max] = @fldHideCompanyWeight5Max, [fldHideCompanyWeight5Price] = @fldHideCompanyWeight5Price, [fldHideCompanyWeight6Min] = @fldHideCompanyWeight6Min, [fldHideCompanyWeight6Max] = @fldHideCompanyWeight6Max, [fldHideCompanyWeight6Price] = @fldHideCompanyWeight6Price, [fldHideCompanyWeight7Min] = @fldHideCompanyWeight7Min, [fldHideCompanyWeight7Max] = @fldHideCompanyWeight7Max, [fldHideCompanyWeight7Price] = @fldHideCompanyWeight7Price, [fldHideCompanyWeight8Min] = @fldHideCompanyWeight8Min, [fldHideCompanyWeight8Max] = @fldHideCompanyWeight8Max, [fldHideCompanyWeight8Price] = @fldHideCompanyWeight8Price, [fldHideCompanyWeight9Min] = @fldHideCompanyWeight9Min, [fldHideCompanyWeight9Max] = @fldHideCompanyWeight9Max, [fldHideCompanyWeight9Price] = @fldHideCompanyWeight9Price, [fldHideCompanyWeight10Min] = @fldHideCompanyWeight10Min, [fldHideCompanyWeight10Price] = @fldHideCompanyWeight10Price WHERE [fldHideCompanyID] = @fldHideCompanyID"
            ' The connection is opened per call and disposed at the end of the Using, so no
            ' connection is shared between callers.
            Using sqlConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                sqlConnection.Open()
                Using sqlCommand As New SqlClient.SqlCommand(strSQL, sqlConnection)
                    ' The timeout is in seconds. A statement that runs longer raises a
                    ' SqlException, which the catch below wraps.
                    sqlCommand.CommandTimeout = 30
                    ' SqlClient binds parameters by name, so the order they are added in need not
                    ' match the order of the placeholders in strSQL. Every placeholder must still
                    ' get a parameter with the same name, or the server reports an undeclared
                    ' variable.
                    sqlCommand.Parameters.Add("@fldHideCompanyID", SqlDbType.BigInt).Value = drRow(FieldNamefldHideCompanyID)
                    ' The text fields are all sent as VarChar with no size set. SqlClient then
                    ' infers the size from the value assigned.
                    sqlCommand.Parameters.Add("@fldHideCompanyCode", SqlDbType.VarChar).Value = drRow(FieldNamefldHideCompanyCode)
                    sqlCommand.Parameters.Add("@fldHideCompanyName", SqlDbType.VarChar).Value = drRow(FieldNamefldHideCompanyName)
                    sqlCommand.Parameters.Add("@fldHideCompanyAddress", SqlDbType.VarChar).Value = drRow(FieldNamefldHideCompanyAddress)
                    sqlCommand.Parameters.Add("@fldHideCompanyCity", SqlDbType.VarChar).Value = drRow(FieldNamefldHideCompanyCity)
                    sqlCommand.Parameters.Add("@fldHideCompanyState", SqlDbType.VarChar).Value = drRow(FieldNamefldHideCompanyState)
                    sqlCommand.Parameters.Add("@fldHideCompanyPostcode", SqlDbType.VarChar).Value = drRow(FieldNamefldHideCompanyPostcode)
                    sqlCommand.Parameters.Add("@fldHideCompanyTel", SqlDbType.VarChar).Value = drRow(FieldNamefldHideCompanyTel)
                    sqlCommand.Parameters.Add("@fldHideCompanyFax", SqlDbType.VarChar).Value = drRow(FieldNamefldHideCompanyFax)
                    sqlCommand.Parameters.Add("@fldHideCompanyEmail", SqlDbType.VarChar).Value = drRow(FieldNamefldHideCompanyEmail)
                    sqlCommand.Parameters.Add("@fldHideCompanyWeb", SqlDbType.VarChar).Value = drRow(FieldNamefldHideCompanyWeb)
                    sqlCommand.Parameters.Add("@fldHideCompanyABN", SqlDbType.VarChar).Value = drRow(FieldNamefldHideCompanyABN)
                    sqlCommand.Parameters.Add("@fldHideCompanyContact1", SqlDbType.VarChar).Value = drRow(FieldNamefldHideCompanyContact1)
                    sqlCommand.Parameters.Add("@fldHideCompanyContact2", SqlDbType.VarChar).Value = drRow(FieldNamefldHideCompanyContact2)
                    ' The active flag goes to a Bit column, so the row value must convert to a
                    ' Boolean or a 0/1 number.
                    sqlCommand.Parameters.Add("@fldHideCompanyActive", SqlDbType.Bit).Value = drRow(FieldNamefldHideCompanyActive)
                    ' All weight bounds and prices are sent as Money, so each row value must
                    ' convert to a decimal.
                    sqlCommand.Parameters.Add("@fldHideCompanyWeight1Min", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight1Min)
                    sqlCommand.Parameters.Add("@fldHideCompanyWeight1Price", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight1Price)
                    sqlCommand.Parameters.Add("@fldHideCompanyWeight2Min", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight2Min)
                    sqlCommand.Parameters.Add("@fldHideCompanyWeight2Max", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight2Max)
                    sqlCommand.Parameters.Add("@fldHideCompanyWeight2Price", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight2Price)
                    sqlCommand.Parameters.Add("@fldHideCompanyWeight3Min", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight3Min)
                    sqlCommand.Parameters.Add("@fldHideCompanyWeight3Max", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight3Max)
                    sqlCommand.Parameters.Add("@fldHideCompanyWeight3Price", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight3Price)
                    sqlCommand.Parameters.Add("@fldHideCompanyWeight4Min", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight4Min)
                    sqlCommand.Parameters.Add("@fldHideCompanyWeight4Max", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight4Max)
                    sqlCommand.Parameters.Add("@fldHideCompanyWeight4Price", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight4Price)
                    sqlCommand.Parameters.Add("@fldHideCompanyWeight5Min", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight5Min)
                    sqlCommand.Parameters.Add("@fldHideCompanyWeight5Max", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight5Max)
                    sqlCommand.Parameters.Add("@fldHideCompanyWeight5Price", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight5Price)
                    sqlCommand.Parameters.Add("@fldHideCompanyWeight6Min", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight6Min)
                    sqlCommand.Parameters.Add("@fldHideCompanyWeight6Max", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight6Max)
                    sqlCommand.Parameters.Add("@fldHideCompanyWeight6Price", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight6Price)
                    sqlCommand.Parameters.Add("@fldHideCompanyWeight7Min", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight7Min)
                    sqlCommand.Parameters.Add("@fldHideCompanyWeight7Max", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight7Max)
                    sqlCommand.Parameters.Add("@fldHideCompanyWeight7Price", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight7Price)
                    sqlCommand.Parameters.Add("@fldHideCompanyWeight8Min", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight8Min)
                    sqlCommand.Parameters.Add("@fldHideCompanyWeight8Max", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight8Max)
                    sqlCommand.Parameters.Add("@fldHideCompanyWeight8Price", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight8Price)
                    sqlCommand.Parameters.Add("@fldHideCompanyWeight9Min", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight9Min)
                    sqlCommand.Parameters.Add("@fldHideCompanyWeight9Max", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight9Max)
                    sqlCommand.Parameters.Add("@fldHideCompanyWeight9Price", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight9Price)
                    sqlCommand.Parameters.Add("@fldHideCompanyWeight10Min", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight10Min)
                    sqlCommand.Parameters.Add("@fldHideCompanyWeight10Price", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight10Price)
                    ' The count of affected rows is discarded. An ID that matches no row completes
                    ' without any error, and nothing is changed.
                    sqlCommand.ExecuteNonQuery()
                End Using
                ' Closing here releases the connection when things go well. If an exception is
                ' thrown, the Using disposal closes it instead.
                sqlConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            ' A ThreadAbortException is rethrown as it is, so an aborting thread is not disguised
            ' as an update error.
            Throw
        Catch ex As Exception
            ' The message starts with the method and table name and then the original text. The
            ' original exception is kept as the inner exception for diagnostics.
            Throw New ApplicationException("clsDbHideCompany.Update: Error updating record in table ""HideCompany"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Updates selected values within record in table "HideCompany".
    ''' </summary>
    ''' <param name="lngfldHideCompanyID">Column "fldHideCompanyID" in table "HideCompany".</param>
    ''' <param name="aspParams">Parameters to use for update.</param>
    ''' <remarks>Values of NULL can be passed.</remarks>
    Friend Shared Sub Update(lngfldHideCompanyID As Int64, ParamArray aspParams() As SqlParameter)
        ' Holds one fragment of the form "[column] = @column" per supplied parameter. These
        ' fragments become the SET clause.
        Dim lstSQLParts As New List(Of String)
        ' A validation failure thrown inside this Try is caught by the general handler below. The
        ' caller then receives an ApplicationException wrapping another ApplicationException.
        Try
            ' Validate the parameters and build SQL column update parts
            For Each sqlParam As SqlParameter In aspParams
                ' The column name is taken from the parameter name, so each name must start with
                ' "@" and match a HideCompany column after the "@" is removed.
                If Not sqlParam.ParameterName.StartsWith("@") Then _
                Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)
                ' For example, parameters named "@fldHideCompanyName" and "@fldHideCompanyActive"
                ' give the fragments "[fldHideCompanyName] = @fldHideCompanyName" and
                ' "[fldHideCompanyActive] = @fldHideCompanyActive". TrimStart removes every
                ' leading "@", not just the first one.
                lstSQLParts.Add("[" & sqlParam.ParameterName.TrimStart("@"c) &
                "] = " & sqlParam.ParameterName)
            Next

            ' The fragments are joined with commas in the order the parameters were passed. If no
            ' parameters are passed, the text becomes "SET  WHERE", which the server rejects as
            ' invalid, and that error reaches the caller wrapped.
            Dim strSQL As String = "UPDATE [HideCompany] SET " & String.Join(", ", lstSQLParts.ToArray()) &
            " WHERE [fldHideCompanyID] = @fldHideCompanyID"

            ' As in the full-row Update, each call opens its own connection and closes it when
            ' done.
            Using sqlConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                sqlConnection.Open()
                Using sqlCommand As New SqlClient.SqlCommand(strSQL, sqlConnection)
                    sqlCommand.CommandTimeout = 30
                    ' The key parameter is added here, not taken from aspParams, so callers only
                    ' supply the columns to change. The ID is sent as BigInt to match the Int64
                    ' argument.
                    sqlCommand.Parameters.Add("@fldHideCompanyID", SqlDbType.BigInt).Value = lngfldHideCompanyID
                    ' The caller's parameters are added as they are, with their own types, sizes
                    ' and values. A value of DBNull.Value writes NULL to that column.
                    sqlCommand.Parameters.AddRange(aspParams)
                    ' As in the other overload, the row count is ignored. An unknown ID leaves the
                    ' table unchanged and raises no error.
                    sqlCommand.ExecuteNonQuery()
                End Using
                ' This is the normal close of the connection. The Using disposal also covers the
                ' case where an exception is thrown.
                sqlConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            ' A thread abort passes through unwrapped, the same as in the full-row Update.
            Throw
        Catch ex As Exception
            ' The message has the same prefix as the other overload, so errors from either
            ' overload look alike to callers.
            Throw New ApplicationException("clsDbHideCompany.Update: Error updating record in table ""HideCompany"": " & ex.Message, ex)
        End Try
    End Sub

End Class
