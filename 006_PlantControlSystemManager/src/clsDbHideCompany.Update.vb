Imports System.Data.SqlClient
Imports System.Threading

Partial Friend NotInheritable Class clsDbHideCompany

    ''' <summary>
    ''' Overwrites every listed column of one HideCompany row, matched by its ID. The caller must
    ''' pass the full current record, because any optional argument left as Nothing sets its column
    ''' to NULL rather than keeping the stored value.
    ''' </summary>
    Friend Shared Sub Update( _
                            ByVal lngfldHideCompanyID As Long, _
                            ByVal strfldHideCompanyCode As String, _
                            ByVal strfldHideCompanyName As String, _
                            ByVal strfldHideCompanyAddress As String, _
                            ByVal strfldHideCompanyCity As String, _
                            ByVal strfldHideCompanyState As String, _
                            ByVal strfldHideCompanyPostcode As String, _
                            ByVal strfldHideCompanyTel As String, _
                            ByVal strfldHideCompanyFax As String, _
                            ByVal strfldHideCompanyEmail As String, _
                            ByVal strfldHideCompanyWeb As String, _
                            ByVal strfldHideCompanyABN As String, _
                            ByVal strfldHideCompanyContact1 As String, _
                            ByVal strfldHideCompanyContact2 As String, _
                            ByVal blnfldHideCompanyActive As Boolean, _
                            ByVal decfldHideCompanyWeight1Min As Decimal?, _
                            ByVal decfldHideCompanyWeight1Price As Decimal?, _
                            ByVal decfldHideCompanyWeight2Min As Decimal?, _
                            ByVal decfldHideCompanyWeight2Max As Decimal?, _
                            ByVal decfldHideCompanyWeight2Price As Decimal?, _
                            ByVal decfldHideCompanyWeight3Min As Decimal?, _
                            ByVal decfldHideCompanyWeight3Max As Decimal?, _
                            ByVal decfldHideCompanyWeight3Price As Decimal?, _
                            ByVal decfldHideCompanyWeight4Min As Decimal?, _
                            ByVal decfldHideCompanyWeight4Max As Decimal?, _
                            ByVal decfldHideCompanyWeight4Price As Decimal?, _
                            ByVal decfldHideCompanyWeight5Min As Decimal?, _
                            ByVal decfldHideCompanyWeight5Max As Decimal?, _
                            ByVal decfldHideCompanyWeight5Price As Decimal?, _
                            ByVal decfldHideCompanyWeight6Min As Decimal?, _
                            ByVal decfldHideCompanyWeight6Max As Decimal?, _
                            ByVal decfldHideCompanyWeight6Price As Decimal?, _
                            ByVal decfldHideCompanyWeight7Min As Decimal?, _
                            ByVal decfldHideCompanyWeight7Max As Decimal?, _
                            ByVal decfldHideCompanyWeight7Price As Decimal?, _
                            ByVal decfldHideCompanyWeight8Min As Decimal?, _
                            ByVal decfldHideCompanyWeight8Max As Decimal?, _
                            ByVal decfldHideCompanyWeight8Price As Decimal?, _
                            ByVal decfldHideCompanyWeight9Min As Decimal?, _
                            ByVal decfldHideCompanyWeight9Max As Decimal?, _
                            ByVal decfldHideCompanyWeight9Price As Decimal?, _
                            ByVal decfldHideCompanyWeight10Min As Decimal?, _
                            ByVal decfldHideCompanyWeight10Price As Decimal?)

        ' Everything from opening the connection to running the statement sits inside this Try. A
        ' failure at any step, whether connecting, adding a parameter or executing, therefore
        ' leaves by the two Catch blocks below, and the Sub returns nothing that could hold a
        ' partial result.
        Try

            ' The statement text is fixed and holds no caller data. Every value reaches the server
            ' only through the parameters below, so a company name such as O'Brien is stored as
            ' that text and cannot end a string literal or change the statement.
            Dim strSQL As String
            ' Each @name here must match a parameter added below, and each parameter must match
            ' one here. SqlClient binds them by name, so their order does not matter. Bands 1 and
            ' 10 have only a minimum and a price, with no Max column, while bands 2 to 9 each have
            ' a minimum, a maximum and a price.
            strSQL = "UPDATE [HideCompany] SET " _
                & "[fldHideCompanyCode] = @fldHideCompanyCode, " _
                & "[fldHideCompanyName] = @fldHideCompanyName, " _
                & "[fldHideCompanyAddress] = @fldHideCompanyAddress, " _
                & "[fldHideCompanyCity] = @fldHideCompanyCity, " _
                & "[fldHideCompanyState] = @fldHideCompanyState, " _
                & "[fldHideCompanyPostcode] = @fldHideCompanyPostcode, " _
                & "[fldHideCompanyTel] = @fldHideCompanyTel, " _
                & "[fldHideCompanyFax] = @fldHideCompanyFax, " _
                & "[fldHideCompanyEmail] = @fldHideCompanyEmail, " _
                & "[fldHideCompanyWeb] = @fldHideCompanyWeb, " _
                & "[fldHideCompanyABN] = @fldHideCompanyABN, " _
                & "[fldHideCompanyContact1] = @fldHideCompanyContact1, " _
                & "[fldHideCompanyContact2] = @fldHideCompanyContact2, " _
                & "[fldHideCompanyActive] = @fldHideCompanyActive, " _
                & "[fldHideCompanyWeight1Min] = @fldHideCompanyWeight1Min, " _
                & "[fldHideCompanyWeight1Price] = @fldHideCompanyWeight1Price, " _
                & "[fldHideCompanyWeight2Min] = @fldHideCompanyWeight2Min, " _
                & "[fldHideCompanyWeight2Max] = @fldHideCompanyWeight2Max, " _
                & "[fldHideCompanyWeight2Price] = @fldHideCompanyWeight2Price, " _
                & "[fldHideCompanyWeight3Min] = @fldHideCompanyWeight3Min, " _
                & "[fldHideCompanyWeight3Max] = @fldHideCompanyWeight3Max, " _
                & "[fldHideCompanyWeight3Price] = @fldHideCompanyWeight3Price, " _
                & "[fldHideCompanyWeight4Min] = @fldHideCompanyWeight4Min, " _
                & "[fldHideCompanyWeight4Max] = @fldHideCompanyWeight4Max, " _
                & "[fldHideCompanyWeight4Price] = @fldHideCompanyWeight4Price, " _
                & "[fldHideCompanyWeight5Min] = @fldHideCompanyWeight5Min, " _
                & "[fldHideCompanyWeight5Max] = @fldHideCompanyWeight5Max, " _
                & "[fldHideCompanyWeight5Price] = @fldHideCompanyWeight5Price, " _
                & "[fldHideCompanyWeight6Min] = @fldHideCompanyWeight6Min, " _
                & "[fldHideCompanyWeight6Max] = @fldHideCompanyWeight6Max, " _
                & "[fldHideCompanyWeight6Price] = @fldHideCompanyWeight6Price, " _
                & "[fldHideCompanyWeight7Min] = @fldHideCompanyWeight7Min, " _
                & "[fldHideCompanyWeight7Max] = @fldHideCompanyWeight7Max, " _
                & "[fldHideCompanyWeight7Price] = @fldHideCompanyWeight7Price, " _
                & "[fldHideCompanyWeight8Min] = @fldHideCompanyWeight8Min, " _
                & "[fldHideCompanyWeight8Max] = @fldHideCompanyWeight8Max, " _
                & "[fldHideCompanyWeight8Price] = @fldHideCompanyWeight8Price, " _
                & "[fldHideCompanyWeight9Min] = @fldHideCompanyWeight9Min, " _
                & "[fldHideCompanyWeight9Max] = @fldHideCompanyWeight9Max, " _
                & "[fldHideCompanyWeight9Price] = @fldHideCompanyWeight9Price, " _
                & "[fldHideCompanyWeight10Min] = @fldHideCompanyWeight10Min, " _
                & "[fldHideCompanyWeight10Price] = @fldHideCompanyWeight10Price " _
                & "WHERE [fldHideCompanyID] = @fldHideCompanyID"

            ' The Using blocks dispose the command and connection on every exit path, including
            ' when a SqlException is thrown and then wrapped below.
            Using sqlConnection As New SqlConnection(Connection.PcsConnectionString)
                ' Open runs before the command is built, so if the server cannot be reached or the
                ' connection string is rejected, no parameter work is done and the error goes
                ' straight to the Catch. If the connection string leaves pooling on, End Using
                ' hands this connection back to the pool rather than closing the network link.
                sqlConnection.Open()
                ' No transaction is attached to the command, so under the server's default
                ' autocommit mode the UPDATE is committed as soon as ExecuteNonQuery returns. A
                ' caller cannot roll it back through this method.
                Using sqlCommand As New SqlCommand(strSQL, sqlConnection)
                    ' The timeout is in seconds. If it runs out, a SqlException is raised, and the
                    ' Catch below reports it as an ApplicationException.
                    sqlCommand.CommandTimeout = 30
                    ' A row is found only by ID. If no row has this ID, nothing is updated and no
                    ' error is raised, because the row count from ExecuteNonQuery is not checked.
                    sqlCommand.Parameters.Add("@fldHideCompanyID", SqlDbType.BigInt).Value = lngfldHideCompanyID
                    ' Code and name are passed without a Nothing check, so both must be set.
                    ' SqlClient treats a parameter whose Value is Nothing as not supplied, and the
                    ' UPDATE then fails.
                    sqlCommand.Parameters.Add("@fldHideCompanyCode", SqlDbType.VarChar).Value = strfldHideCompanyCode
                    ' If the code or name is longer than its column allows, the server rejects the
                    ' whole statement with a truncation error under its default settings. The
                    ' Catch reports that as an ApplicationException, and no column of the row
                    ' changes.
                    sqlCommand.Parameters.Add("@fldHideCompanyName", SqlDbType.VarChar).Value = strfldHideCompanyName
                    ' Only Nothing becomes DBNull. An empty string is stored as an empty string,
                    ' not NULL, so "" and Nothing leave different values in the column. The same
                    ' applies to every optional text field below.
                    If strfldHideCompanyAddress Is Nothing Then
                        ' The NULL branch keeps SqlDbType.VarChar, so the server receives a typed
                        ' NULL. The type given to Add, not the value, decides how the parameter is
                        ' declared.
                        sqlCommand.Parameters.Add("@fldHideCompanyAddress", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        ' VarChar without a size takes its length from the value. The text is sent
                        ' as non-Unicode, so characters the column's code page cannot hold are not
                        ' kept.
                        sqlCommand.Parameters.Add("@fldHideCompanyAddress", SqlDbType.VarChar).Value = strfldHideCompanyAddress
                    End If
                    ' City, like the other text fields, is not trimmed or changed in case here, so
                    ' a value with leading or trailing spaces is written with those spaces.
                    If strfldHideCompanyCity Is Nothing Then
                        sqlCommand.Parameters.Add("@fldHideCompanyCity", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldHideCompanyCity", SqlDbType.VarChar).Value = strfldHideCompanyCity
                    End If
                    ' State is free text, and nothing here compares it with a list of allowed
                    ' values, so any string the column can hold is accepted.
                    If strfldHideCompanyState Is Nothing Then
                        sqlCommand.Parameters.Add("@fldHideCompanyState", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldHideCompanyState", SqlDbType.VarChar).Value = strfldHideCompanyState
                    End If
                    ' Postcode is sent as text, not as a number, so leading zeros are kept. For
                    ' example, "0800" is stored as "0800", not as 800.
                    If strfldHideCompanyPostcode Is Nothing Then
                        sqlCommand.Parameters.Add("@fldHideCompanyPostcode", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldHideCompanyPostcode", SqlDbType.VarChar).Value = strfldHideCompanyPostcode
                    End If
                    ' Tel, and Fax below, are text too, so spaces, brackets and a leading plus
                    ' sign are stored exactly as passed.
                    If strfldHideCompanyTel Is Nothing Then
                        sqlCommand.Parameters.Add("@fldHideCompanyTel", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldHideCompanyTel", SqlDbType.VarChar).Value = strfldHideCompanyTel
                    End If
                    If strfldHideCompanyFax Is Nothing Then
                        sqlCommand.Parameters.Add("@fldHideCompanyFax", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldHideCompanyFax", SqlDbType.VarChar).Value = strfldHideCompanyFax
                    End If
                    ' Email gets no format check here, so a value without an at sign is written
                    ' the same way as any other string.
                    If strfldHideCompanyEmail Is Nothing Then
                        sqlCommand.Parameters.Add("@fldHideCompanyEmail", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldHideCompanyEmail", SqlDbType.VarChar).Value = strfldHideCompanyEmail
                    End If
                    ' Web is written exactly as passed, and nothing adds or removes a scheme
                    ' prefix.
                    If strfldHideCompanyWeb Is Nothing Then
                        sqlCommand.Parameters.Add("@fldHideCompanyWeb", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldHideCompanyWeb", SqlDbType.VarChar).Value = strfldHideCompanyWeb
                    End If
                    ' ABN is stored as the text given, and no digit count or checksum test runs
                    ' here.
                    If strfldHideCompanyABN Is Nothing Then
                        sqlCommand.Parameters.Add("@fldHideCompanyABN", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldHideCompanyABN", SqlDbType.VarChar).Value = strfldHideCompanyABN
                    End If
                    ' Contact1 and Contact2 are set separately, so a row can end up with Contact2
                    ' filled while Contact1 is NULL.
                    If strfldHideCompanyContact1 Is Nothing Then
                        sqlCommand.Parameters.Add("@fldHideCompanyContact1", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldHideCompanyContact1", SqlDbType.VarChar).Value = strfldHideCompanyContact1
                    End If
                    If strfldHideCompanyContact2 Is Nothing Then
                        sqlCommand.Parameters.Add("@fldHideCompanyContact2", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldHideCompanyContact2", SqlDbType.VarChar).Value = strfldHideCompanyContact2
                    End If
                    ' Active is a plain Boolean, so this bit column is always written and never
                    ' set to NULL.
                    sqlCommand.Parameters.Add("@fldHideCompanyActive", SqlDbType.Bit).Value = blnfldHideCompanyActive

                    ' The explicit Nothing test is needed because an empty Decimal? boxes to
                    ' Nothing. SqlClient would treat that as a missing parameter instead of NULL.
                    ' A Decimal? that has a value boxes to its Decimal.
                    If decfldHideCompanyWeight1Min Is Nothing Then
                        ' This NULL branch keeps SqlDbType.Money, the same as the value branch, so
                        ' the server sees a typed NULL money value for the column.
                        sqlCommand.Parameters.Add("@fldHideCompanyWeight1Min", SqlDbType.Money).Value = DBNull.Value
                    Else
                        ' Money holds four decimal places within about plus or minus 922 trillion.
                        ' For example, 12.5 is stored as 12.5000. A value outside that range
                        ' fails, and the failure is reported as an ApplicationException.
                        sqlCommand.Parameters.Add("@fldHideCompanyWeight1Min", SqlDbType.Money).Value = decfldHideCompanyWeight1Min
                    End If

                    ' Each band's price is set apart from its limits, so a band can be stored with
                    ' a price but a NULL minimum, or the reverse. Nothing here requires a band to
                    ' be complete.
                    If decfldHideCompanyWeight1Price Is Nothing Then
                        sqlCommand.Parameters.Add("@fldHideCompanyWeight1Price", SqlDbType.Money).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldHideCompanyWeight1Price", SqlDbType.Money).Value = decfldHideCompanyWeight1Price
                    End If

                    ' Band 2 is the first band with a maximum. No check here compares Min with
                    ' Max, so Min 50 with Max 40 would be stored as given.
                    If decfldHideCompanyWeight2Min Is Nothing Then
                        sqlCommand.Parameters.Add("@fldHideCompanyWeight2Min", SqlDbType.Money).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldHideCompanyWeight2Min", SqlDbType.Money).Value = decfldHideCompanyWeight2Min
                    End If

                    ' Bands are not checked against each other either. Band 2 with Max 100 and
                    ' band 3 with Min 90 overlap by 10, and both are written unchanged.
                    If decfldHideCompanyWeight2Max Is Nothing Then
                        sqlCommand.Parameters.Add("@fldHideCompanyWeight2Max", SqlDbType.Money).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldHideCompanyWeight2Max", SqlDbType.Money).Value = decfldHideCompanyWeight2Max
                    End If

                    If decfldHideCompanyWeight2Price Is Nothing Then
                        sqlCommand.Parameters.Add("@fldHideCompanyWeight2Price", SqlDbType.Money).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldHideCompanyWeight2Price", SqlDbType.Money).Value = decfldHideCompanyWeight2Price
                    End If

                    ' Bands 3 to 9 repeat band 2's Min, Max and Price pattern, each value nullable
                    ' on its own. Renaming or adding a column means changing the SET list above,
                    ' the parameter name here and the Sub's argument together.
                    If decfldHideCompanyWeight3Min Is Nothing Then
                        sqlCommand.Parameters.Add("@fldHideCompanyWeight3Min", SqlDbType.Money).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldHideCompanyWeight3Min", SqlDbType.Money).Value = decfldHideCompanyWeight3Min
                    End If

                    If decfldHideCompanyWeight3Max Is Nothing Then
                        sqlCommand.Parameters.Add("@fldHideCompanyWeight3Max", SqlDbType.Money).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldHideCompanyWeight3Max", SqlDbType.Money).Value = decfldHideCompanyWeight3Max
                    End If

                    If decfldHideCompanyWeight3Price Is Nothing Then
                        sqlCommand.Parameters.Add("@fldHideCompanyWeight3Price", SqlDbType.Money).Value = DBNull.Value
                    Else
                        ' Money accepts negative values, and nothing here rejects one, so a price
                        ' of -5 is stored as -5.0000.
                        sqlCommand.Parameters.Add("@fldHideCompanyWeight3Price", SqlDbType.Money).Value = decfldHideCompanyWeight3Price
                    End If

                    ' Zero and Nothing give different results. Passing 0 stores 0.0000, while
                    ' Nothing stores NULL, so the table can tell a limit that was never set from a
                    ' limit of zero.
                    If decfldHideCompanyWeight4Min Is Nothing Then
                        sqlCommand.Parameters.Add("@fldHideCompanyWeight4Min", SqlDbType.Money).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldHideCompanyWeight4Min", SqlDbType.Money).Value = decfldHideCompanyWeight4Min
                    End If

                    If decfldHideCompanyWeight4Max Is Nothing Then
                        sqlCommand.Parameters.Add("@fldHideCompanyWeight4Max", SqlDbType.Money).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldHideCompanyWeight4Max", SqlDbType.Money).Value = decfldHideCompanyWeight4Max
                    End If

                    If decfldHideCompanyWeight4Price Is Nothing Then
                        sqlCommand.Parameters.Add("@fldHideCompanyWeight4Price", SqlDbType.Money).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldHideCompanyWeight4Price", SqlDbType.Money).Value = decfldHideCompanyWeight4Price
                    End If

                    ' The Sub's arguments are positional, and all 28 weight arguments share the
                    ' Decimal? type. A call that skips or shifts one argument moves every later
                    ' value into the wrong column with no compile or run-time error, and band 1
                    ' and band 10 have no Max slot to keep this in step.
                    If decfldHideCompanyWeight5Min Is Nothing Then
                        sqlCommand.Parameters.Add("@fldHideCompanyWeight5Min", SqlDbType.Money).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldHideCompanyWeight5Min", SqlDbType.Money).Value = decfldHideCompanyWeight5Min
                    End If

                    If decfldHideCompanyWeight5Max Is Nothing Then
                        sqlCommand.Parameters.Add("@fldHideCompanyWeight5Max", SqlDbType.Money).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldHideCompanyWeight5Max", SqlDbType.Money).Value = decfldHideCompanyWeight5Max
                    End If

                    If decfldHideCompanyWeight5Price Is Nothing Then
                        sqlCommand.Parameters.Add("@fldHideCompanyWeight5Price", SqlDbType.Money).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldHideCompanyWeight5Price", SqlDbType.Money).Value = decfldHideCompanyWeight5Price
                    End If

                    If decfldHideCompanyWeight6Min Is Nothing Then
                        sqlCommand.Parameters.Add("@fldHideCompanyWeight6Min", SqlDbType.Money).Value = DBNull.Value
                    Else
                        ' Parameters.Add returns the new SqlParameter, which is why Value can be
                        ' set on the same line as the name and type.
                        sqlCommand.Parameters.Add("@fldHideCompanyWeight6Min", SqlDbType.Money).Value = decfldHideCompanyWeight6Min
                    End If

                    If decfldHideCompanyWeight6Max Is Nothing Then
                        sqlCommand.Parameters.Add("@fldHideCompanyWeight6Max", SqlDbType.Money).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldHideCompanyWeight6Max", SqlDbType.Money).Value = decfldHideCompanyWeight6Max
                    End If

                    If decfldHideCompanyWeight6Price Is Nothing Then
                        sqlCommand.Parameters.Add("@fldHideCompanyWeight6Price", SqlDbType.Money).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldHideCompanyWeight6Price", SqlDbType.Money).Value = decfldHideCompanyWeight6Price
                    End If

                    If decfldHideCompanyWeight7Min Is Nothing Then
                        sqlCommand.Parameters.Add("@fldHideCompanyWeight7Min", SqlDbType.Money).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldHideCompanyWeight7Min", SqlDbType.Money).Value = decfldHideCompanyWeight7Min
                    End If

                    If decfldHideCompanyWeight7Max Is Nothing Then
                        sqlCommand.Parameters.Add("@fldHideCompanyWeight7Max", SqlDbType.Money).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldHideCompanyWeight7Max", SqlDbType.Money).Value = decfldHideCompanyWeight7Max
                    End If

                    If decfldHideCompanyWeight7Price Is Nothing Then
                        sqlCommand.Parameters.Add("@fldHideCompanyWeight7Price", SqlDbType.Money).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldHideCompanyWeight7Price", SqlDbType.Money).Value = decfldHideCompanyWeight7Price
                    End If

                    If decfldHideCompanyWeight8Min Is Nothing Then
                        sqlCommand.Parameters.Add("@fldHideCompanyWeight8Min", SqlDbType.Money).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldHideCompanyWeight8Min", SqlDbType.Money).Value = decfldHideCompanyWeight8Min
                    End If

                    If decfldHideCompanyWeight8Max Is Nothing Then
                        sqlCommand.Parameters.Add("@fldHideCompanyWeight8Max", SqlDbType.Money).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldHideCompanyWeight8Max", SqlDbType.Money).Value = decfldHideCompanyWeight8Max
                    End If

                    If decfldHideCompanyWeight8Price Is Nothing Then
                        sqlCommand.Parameters.Add("@fldHideCompanyWeight8Price", SqlDbType.Money).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldHideCompanyWeight8Price", SqlDbType.Money).Value = decfldHideCompanyWeight8Price
                    End If

                    If decfldHideCompanyWeight9Min Is Nothing Then
                        sqlCommand.Parameters.Add("@fldHideCompanyWeight9Min", SqlDbType.Money).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldHideCompanyWeight9Min", SqlDbType.Money).Value = decfldHideCompanyWeight9Min
                    End If

                    If decfldHideCompanyWeight9Max Is Nothing Then
                        sqlCommand.Parameters.Add("@fldHideCompanyWeight9Max", SqlDbType.Money).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldHideCompanyWeight9Max", SqlDbType.Money).Value = decfldHideCompanyWeight9Max
                    End If

                    If decfldHideCompanyWeight9Price Is Nothing Then
                        sqlCommand.Parameters.Add("@fldHideCompanyWeight9Price", SqlDbType.Money).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldHideCompanyWeight9Price", SqlDbType.Money).Value = decfldHideCompanyWeight9Price
                    End If

                    ' Band 10 has a minimum and a price but no maximum, the same as band 1.
                    If decfldHideCompanyWeight10Min Is Nothing Then
                        ' As in band 1, there is no Max parameter or column for band 10, so only
                        ' its lower limit and its price are stored in this row.
                        sqlCommand.Parameters.Add("@fldHideCompanyWeight10Min", SqlDbType.Money).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldHideCompanyWeight10Min", SqlDbType.Money).Value = decfldHideCompanyWeight10Min
                    End If

                    If decfldHideCompanyWeight10Price Is Nothing Then
                        sqlCommand.Parameters.Add("@fldHideCompanyWeight10Price", SqlDbType.Money).Value = DBNull.Value
                    Else
                        ' After this branch the command holds 43 parameters, the ID plus 42 SET
                        ' values, one for each @name in the statement. Each one must be present
                        ' before ExecuteNonQuery runs, which is why every optional field adds its
                        ' parameter in both branches.
                        sqlCommand.Parameters.Add("@fldHideCompanyWeight10Price", SqlDbType.Money).Value = decfldHideCompanyWeight10Price
                    End If
                    ' The whole row is changed in one statement, so either all the columns are
                    ' written or none are.
                    sqlCommand.ExecuteNonQuery()
                End Using
                ' This line is reached only when ExecuteNonQuery returns without throwing. When an
                ' exception is thrown instead, the Dispose at End Using closes the connection
                ' before the Catch runs.
                sqlConnection.Close()
            End Using

        Catch ex As ThreadAbortException
            ' This Catch must come before the general Exception Catch, because VB uses the first
            ' one that matches. Rethrowing here lets a thread abort pass through unwrapped instead
            ' of being turned into an ApplicationException.
            Throw
        Catch ex As Exception
            ' The original exception is kept as InnerException, so its type and stack are still
            ' available. The message adds the method and table name in front of the original text.
            Throw New ApplicationException("clsDbHideCompany.Update: Error updating record in table ""HideCompany"": " & ex.Message, ex)
        End Try

    End Sub

End Class
