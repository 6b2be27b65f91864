' Writes single rows into the PosProductMenu SQL Server table with parameterized INSERT
' statements, and publishes each column's name and SQL type as constants. Values arrive in one of
' two forms: as typed arguments, where absent optional values are turned into DBNull.Value before
' binding, or as a clsDrPosProductMenu row that is read through the FieldName constants and bound
' unchanged. Each form has two overloads. One opens and closes its own connection from
' Connection.PcsConnectionString, and the other runs on a connection the caller supplies and
' leaves it as it was. All four bind the same 17 parameters and report every failure except a
' thread abort as an ApplicationException that wraps the original error.
Option Explicit On
Option Strict On

Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbPosProductMenu

#Region "Variables"

    'Field name constants
    Public Const FieldNameProductMenuGuid As String = "ProductMenuGuid"
    ''' <summary>
    ''' Each FieldType constant matches the SqlDbType that the insert methods bind for the same
    ''' column. Each FieldName equals the column name in the INSERT text, and with an @ prefix it is
    ''' also the parameter name. Renaming a column therefore means editing the constant, all four
    ''' SQL strings and every Parameters.Add call by hand.
    ''' </summary>
    Public Const FieldTypeProductMenuGuid As SqlDbType = SqlDbType.UniqueIdentifier

    ''' <summary>
    ''' Nullable in the typed Insert overloads. A parent argument with no value is stored as SQL
    ''' NULL, not as an all-zero Guid.
    ''' </summary>
    Public Const FieldNameProductMenuParentGuid As String = "ProductMenuParentGuid"
    Public Const FieldTypeProductMenuParentGuid As SqlDbType = SqlDbType.UniqueIdentifier

    ''' <summary>
    ''' Page, position and size are plain Integer arguments in Insert, so they are always bound with
    ''' a value. A 0 is stored as 0, never as NULL, and no range check is applied here.
    ''' </summary>
    Public Const FieldNameProductMenuPage As String = "ProductMenuPage"
    Public Const FieldTypeProductMenuPage As SqlDbType = SqlDbType.Int

    Public Const FieldNameProductMenuXPos As String = "ProductMenuXPos"
    Public Const FieldTypeProductMenuXPos As SqlDbType = SqlDbType.Int

    Public Const FieldNameProductMenuYPos As String = "ProductMenuYPos"
    Public Const FieldTypeProductMenuYPos As SqlDbType = SqlDbType.Int

    Public Const FieldNameProductMenuWidth As String = "ProductMenuWidth"
    Public Const FieldTypeProductMenuWidth As SqlDbType = SqlDbType.Int

    Public Const FieldNameProductMenuHeight As String = "ProductMenuHeight"
    Public Const FieldTypeProductMenuHeight As SqlDbType = SqlDbType.Int

    ''' <summary>
    ''' Text is NVarChar and is sent as Unicode. ProductCode and Font are VarChar, so their strings
    ''' are sent as non-Unicode data.
    ''' </summary>
    Public Const FieldNameProductMenuText As String = "ProductMenuText"
    Public Const FieldTypeProductMenuText As SqlDbType = SqlDbType.NVarChar

    ''' <summary>
    ''' SqlDbType.Image is bound from a Byte array. A Nothing array becomes NULL in Insert.
    ''' </summary>
    Public Const FieldNameProductMenuImage As String = "ProductMenuImage"
    Public Const FieldTypeProductMenuImage As SqlDbType = SqlDbType.Image

    Public Const FieldNameProductMenuProductCode As String = "ProductMenuProductCode"
    Public Const FieldTypeProductMenuProductCode As SqlDbType = SqlDbType.VarChar

    Public Const FieldNameProductMenuFont As String = "ProductMenuFont"
    Public Const FieldTypeProductMenuFont As SqlDbType = SqlDbType.VarChar

    ''' <summary>
    ''' FontSize and OutlineSize are bound as Decimal without an explicit precision or scale, so
    ''' SqlClient derives both from the value supplied.
    ''' </summary>
    Public Const FieldNameProductMenuFontSize As String = "ProductMenuFontSize"
    Public Const FieldTypeProductMenuFontSize As SqlDbType = SqlDbType.Decimal

    ''' <summary>
    ''' Style, alignment and the two colours are stored as raw integers. The methods here bind
    ''' whatever number they are given and do no mapping or validation.
    ''' </summary>
    Public Const FieldNameProductMenuFontStyle As String = "ProductMenuFontStyle"
    Public Const FieldTypeProductMenuFontStyle As SqlDbType = SqlDbType.Int

    Public Const FieldNameProductMenuFontAlignment As String = "ProductMenuFontAlignment"
    Public Const FieldTypeProductMenuFontAlignment As SqlDbType = SqlDbType.Int

    Public Const FieldNameProductMenuFontColor As String = "ProductMenuFontColor"
    Public Const FieldTypeProductMenuFontColor As SqlDbType = SqlDbType.Int

    Public Const FieldNameProductMenuFontOutlineColor As String = "ProductMenuFontOutlineColor"
    Public Const FieldTypeProductMenuFontOutlineColor As SqlDbType = SqlDbType.Int

    Public Const FieldNameProductMenuOutlineSize As String = "ProductMenuOutlineSize"
    Public Const FieldTypeProductMenuOutlineSize As SqlDbType = SqlDbType.Decimal


#End Region

#Region "Methods"

    ''' --- Insert -------------------------------------------------------------------

    Friend Overloads Shared Sub Insert( _
        ByVal guidProductMenuGuid As System.Guid, _
        ByVal guidProductMenuParentGuid As System.Nullable(Of System.Guid), _
        ByVal intProductMenuPage As Integer, _
        ByVal intProductMenuXPos As Integer, _
        ByVal intProductMenuYPos As Integer, _
        ByVal intProductMenuWidth As Integer, _
        ByVal intProductMenuHeight As Integer, _
        ByVal strProductMenuText As String, _
        ByVal abytProductMenuImage As Byte(), _
        ByVal strProductMenuProductCode As String, _
        ByVal strProductMenuFont As String, _
        ByVal decProductMenuFontSize As System.Nullable(Of Decimal), _
        ByVal intProductMenuFontStyle As System.Nullable(Of Integer), _
        ByVal intProductMenuFontAlignment As System.Nullable(Of Integer), _
        ByVal intProductMenuFontColor As System.Nullable(Of Integer), _
        ByVal intProductMenuFontOutlineColor As System.Nullable(Of Integer), _
        ByVal decProductMenuOutlineSize As System.Nullable(Of Decimal))

        ' Columns and placeholders are positional within the statement: the nth column receives
        ' the nth @ placeholder, 17 of each. SqlClient matches each placeholder to a parameter by
        ' name, so the order of the Parameters.Add calls below does not matter, but every
        ' placeholder needs a parameter with exactly that name.
        Const strCmdText As String = "INSERT INTO [PosProductMenu] (" _
            & "[ProductMenuGuid], " _
            & "[ProductMenuParentGuid], " _
            & "[ProductMenuPage], " _
            & "[ProductMenuXPos], " _
            & "[ProductMenuYPos], " _
            & "[ProductMenuWidth], " _
            & "[ProductMenuHeight], " _
            & "[ProductMenuText], " _
            & "[ProductMenuImage], " _
            & "[ProductMenuProductCode], " _
            & "[ProductMenuFont], " _
            & "[ProductMenuFontSize], " _
            & "[ProductMenuFontStyle], " _
            & "[ProductMenuFontAlignment], " _
            & "[ProductMenuFontColor], " _
            & "[ProductMenuFontOutlineColor], " _
            & "[ProductMenuOutlineSize]) VALUES (" _
            & "@ProductMenuGuid, " _
            & "@ProductMenuParentGuid, " _
            & "@ProductMenuPage, " _
            & "@ProductMenuXPos, " _
            & "@ProductMenuYPos, " _
            & "@ProductMenuWidth, " _
            & "@ProductMenuHeight, " _
            & "@ProductMenuText, " _
            & "@ProductMenuImage, " _
            & "@ProductMenuProductCode, " _
            & "@ProductMenuFont, " _
            & "@ProductMenuFontSize, " _
            & "@ProductMenuFontStyle, " _
            & "@ProductMenuFontAlignment, " _
            & "@ProductMenuFontColor, " _
            & "@ProductMenuFontOutlineColor, " _
            & "@ProductMenuOutlineSize)"

        ' Everything from opening the connection to executing the statement sits inside this Try,
        ' so a bad connection string, a timeout or a constraint violation all leave through the
        ' same wrapping handler.
        Try
            ' Get a connection to the database
            Using cnPCS As New SqlClient.SqlConnection(Connection.PcsConnectionString)

                ' The connection is opened and closed within this one call. With SQL Server's
                ' default autocommit, the insert commits on its own, and two separate calls cannot
                ' be rolled back together.
                cnPCS.Open()

                ' Creates the command object
                Using cmdToExecute As New SqlCommand(strCmdText, cnPCS)

                    ' The timeout is in seconds. A statement still running after 30 seconds raises
                    ' a SqlException, which is re-thrown below as an ApplicationException.
                    cmdToExecute.CommandTimeout = 30

                    ' Add the data to be saved to the parameter array
                    ' NOTE: Setting Value equal to Nothing will supply a null value for an
                    '       input parameter and will result in DbNull.Value for an output parameter.
                    ' NOTE: Passing Nothing will force the default value.
                    cmdToExecute.Parameters.Add("@ProductMenuGuid", SqlDbType.UniqueIdentifier).Value = guidProductMenuGuid
                    ' VB evaluates this as Not (HasValue = True) because comparison binds tighter
                    ' than Not. Example: with no value, HasValue = True is False, Not makes it
                    ' True, and DBNull.Value is bound.
                    If Not guidProductMenuParentGuid.HasValue = True Then
                        cmdToExecute.Parameters.Add("@ProductMenuParentGuid", SqlDbType.UniqueIdentifier).Value = DBNull.Value
                    Else
                        ' Boxing a Nullable that has a value yields the plain Guid, so the
                        ' parameter receives a Guid object rather than a Nullable wrapper.
                        cmdToExecute.Parameters.Add("@ProductMenuParentGuid", SqlDbType.UniqueIdentifier).Value = guidProductMenuParentGuid
                    End If
                    ' These five Integer arguments are bound with no conversion or bounds check,
                    ' so negative or oversized layout values reach the table as given.
                    cmdToExecute.Parameters.Add("@ProductMenuPage", SqlDbType.Int).Value = intProductMenuPage
                    cmdToExecute.Parameters.Add("@ProductMenuXPos", SqlDbType.Int).Value = intProductMenuXPos
                    cmdToExecute.Parameters.Add("@ProductMenuYPos", SqlDbType.Int).Value = intProductMenuYPos
                    cmdToExecute.Parameters.Add("@ProductMenuWidth", SqlDbType.Int).Value = intProductMenuWidth
                    cmdToExecute.Parameters.Add("@ProductMenuHeight", SqlDbType.Int).Value = intProductMenuHeight
                    ' Text is bound as passed, without the Nothing-to-DBNull step used for the
                    ' optional columns below. No Size is set, so SqlClient sizes the parameter
                    ' from the string's length.
                    cmdToExecute.Parameters.Add("@ProductMenuText", SqlDbType.NVarChar).Value = strProductMenuText
                    ' Only a Nothing reference becomes NULL. A zero-length array is still an array
                    ' and is bound as an empty binary value.
                    If abytProductMenuImage Is Nothing Then
                        cmdToExecute.Parameters.Add("@ProductMenuImage", SqlDbType.Image).Value = DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@ProductMenuImage", SqlDbType.Image).Value = abytProductMenuImage
                    End If
                    ' Product code is handled like Text: it is bound directly, with no null
                    ' substitution.
                    cmdToExecute.Parameters.Add("@ProductMenuProductCode", SqlDbType.VarChar).Value = strProductMenuProductCode
                    ' Font name is optional. A Nothing reference is stored as NULL and any other
                    ' string is bound as is.
                    If strProductMenuFont Is Nothing Then
                        cmdToExecute.Parameters.Add("@ProductMenuFont", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@ProductMenuFont", SqlDbType.VarChar).Value = strProductMenuFont
                    End If
                    ' FontSize, the four integer display settings and OutlineSize each follow the
                    ' same HasValue test independently. Omitting one of them stores NULL in that
                    ' column only.
                    If Not decProductMenuFontSize.HasValue = True Then
                        cmdToExecute.Parameters.Add("@ProductMenuFontSize", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@ProductMenuFontSize", SqlDbType.Decimal).Value = decProductMenuFontSize
                    End If
                    ' Style is bound from the Nullable's boxed Integer when present.
                    If Not intProductMenuFontStyle.HasValue = True Then
                        cmdToExecute.Parameters.Add("@ProductMenuFontStyle", SqlDbType.Int).Value = DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@ProductMenuFontStyle", SqlDbType.Int).Value = intProductMenuFontStyle
                    End If
                    ' Alignment follows the same pattern. No value stores NULL.
                    If Not intProductMenuFontAlignment.HasValue = True Then
                        cmdToExecute.Parameters.Add("@ProductMenuFontAlignment", SqlDbType.Int).Value = DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@ProductMenuFontAlignment", SqlDbType.Int).Value = intProductMenuFontAlignment
                    End If
                    ' Font colour is an optional integer, stored as NULL when absent.
                    If Not intProductMenuFontColor.HasValue = True Then
                        cmdToExecute.Parameters.Add("@ProductMenuFontColor", SqlDbType.Int).Value = DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@ProductMenuFontColor", SqlDbType.Int).Value = intProductMenuFontColor
                    End If
                    ' Outline colour is handled independently of font colour, so either can be
                    ' NULL while the other is set.
                    If Not intProductMenuFontOutlineColor.HasValue = True Then
                        cmdToExecute.Parameters.Add("@ProductMenuFontOutlineColor", SqlDbType.Int).Value = DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@ProductMenuFontOutlineColor", SqlDbType.Int).Value = intProductMenuFontOutlineColor
                    End If
                    ' Outline size is the last optional value. Its absence stores NULL, as with
                    ' FontSize.
                    If Not decProductMenuOutlineSize.HasValue = True Then
                        cmdToExecute.Parameters.Add("@ProductMenuOutlineSize", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@ProductMenuOutlineSize", SqlDbType.Decimal).Value = decProductMenuOutlineSize
                    End If

                    ' Execute the query
                    cmdToExecute.ExecuteNonQuery()

                End Using

                ' This Close runs only when the insert succeeds. On an exception, control jumps to
                ' the handlers, and the Using block's Dispose closes the connection instead.
                cnPCS.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' A thread abort is re-thrown untouched, with its stack intact, so the runtime's abort
            ' handling sees the real exception type rather than an ApplicationException.
            Throw

        Catch ex As Exception
            ' The message reads like: clsDbPosProductMenu.Insert: Error inserting record to table
            ' "PosProductMenu": followed by the original message. The original exception is kept
            ' as InnerException, so callers can still inspect a SqlException's details.
            Throw New System.ApplicationException( _
                "clsDbPosProductMenu.Insert: " _
                & "Error inserting record to table ""PosProductMenu"": " _
                & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Row-based counterpart of the first Insert. All 17 values, the Guid key included, are read
    ''' from drRow through the FieldName constants and bound without any null conversion, so the row
    ''' must already hold values SqlClient accepts, with DBNull.Value for absent ones.
    ''' </summary>
    Friend Overloads Shared Sub InsertManualKeys(ByVal drRow As clsDbPosProductMenu.clsDrPosProductMenu)

        ' This INSERT text is identical to the one in Insert. Any column change must be repeated
        ' in all four methods.
        Const strCmdText As String = "INSERT INTO [PosProductMenu] (" _
            & "[ProductMenuGuid], " _
            & "[ProductMenuParentGuid], " _
            & "[ProductMenuPage], " _
            & "[ProductMenuXPos], " _
            & "[ProductMenuYPos], " _
            & "[ProductMenuWidth], " _
            & "[ProductMenuHeight], " _
            & "[ProductMenuText], " _
            & "[ProductMenuImage], " _
            & "[ProductMenuProductCode], " _
            & "[ProductMenuFont], " _
            & "[ProductMenuFontSize], " _
            & "[ProductMenuFontStyle], " _
            & "[ProductMenuFontAlignment], " _
            & "[ProductMenuFontColor], " _
            & "[ProductMenuFontOutlineColor], " _
            & "[ProductMenuOutlineSize]) VALUES (" _
            & "@ProductMenuGuid, " _
            & "@ProductMenuParentGuid, " _
            & "@ProductMenuPage, " _
            & "@ProductMenuXPos, " _
            & "@ProductMenuYPos, " _
            & "@ProductMenuWidth, " _
            & "@ProductMenuHeight, " _
            & "@ProductMenuText, " _
            & "@ProductMenuImage, " _
            & "@ProductMenuProductCode, " _
            & "@ProductMenuFont, " _
            & "@ProductMenuFontSize, " _
            & "@ProductMenuFontStyle, " _
            & "@ProductMenuFontAlignment, " _
            & "@ProductMenuFontColor, " _
            & "@ProductMenuFontOutlineColor, " _
            & "@ProductMenuOutlineSize)"

        ' Same error handling as Insert: thread aborts pass through, and everything else is
        ' wrapped.
        Try
            ' Get a connection to the database
            Using cnPCS As New SqlClient.SqlConnection(Connection.PcsConnectionString)

                ' Like the first Insert, this opens a private connection. Each call commits
                ' independently under autocommit.
                cnPCS.Open()

                ' Creates the command object
                Using cmdToExecute As New SqlCommand(strCmdText, cnPCS)

                    ' The timeout is 30 seconds, matching the other three methods.
                    cmdToExecute.CommandTimeout = 30

                    ' Add the data to be saved to the parameter array
                    ' NOTE: Setting Value equal to Nothing will supply a null value for an
                    '       input parameter and will result in DbNull.Value for an output parameter.
                    ' NOTE: Passing Nothing will force the default value.
                    cmdToExecute.Parameters.Add("@ProductMenuGuid", SqlDbType.UniqueIdentifier).Value = drRow(clsDbPosProductMenu.FieldNameProductMenuGuid)
                    ' There is no HasValue test here. Whatever the row's indexer returns is bound
                    ' directly, so a DBNull.Value in the row becomes NULL and a Guid is stored as
                    ' that Guid.
                    cmdToExecute.Parameters.Add("@ProductMenuParentGuid", SqlDbType.UniqueIdentifier).Value = drRow(clsDbPosProductMenu.FieldNameProductMenuParentGuid)
                    cmdToExecute.Parameters.Add("@ProductMenuPage", SqlDbType.Int).Value = drRow(clsDbPosProductMenu.FieldNameProductMenuPage)
                    cmdToExecute.Parameters.Add("@ProductMenuXPos", SqlDbType.Int).Value = drRow(clsDbPosProductMenu.FieldNameProductMenuXPos)
                    cmdToExecute.Parameters.Add("@ProductMenuYPos", SqlDbType.Int).Value = drRow(clsDbPosProductMenu.FieldNameProductMenuYPos)
                    cmdToExecute.Parameters.Add("@ProductMenuWidth", SqlDbType.Int).Value = drRow(clsDbPosProductMenu.FieldNameProductMenuWidth)
                    cmdToExecute.Parameters.Add("@ProductMenuHeight", SqlDbType.Int).Value = drRow(clsDbPosProductMenu.FieldNameProductMenuHeight)
                    ' Text comes straight from the row, so the row, not this method, decides
                    ' whether it is NULL.
                    cmdToExecute.Parameters.Add("@ProductMenuText", SqlDbType.NVarChar).Value = drRow(clsDbPosProductMenu.FieldNameProductMenuText)
                    ' The image is bound as returned by the row. Unlike Insert, there is no
                    ' Nothing check.
                    cmdToExecute.Parameters.Add("@ProductMenuImage", SqlDbType.Image).Value = drRow(clsDbPosProductMenu.FieldNameProductMenuImage)
                    cmdToExecute.Parameters.Add("@ProductMenuProductCode", SqlDbType.VarChar).Value = drRow(clsDbPosProductMenu.FieldNameProductMenuProductCode)
                    ' Font is taken as is from the row. The VarChar typing still applies to
                    ' whatever string it holds.
                    cmdToExecute.Parameters.Add("@ProductMenuFont", SqlDbType.VarChar).Value = drRow(clsDbPosProductMenu.FieldNameProductMenuFont)
                    ' Decimal and Int parameters rely on the row returning values convertible to
                    ' those types. A mismatch surfaces as an exception at execution and is wrapped
                    ' below.
                    cmdToExecute.Parameters.Add("@ProductMenuFontSize", SqlDbType.Decimal).Value = drRow(clsDbPosProductMenu.FieldNameProductMenuFontSize)
                    cmdToExecute.Parameters.Add("@ProductMenuFontStyle", SqlDbType.Int).Value = drRow(clsDbPosProductMenu.FieldNameProductMenuFontStyle)
                    cmdToExecute.Parameters.Add("@ProductMenuFontAlignment", SqlDbType.Int).Value = drRow(clsDbPosProductMenu.FieldNameProductMenuFontAlignment)
                    cmdToExecute.Parameters.Add("@ProductMenuFontColor", SqlDbType.Int).Value = drRow(clsDbPosProductMenu.FieldNameProductMenuFontColor)
                    cmdToExecute.Parameters.Add("@ProductMenuFontOutlineColor", SqlDbType.Int).Value = drRow(clsDbPosProductMenu.FieldNameProductMenuFontOutlineColor)
                    ' OutlineSize is the last of the 17 values, keeping the parameter set complete
                    ' for the 17 placeholders.
                    cmdToExecute.Parameters.Add("@ProductMenuOutlineSize", SqlDbType.Decimal).Value = drRow(clsDbPosProductMenu.FieldNameProductMenuOutlineSize)

                    ' Execute the query
                    cmdToExecute.ExecuteNonQuery()

                End Using

                ' As in Insert, this explicit Close is reached only on success, and the Using
                ' block covers the failure path.
                cnPCS.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' A thread abort is passed on as is.
            Throw

        Catch ex As Exception
            ' The message carries the same Insert prefix as the other methods, so the text alone
            ' does not say which method failed. The stack trace of the wrapped exception does.
            Throw New System.ApplicationException( _
                "clsDbPosProductMenu.Insert: " _
                & "Error inserting record to table ""PosProductMenu"": " _
                & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Caller-connection variant of Insert. The connection must already be open, and it is neither
    ''' opened, closed nor disposed here, which lets several inserts share one connection. No
    ''' Transaction is assigned to the command, so if the caller has begun a SqlTransaction on this
    ''' connection, SqlClient refuses to execute the command and the error is wrapped below.
    ''' </summary>
    Friend Overloads Shared Sub Insert( _
        ByVal scConnection As SqlConnection, _
        ByVal guidProductMenuGuid As System.Guid, _
        ByVal guidProductMenuParentGuid As System.Nullable(Of System.Guid), _
        ByVal intProductMenuPage As Integer, _
        ByVal intProductMenuXPos As Integer, _
        ByVal intProductMenuYPos As Integer, _
        ByVal intProductMenuWidth As Integer, _
        ByVal intProductMenuHeight As Integer, _
        ByVal strProductMenuText As String, _
        ByVal abytProductMenuImage As Byte(), _
        ByVal strProductMenuProductCode As String, _
        ByVal strProductMenuFont As String, _
        ByVal decProductMenuFontSize As System.Nullable(Of Decimal), _
        ByVal intProductMenuFontStyle As System.Nullable(Of Integer), _
        ByVal intProductMenuFontAlignment As System.Nullable(Of Integer), _
        ByVal intProductMenuFontColor As System.Nullable(Of Integer), _
        ByVal intProductMenuFontOutlineColor As System.Nullable(Of Integer), _
        ByVal decProductMenuOutlineSize As System.Nullable(Of Decimal))

        ' The same 17-column INSERT as the own-connection overload.
        Const strCmdText As String = "INSERT INTO [PosProductMenu] (" _
            & "[ProductMenuGuid], " _
            & "[ProductMenuParentGuid], " _
            & "[ProductMenuPage], " _
            & "[ProductMenuXPos], " _
            & "[ProductMenuYPos], " _
            & "[ProductMenuWidth], " _
            & "[ProductMenuHeight], " _
            & "[ProductMenuText], " _
            & "[ProductMenuImage], " _
            & "[ProductMenuProductCode], " _
            & "[ProductMenuFont], " _
            & "[ProductMenuFontSize], " _
            & "[ProductMenuFontStyle], " _
            & "[ProductMenuFontAlignment], " _
            & "[ProductMenuFontColor], " _
            & "[ProductMenuFontOutlineColor], " _
            & "[ProductMenuOutlineSize]) VALUES (" _
            & "@ProductMenuGuid, " _
            & "@ProductMenuParentGuid, " _
            & "@ProductMenuPage, " _
            & "@ProductMenuXPos, " _
            & "@ProductMenuYPos, " _
            & "@ProductMenuWidth, " _
            & "@ProductMenuHeight, " _
            & "@ProductMenuText, " _
            & "@ProductMenuImage, " _
            & "@ProductMenuProductCode, " _
            & "@ProductMenuFont, " _
            & "@ProductMenuFontSize, " _
            & "@ProductMenuFontStyle, " _
            & "@ProductMenuFontAlignment, " _
            & "@ProductMenuFontColor, " _
            & "@ProductMenuFontOutlineColor, " _
            & "@ProductMenuOutlineSize)"

        ' Only command creation, binding and execution are guarded, so after a failure the
        ' caller's connection is left in whatever state SqlClient leaves it.
        Try
            ' Creates the command object
            Using cmdToExecute As New SqlCommand(strCmdText, scConnection)

                ' This is the only per-command setting. It does not change any timeout on the
                ' caller's connection.
                cmdToExecute.CommandTimeout = 30

                ' Add the data to be saved to the parameter array
                ' NOTE: Setting Value equal to Nothing will supply a null value for an
                '       input parameter and will result in DbNull.Value for an output parameter.
                ' NOTE: Passing Nothing will force the default value.
                cmdToExecute.Parameters.Add("@ProductMenuGuid", SqlDbType.UniqueIdentifier).Value = guidProductMenuGuid
                ' Same HasValue test as the own-connection overload. No value binds DBNull.Value.
                If Not guidProductMenuParentGuid.HasValue = True Then
                    cmdToExecute.Parameters.Add("@ProductMenuParentGuid", SqlDbType.UniqueIdentifier).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@ProductMenuParentGuid", SqlDbType.UniqueIdentifier).Value = guidProductMenuParentGuid
                End If
                ' The layout integers are bound without checks, as in the first overload.
                cmdToExecute.Parameters.Add("@ProductMenuPage", SqlDbType.Int).Value = intProductMenuPage
                cmdToExecute.Parameters.Add("@ProductMenuXPos", SqlDbType.Int).Value = intProductMenuXPos
                cmdToExecute.Parameters.Add("@ProductMenuYPos", SqlDbType.Int).Value = intProductMenuYPos
                cmdToExecute.Parameters.Add("@ProductMenuWidth", SqlDbType.Int).Value = intProductMenuWidth
                cmdToExecute.Parameters.Add("@ProductMenuHeight", SqlDbType.Int).Value = intProductMenuHeight
                ' Text is bound as given, with no NULL substitution.
                cmdToExecute.Parameters.Add("@ProductMenuText", SqlDbType.NVarChar).Value = strProductMenuText
                ' A Nothing image becomes NULL, and a zero-length array is bound as empty binary
                ' data.
                If abytProductMenuImage Is Nothing Then
                    cmdToExecute.Parameters.Add("@ProductMenuImage", SqlDbType.Image).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@ProductMenuImage", SqlDbType.Image).Value = abytProductMenuImage
                End If
                ' Product code is bound directly, like Text.
                cmdToExecute.Parameters.Add("@ProductMenuProductCode", SqlDbType.VarChar).Value = strProductMenuProductCode
                ' Font becomes NULL only for a Nothing reference.
                If strProductMenuFont Is Nothing Then
                    cmdToExecute.Parameters.Add("@ProductMenuFont", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@ProductMenuFont", SqlDbType.VarChar).Value = strProductMenuFont
                End If
                ' This and the following optional numeric values each become NULL independently
                ' when they have no value.
                If Not decProductMenuFontSize.HasValue = True Then
                    cmdToExecute.Parameters.Add("@ProductMenuFontSize", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@ProductMenuFontSize", SqlDbType.Decimal).Value = decProductMenuFontSize
                End If
                ' Style follows the same HasValue pattern.
                If Not intProductMenuFontStyle.HasValue = True Then
                    cmdToExecute.Parameters.Add("@ProductMenuFontStyle", SqlDbType.Int).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@ProductMenuFontStyle", SqlDbType.Int).Value = intProductMenuFontStyle
                End If
                ' Alignment: no value stores NULL.
                If Not intProductMenuFontAlignment.HasValue = True Then
                    cmdToExecute.Parameters.Add("@ProductMenuFontAlignment", SqlDbType.Int).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@ProductMenuFontAlignment", SqlDbType.Int).Value = intProductMenuFontAlignment
                End If
                ' Font colour: no value stores NULL.
                If Not intProductMenuFontColor.HasValue = True Then
                    cmdToExecute.Parameters.Add("@ProductMenuFontColor", SqlDbType.Int).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@ProductMenuFontColor", SqlDbType.Int).Value = intProductMenuFontColor
                End If
                ' Outline colour is independent of font colour.
                If Not intProductMenuFontOutlineColor.HasValue = True Then
                    cmdToExecute.Parameters.Add("@ProductMenuFontOutlineColor", SqlDbType.Int).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@ProductMenuFontOutlineColor", SqlDbType.Int).Value = intProductMenuFontOutlineColor
                End If
                ' Outline size is the final optional value.
                If Not decProductMenuOutlineSize.HasValue = True Then
                    cmdToExecute.Parameters.Add("@ProductMenuOutlineSize", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@ProductMenuOutlineSize", SqlDbType.Decimal).Value = decProductMenuOutlineSize
                End If

                ' Execute the query
                cmdToExecute.ExecuteNonQuery()

            End Using


        Catch ex As System.Threading.ThreadAbortException
            ' A thread abort is passed on unwrapped.
            Throw

        Catch ex As Exception
            ' The error is wrapped with the common prefix. The caller still owns the connection
            ' and must decide whether to keep using it.
            Throw New System.ApplicationException( _
                "clsDbPosProductMenu.Insert: " _
                & "Error inserting record to table ""PosProductMenu"": " _
                & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Caller-connection variant of InsertManualKeys. It binds the row's 17 values unchanged on an
    ''' already-open connection that it does not close. The same transaction rule as the
    ''' caller-connection Insert applies, because no Transaction is set on the command.
    ''' </summary>
    Friend Overloads Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, ByVal drRow As clsDbPosProductMenu.clsDrPosProductMenu)

        ' Identical statement text to the other three methods.
        Const strCmdText As String = "INSERT INTO [PosProductMenu] (" _
           & "[ProductMenuGuid], " _
           & "[ProductMenuParentGuid], " _
           & "[ProductMenuPage], " _
           & "[ProductMenuXPos], " _
           & "[ProductMenuYPos], " _
           & "[ProductMenuWidth], " _
           & "[ProductMenuHeight], " _
           & "[ProductMenuText], " _
           & "[ProductMenuImage], " _
           & "[ProductMenuProductCode], " _
           & "[ProductMenuFont], " _
           & "[ProductMenuFontSize], " _
           & "[ProductMenuFontStyle], " _
           & "[ProductMenuFontAlignment], " _
           & "[ProductMenuFontColor], " _
           & "[ProductMenuFontOutlineColor], " _
           & "[ProductMenuOutlineSize]) VALUES (" _
           & "@ProductMenuGuid, " _
           & "@ProductMenuParentGuid, " _
           & "@ProductMenuPage, " _
           & "@ProductMenuXPos, " _
           & "@ProductMenuYPos, " _
           & "@ProductMenuWidth, " _
           & "@ProductMenuHeight, " _
           & "@ProductMenuText, " _
           & "@ProductMenuImage, " _
           & "@ProductMenuProductCode, " _
           & "@ProductMenuFont, " _
           & "@ProductMenuFontSize, " _
           & "@ProductMenuFontStyle, " _
           & "@ProductMenuFontAlignment, " _
           & "@ProductMenuFontColor, " _
           & "@ProductMenuFontOutlineColor, " _
           & "@ProductMenuOutlineSize)"

        ' The Try covers only the command's own work. The connection's lifetime belongs to the
        ' caller.
        Try
            ' Creates the command object
            Using cmdToExecute As New SqlCommand(strCmdText, scConnection)

                ' The 30-second limit applies to this single statement.
                cmdToExecute.CommandTimeout = 30

                ' Add the data to be saved to the parameter array
                ' NOTE: Setting Value equal to Nothing will supply a null value for an
                '       input parameter and will result in DbNull.Value for an output parameter.
                ' NOTE: Passing Nothing will force the default value.
                cmdToExecute.Parameters.Add("@ProductMenuGuid", SqlDbType.UniqueIdentifier).Value = drRow(clsDbPosProductMenu.FieldNameProductMenuGuid)
                ' Parent Guid comes straight from the row. A DBNull.Value there stores NULL.
                cmdToExecute.Parameters.Add("@ProductMenuParentGuid", SqlDbType.UniqueIdentifier).Value = drRow(clsDbPosProductMenu.FieldNameProductMenuParentGuid)
                cmdToExecute.Parameters.Add("@ProductMenuPage", SqlDbType.Int).Value = drRow(clsDbPosProductMenu.FieldNameProductMenuPage)
                cmdToExecute.Parameters.Add("@ProductMenuXPos", SqlDbType.Int).Value = drRow(clsDbPosProductMenu.FieldNameProductMenuXPos)
                cmdToExecute.Parameters.Add("@ProductMenuYPos", SqlDbType.Int).Value = drRow(clsDbPosProductMenu.FieldNameProductMenuYPos)
                cmdToExecute.Parameters.Add("@ProductMenuWidth", SqlDbType.Int).Value = drRow(clsDbPosProductMenu.FieldNameProductMenuWidth)
                cmdToExecute.Parameters.Add("@ProductMenuHeight", SqlDbType.Int).Value = drRow(clsDbPosProductMenu.FieldNameProductMenuHeight)
                cmdToExecute.Parameters.Add("@ProductMenuText", SqlDbType.NVarChar).Value = drRow(clsDbPosProductMenu.FieldNameProductMenuText)
                ' The image value is passed through from the row without a Nothing check.
                cmdToExecute.Parameters.Add("@ProductMenuImage", SqlDbType.Image).Value = drRow(clsDbPosProductMenu.FieldNameProductMenuImage)
                cmdToExecute.Parameters.Add("@ProductMenuProductCode", SqlDbType.VarChar).Value = drRow(clsDbPosProductMenu.FieldNameProductMenuProductCode)
                cmdToExecute.Parameters.Add("@ProductMenuFont", SqlDbType.VarChar).Value = drRow(clsDbPosProductMenu.FieldNameProductMenuFont)
                ' Numeric display settings are bound as the row returns them. A value of the wrong
                ' type fails at execution and is wrapped below.
                cmdToExecute.Parameters.Add("@ProductMenuFontSize", SqlDbType.Decimal).Value = drRow(clsDbPosProductMenu.FieldNameProductMenuFontSize)
                cmdToExecute.Parameters.Add("@ProductMenuFontStyle", SqlDbType.Int).Value = drRow(clsDbPosProductMenu.FieldNameProductMenuFontStyle)
                cmdToExecute.Parameters.Add("@ProductMenuFontAlignment", SqlDbType.Int).Value = drRow(clsDbPosProductMenu.FieldNameProductMenuFontAlignment)
                cmdToExecute.Parameters.Add("@ProductMenuFontColor", SqlDbType.Int).Value = drRow(clsDbPosProductMenu.FieldNameProductMenuFontColor)
                cmdToExecute.Parameters.Add("@ProductMenuFontOutlineColor", SqlDbType.Int).Value = drRow(clsDbPosProductMenu.FieldNameProductMenuFontOutlineColor)
                ' The row supplies the last value, completing the 17 parameters.
                cmdToExecute.Parameters.Add("@ProductMenuOutlineSize", SqlDbType.Decimal).Value = drRow(clsDbPosProductMenu.FieldNameProductMenuOutlineSize)

                ' Execute the query
                cmdToExecute.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' Thread aborts are re-thrown unchanged.
            Throw

        Catch ex As Exception
            ' Other failures use the same ApplicationException wrapper and message prefix as every
            ' other method here.
            Throw New System.ApplicationException( _
                "clsDbPosProductMenu.Insert: " _
                & "Error inserting record to table ""PosProductMenu"": " _
                & ex.Message, ex)

        End Try

    End Sub

#End Region

End Class
