' Writes rows of the PosProductMenu SQL Server table with parameterized INSERT and UPDATE
' statements. The two inserts run on a connection and transaction that the caller supplies, so
' several inserts can commit or roll back together. The three updates each open, use and close
' their own connection from modGlobals.Connection.PcsConnectionString, outside any caller
' transaction. One insert and one full update take each column as a separate argument and turn
' missing values into DBNull; the other insert and full update copy the columns from a row object
' by field-name constant. The last update builds its SET list from whatever parameters it is
' given, and every method wraps failures in an ApplicationException that names the method and
' keeps the original as the inner exception.
Option Strict On
Option Explicit On

Imports System.Data.SqlClient
Partial Friend NotInheritable Class clsDbPosProductMenu

#Region "Field Names"

#End Region

#Region "Insert"

    '''<summary>
    '''Inserts a record into the "PosProductMenu" table.
    '''</summary>
    Friend Shared Overloads Sub Insert(ByVal scConnection As SqlConnection, _
                            ByVal stTransaction As SqlTransaction, _
                            ByVal guidProductMenuGuid As Guid, _
                            ByVal guidProductMenuParentGuid As Nullable(Of Guid), _
                            ByVal intProductMenuPage As Integer, _
                            ByVal intProductMenuXPos As Integer, _
                            ByVal intProductMenuYPos As Integer, _
                            ByVal intProductMenuWidth As Integer, _
                            ByVal intProductMenuHeight As Integer, _
                            ByVal strProductMenuText As String, _
                            ByVal abytProductMenuImage() As Byte, _
                            ByVal strProductMenuProductCode As String, _
                            ByVal strProductMenuFont As String, _
                            ByVal decProductMenuFontSize As Nullable(Of Decimal), _
                            ByVal intProductMenuFontStyle As Nullable(Of Int32), _
                            ByVal intProductMenuFontAlignment As Nullable(Of Int32), _
                            ByVal intProductMenuFontColor As Nullable(Of Int32), _
                            ByVal intProductMenuFontOutlineColor As Nullable(Of Int32), _
                            ByVal decProductMenuOutlineSize As Nullable(Of Decimal))

        ' Inserts using the caller's connection and transaction. The connection has to be open
        ' already, and nothing here commits, rolls back or closes, so the caller owns the outcome
        ' of the transaction and the lifetime of the connection. A failure anywhere in building or
        ' running the command lands in the catches below.
        Try

            ' The column list and the VALUES list must keep the same order and the same count,
            ' seventeen each; a column added to one list and not the other makes the statement
            ' fail on the server. Each @name here has to match a name added to Parameters below.
            Dim strSQL As String = "INSERT INTO " & _
                                        "[PosProductMenu] " & _
                                   "([ProductMenuGuid]" & _
                                   ", [ProductMenuParentGuid]" & _
                                   ", [ProductMenuPage]" & _
                                   ", [ProductMenuXPos]" & _
                                   ", [ProductMenuYPos]" & _
                                   ", [ProductMenuWidth]" & _
                                   ", [ProductMenuHeight]" & _
                                   ", [ProductMenuText]" & _
                                   ", [ProductMenuImage]" & _
                                   ", [ProductMenuProductCode]" & _
                                   ", [ProductMenuFont]" & _
                                   ", [ProductMenuFontSize]" & _
                                   ", [ProductMenuFontStyle]" & _
                                   ", [ProductMenuFontAlignment]" & _
                                   ", [ProductMenuFontColor]" & _
                                   ", [ProductMenuFontOutlineColor]" & _
                                   ", [ProductMenuOutlineSize]) " & _
                             "VALUES " & _
                                   "(@ProductMenuGuid" & _
                                   ", @ProductMenuParentGuid" & _
                                   ", @ProductMenuPage" & _
                                   ", @ProductMenuXPos" & _
                                   ", @ProductMenuYPos" & _
                                   ", @ProductMenuWidth" & _
                                   ", @ProductMenuHeight" & _
                                   ", @ProductMenuText" & _
                                   ", @ProductMenuImage" & _
                                   ", @ProductMenuProductCode" & _
                                   ", @ProductMenuFont" & _
                                   ", @ProductMenuFontSize" & _
                                   ", @ProductMenuFontStyle" & _
                                   ", @ProductMenuFontAlignment" & _
                                   ", @ProductMenuFontColor" & _
                                   ", @ProductMenuFontOutlineColor" & _
                                   ", @ProductMenuOutlineSize)"

            ' Passing the transaction to the command enlists the INSERT in it, and the Using
            ' disposes the command even when ExecuteNonQuery throws.
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                ' Seconds the server call may run before the client stops waiting and raises a
                ' timeout error, which the general catch then wraps.
                scCommand.CommandTimeout = 30

                ' The row's guid is supplied by the caller rather than generated by the statement,
                ' and the updates below find rows by this same value.
                scCommand.Parameters.Add("@ProductMenuGuid", SqlDbType.UniqueIdentifier).Value = guidProductMenuGuid

                ' An empty Nullable is sent as DBNull.Value, which stores NULL in the column. This
                ' is needed because ADO.NET treats a parameter whose Value is Nothing as not
                ' supplied and fails the command.
                If (guidProductMenuParentGuid.HasValue = False) Then
                    scCommand.Parameters.Add("@ProductMenuParentGuid", SqlDbType.UniqueIdentifier).Value = System.DBNull.Value
                Else
                    ' Assigning the Nullable to the Object-typed Value boxes the Guid it holds, so
                    ' the parameter receives a plain Guid.
                    scCommand.Parameters.Add("@ProductMenuParentGuid", SqlDbType.UniqueIdentifier).Value = guidProductMenuParentGuid
                End If

                ' The five layout integers are non-nullable arguments, so they always carry a
                ' value and are stored exactly as given with no range checks. For example, page 2
                ' at X 10 and Y 20 with size 100 by 50 goes in as those five numbers.
                scCommand.Parameters.Add("@ProductMenuPage", SqlDbType.Int).Value = intProductMenuPage
                scCommand.Parameters.Add("@ProductMenuXPos", SqlDbType.Int).Value = intProductMenuXPos
                scCommand.Parameters.Add("@ProductMenuYPos", SqlDbType.Int).Value = intProductMenuYPos
                scCommand.Parameters.Add("@ProductMenuWidth", SqlDbType.Int).Value = intProductMenuWidth
                scCommand.Parameters.Add("@ProductMenuHeight", SqlDbType.Int).Value = intProductMenuHeight
                ' The text is bound as NVarChar with no size set, so ADO.NET infers the size from
                ' the string. Unlike the font below, text and product code get no
                ' Nothing-to-DBNull step, so callers pass actual strings for them.
                scCommand.Parameters.Add("@ProductMenuText", SqlDbType.NVarChar).Value = strProductMenuText

                ' A Nothing image array is stored as NULL, while an empty array counts as a value
                ' and is stored as zero-length binary rather than NULL.
                If (abytProductMenuImage Is Nothing) Then
                    scCommand.Parameters.Add("@ProductMenuImage", SqlDbType.Image).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@ProductMenuImage", SqlDbType.Image).Value = abytProductMenuImage
                End If

                ' Bound as VarChar, unlike the NVarChar text, and passed through as given, like
                ' the text.
                scCommand.Parameters.Add("@ProductMenuProductCode", SqlDbType.VarChar).Value = strProductMenuProductCode

                ' Reference-type counterpart of the HasValue checks: Nothing becomes NULL, while
                ' an empty string is a value and is stored as an empty string.
                If (strProductMenuFont Is Nothing) Then
                    scCommand.Parameters.Add("@ProductMenuFont", SqlDbType.VarChar).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@ProductMenuFont", SqlDbType.VarChar).Value = strProductMenuFont
                End If

                ' The six optional styling values below follow the same pattern, with each empty
                ' Nullable becoming NULL independently. A caller can therefore set only the font
                ' size and leave style, alignment, both colors and outline size NULL.
                If (decProductMenuFontSize.HasValue = False) Then
                    scCommand.Parameters.Add("@ProductMenuFontSize", SqlDbType.Decimal).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@ProductMenuFontSize", SqlDbType.Decimal).Value = decProductMenuFontSize
                End If

                If (intProductMenuFontStyle.HasValue = False) Then
                    scCommand.Parameters.Add("@ProductMenuFontStyle", SqlDbType.Int).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@ProductMenuFontStyle", SqlDbType.Int).Value = intProductMenuFontStyle
                End If

                If (intProductMenuFontAlignment.HasValue = False) Then
                    scCommand.Parameters.Add("@ProductMenuFontAlignment", SqlDbType.Int).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@ProductMenuFontAlignment", SqlDbType.Int).Value = intProductMenuFontAlignment
                End If

                If (intProductMenuFontColor.HasValue = False) Then
                    scCommand.Parameters.Add("@ProductMenuFontColor", SqlDbType.Int).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@ProductMenuFontColor", SqlDbType.Int).Value = intProductMenuFontColor
                End If

                If (intProductMenuFontOutlineColor.HasValue = False) Then
                    scCommand.Parameters.Add("@ProductMenuFontOutlineColor", SqlDbType.Int).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@ProductMenuFontOutlineColor", SqlDbType.Int).Value = intProductMenuFontOutlineColor
                End If

                If (decProductMenuOutlineSize.HasValue = False) Then
                    scCommand.Parameters.Add("@ProductMenuOutlineSize", SqlDbType.Decimal).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@ProductMenuOutlineSize", SqlDbType.Decimal).Value = decProductMenuOutlineSize
                End If

                ' Runs the INSERT and ignores the affected-row count it returns. Any server error,
                ' such as a constraint violation, raises a SqlException that the general catch
                ' wraps.
                scCommand.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException

            ' Thread aborts are rethrown unchanged so they keep their type instead of becoming an
            ' ApplicationException. This catch must stay above the general one, which would
            ' otherwise match them too.
            Throw

        Catch ex As System.Exception

            ' Every other failure is wrapped with the method name and the table in the message,
            ' and the original stays reachable as InnerException. The caller's transaction is left
            ' untouched, so rolling it back is up to the caller.
            Throw New System.ApplicationException("clsDbPosProductMenu.Insert: Error inserting record to table ""PosProductMenu"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Inserts one row whose column values, the guid key included, are all read from the given row
    ''' object. It uses the caller's open connection and transaction in the same way as Insert
    ''' above.
    ''' </summary>
    Friend Shared Overloads Sub InsertManualKeys(ByVal scConnection As SqlConnection, _
                                       ByVal stTransaction As SqlTransaction, _
                                        ByVal drRow As clsDrPosProductMenu)

        ' Error handling matches Insert: thread aborts pass through unchanged and everything else
        ' is wrapped.
        Try

            ' This is the same statement text as in Insert, so both methods write the same
            ' seventeen columns in the same order. A column change has to be made in both insert
            ' strings and in both full-update strings.
            Dim strSQL As String = "INSERT INTO " & _
                                        "[PosProductMenu] " & _
                                   "([ProductMenuGuid]" & _
                                   ", [ProductMenuParentGuid]" & _
                                   ", [ProductMenuPage]" & _
                                   ", [ProductMenuXPos]" & _
                                   ", [ProductMenuYPos]" & _
                                   ", [ProductMenuWidth]" & _
                                   ", [ProductMenuHeight]" & _
                                   ", [ProductMenuText]" & _
                                   ", [ProductMenuImage]" & _
                                   ", [ProductMenuProductCode]" & _
                                   ", [ProductMenuFont]" & _
                                   ", [ProductMenuFontSize]" & _
                                   ", [ProductMenuFontStyle]" & _
                                   ", [ProductMenuFontAlignment]" & _
                                   ", [ProductMenuFontColor]" & _
                                   ", [ProductMenuFontOutlineColor]" & _
                                   ", [ProductMenuOutlineSize]) " & _
                             "VALUES " & _
                                   "(@ProductMenuGuid" & _
                                   ", @ProductMenuParentGuid" & _
                                   ", @ProductMenuPage" & _
                                   ", @ProductMenuXPos" & _
                                   ", @ProductMenuYPos" & _
                                   ", @ProductMenuWidth" & _
                                   ", @ProductMenuHeight" & _
                                   ", @ProductMenuText" & _
                                   ", @ProductMenuImage" & _
                                   ", @ProductMenuProductCode" & _
                                   ", @ProductMenuFont" & _
                                   ", @ProductMenuFontSize" & _
                                   ", @ProductMenuFontStyle" & _
                                   ", @ProductMenuFontAlignment" & _
                                   ", @ProductMenuFontColor" & _
                                   ", @ProductMenuFontOutlineColor" & _
                                   ", @ProductMenuOutlineSize)"

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                ' Values are bound exactly as the row returns them, with no HasValue or Nothing
                ' checks, so NULL handling depends on what the row gives back for an empty column.
                ' A DBNull from the row is sent as NULL, while a Nothing would count as a missing
                ' parameter.
                scCommand.Parameters.Add("@ProductMenuGuid", SqlDbType.UniqueIdentifier).Value = drRow(FieldNameProductMenuGuid)
                scCommand.Parameters.Add("@ProductMenuParentGuid", SqlDbType.UniqueIdentifier).Value = drRow(FieldNameProductMenuParentGuid)
                scCommand.Parameters.Add("@ProductMenuPage", SqlDbType.Int).Value = drRow(FieldNameProductMenuPage)
                scCommand.Parameters.Add("@ProductMenuXPos", SqlDbType.Int).Value = drRow(FieldNameProductMenuXPos)
                scCommand.Parameters.Add("@ProductMenuYPos", SqlDbType.Int).Value = drRow(FieldNameProductMenuYPos)
                scCommand.Parameters.Add("@ProductMenuWidth", SqlDbType.Int).Value = drRow(FieldNameProductMenuWidth)
                scCommand.Parameters.Add("@ProductMenuHeight", SqlDbType.Int).Value = drRow(FieldNameProductMenuHeight)
                ' The SqlDbType set on each parameter still decides how the value is sent. A row
                ' value that cannot convert to that type, such as text for an Int column, fails at
                ' execution and is wrapped by the general catch.
                scCommand.Parameters.Add("@ProductMenuText", SqlDbType.NVarChar).Value = drRow(FieldNameProductMenuText)
                scCommand.Parameters.Add("@ProductMenuImage", SqlDbType.Image).Value = drRow(FieldNameProductMenuImage)
                scCommand.Parameters.Add("@ProductMenuProductCode", SqlDbType.VarChar).Value = drRow(FieldNameProductMenuProductCode)
                scCommand.Parameters.Add("@ProductMenuFont", SqlDbType.VarChar).Value = drRow(FieldNameProductMenuFont)
                scCommand.Parameters.Add("@ProductMenuFontSize", SqlDbType.Decimal).Value = drRow(FieldNameProductMenuFontSize)
                scCommand.Parameters.Add("@ProductMenuFontStyle", SqlDbType.Int).Value = drRow(FieldNameProductMenuFontStyle)
                scCommand.Parameters.Add("@ProductMenuFontAlignment", SqlDbType.Int).Value = drRow(FieldNameProductMenuFontAlignment)
                scCommand.Parameters.Add("@ProductMenuFontColor", SqlDbType.Int).Value = drRow(FieldNameProductMenuFontColor)
                scCommand.Parameters.Add("@ProductMenuFontOutlineColor", SqlDbType.Int).Value = drRow(FieldNameProductMenuFontOutlineColor)
                scCommand.Parameters.Add("@ProductMenuOutlineSize", SqlDbType.Decimal).Value = drRow(FieldNameProductMenuOutlineSize)

                ' Runs the INSERT inside the caller's transaction and ignores the returned row
                ' count.
                scCommand.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException

            ' Rethrown unchanged for the same reason as in Insert.
            Throw

        Catch ex As System.Exception

            ' Wrapped in the same way as in Insert, with the original error kept as
            ' InnerException.
            Throw New System.ApplicationException("clsDbPosProductMenu.Insert: Error inserting record to table ""PosProductMenu"": " & ex.Message, ex)

        End Try

    End Sub

#End Region

#Region "Update"

    '''<summary>
    '''Updates a record in the "PosProductMenu" table.
    '''</summary>
    Friend Shared Sub Update(ByVal guidProductMenuGuid As Guid, _
                            ByVal guidProductMenuParentGuid As Nullable(Of Guid), _
                            ByVal intProductMenuPage As Integer, _
                            ByVal intProductMenuXPos As Integer, _
                            ByVal intProductMenuYPos As Integer, _
                            ByVal intProductMenuWidth As Integer, _
                            ByVal intProductMenuHeight As Integer, _
                            ByVal strProductMenuText As String, _
                            ByVal abytProductMenuImage() As Byte, _
                            ByVal strProductMenuProductCode As String, _
                            ByVal strProductMenuFont As String, _
                            ByVal decProductMenuFontSize As Nullable(Of Decimal), _
                            ByVal intProductMenuFontStyle As Nullable(Of Int32), _
                            ByVal intProductMenuFontAlignment As Nullable(Of Int32), _
                            ByVal intProductMenuFontColor As Nullable(Of Int32), _
                            ByVal intProductMenuFontOutlineColor As Nullable(Of Int32), _
                            ByVal decProductMenuOutlineSize As Nullable(Of Decimal))

        ' Overwrites every non-key column of the row whose ProductMenuGuid matches. It uses a
        ' fresh connection and no transaction, so the change commits on its own as soon as the
        ' statement runs and is not part of any transaction a caller has open elsewhere. Optional
        ' arguments left empty set their columns to NULL rather than leaving them unchanged.
        Try

            ' The key column appears only in WHERE, never in SET, so the guid picks out the row
            ' and cannot be changed through this method. A guid that matches no row updates zero
            ' rows and raises no error.
            Dim strSQL As String = "UPDATE " & _
                                   "[PosProductMenu] " & _
                             "SET " & _
                                   "[ProductMenuParentGuid] = @ProductMenuParentGuid" & _
                                   ", [ProductMenuPage] = @ProductMenuPage" & _
                                   ", [ProductMenuXPos] = @ProductMenuXPos" & _
                                   ", [ProductMenuYPos] = @ProductMenuYPos" & _
                                   ", [ProductMenuWidth] = @ProductMenuWidth" & _
                                   ", [ProductMenuHeight] = @ProductMenuHeight" & _
                                   ", [ProductMenuText] = @ProductMenuText" & _
                                   ", [ProductMenuImage] = @ProductMenuImage" & _
                                   ", [ProductMenuProductCode] = @ProductMenuProductCode" & _
                                   ", [ProductMenuFont] = @ProductMenuFont" & _
                                   ", [ProductMenuFontSize] = @ProductMenuFontSize" & _
                                   ", [ProductMenuFontStyle] = @ProductMenuFontStyle" & _
                                   ", [ProductMenuFontAlignment] = @ProductMenuFontAlignment" & _
                                   ", [ProductMenuFontColor] = @ProductMenuFontColor" & _
                                   ", [ProductMenuFontOutlineColor] = @ProductMenuFontOutlineColor" & _
                                   ", [ProductMenuOutlineSize] = @ProductMenuOutlineSize " & _
                              "WHERE " & _
                                   "[ProductMenuGuid] = @ProductMenuGuid"

            ' Each call opens its own connection from the shared connection string, so this write
            ' cannot join an insert transaction that is still open on another connection.
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()

                ' No transaction is attached, so the statement runs in autocommit mode.
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30

                    ' Supplies the WHERE value. The order in which parameters are added does not
                    ' have to follow the statement, because SqlClient matches them by name.
                    scCommand.Parameters.Add("@ProductMenuGuid", SqlDbType.UniqueIdentifier).Value = guidProductMenuGuid

                    ' Nullable handling is the same as in Insert, except that here an empty value
                    ' writes NULL over whatever the column held.
                    If (guidProductMenuParentGuid.HasValue = False) Then
                        scCommand.Parameters.Add("@ProductMenuParentGuid", SqlDbType.UniqueIdentifier).Value = System.DBNull.Value
                    Else
                        scCommand.Parameters.Add("@ProductMenuParentGuid", SqlDbType.UniqueIdentifier).Value = guidProductMenuParentGuid
                    End If

                    scCommand.Parameters.Add("@ProductMenuPage", SqlDbType.Int).Value = intProductMenuPage
                    scCommand.Parameters.Add("@ProductMenuXPos", SqlDbType.Int).Value = intProductMenuXPos
                    scCommand.Parameters.Add("@ProductMenuYPos", SqlDbType.Int).Value = intProductMenuYPos
                    scCommand.Parameters.Add("@ProductMenuWidth", SqlDbType.Int).Value = intProductMenuWidth
                    scCommand.Parameters.Add("@ProductMenuHeight", SqlDbType.Int).Value = intProductMenuHeight
                    scCommand.Parameters.Add("@ProductMenuText", SqlDbType.NVarChar).Value = strProductMenuText

                    ' A Nothing image clears the stored image to NULL. To keep an existing image
                    ' with this overload, the caller has to pass the current bytes back in or use
                    ' the field-list Update below.
                    If (abytProductMenuImage Is Nothing) Then
                        scCommand.Parameters.Add("@ProductMenuImage", SqlDbType.Image).Value = System.DBNull.Value
                    Else
                        scCommand.Parameters.Add("@ProductMenuImage", SqlDbType.Image).Value = abytProductMenuImage
                    End If

                    ' Text and product code are bound as given, as in Insert.
                    scCommand.Parameters.Add("@ProductMenuProductCode", SqlDbType.VarChar).Value = strProductMenuProductCode

                    If (strProductMenuFont Is Nothing) Then
                        scCommand.Parameters.Add("@ProductMenuFont", SqlDbType.VarChar).Value = System.DBNull.Value
                    Else
                        scCommand.Parameters.Add("@ProductMenuFont", SqlDbType.VarChar).Value = strProductMenuFont
                    End If

                    ' Each optional styling value overwrites its column, so passing an empty font
                    ' color, for instance, erases a stored color.
                    If (decProductMenuFontSize.HasValue = False) Then
                        scCommand.Parameters.Add("@ProductMenuFontSize", SqlDbType.Decimal).Value = System.DBNull.Value
                    Else
                        scCommand.Parameters.Add("@ProductMenuFontSize", SqlDbType.Decimal).Value = decProductMenuFontSize
                    End If

                    If (intProductMenuFontStyle.HasValue = False) Then
                        scCommand.Parameters.Add("@ProductMenuFontStyle", SqlDbType.Int).Value = System.DBNull.Value
                    Else
                        scCommand.Parameters.Add("@ProductMenuFontStyle", SqlDbType.Int).Value = intProductMenuFontStyle
                    End If

                    If (intProductMenuFontAlignment.HasValue = False) Then
                        scCommand.Parameters.Add("@ProductMenuFontAlignment", SqlDbType.Int).Value = System.DBNull.Value
                    Else
                        scCommand.Parameters.Add("@ProductMenuFontAlignment", SqlDbType.Int).Value = intProductMenuFontAlignment
                    End If

                    If (intProductMenuFontColor.HasValue = False) Then
                        scCommand.Parameters.Add("@ProductMenuFontColor", SqlDbType.Int).Value = System.DBNull.Value
                    Else
                        scCommand.Parameters.Add("@ProductMenuFontColor", SqlDbType.Int).Value = intProductMenuFontColor
                    End If

                    If (intProductMenuFontOutlineColor.HasValue = False) Then
                        scCommand.Parameters.Add("@ProductMenuFontOutlineColor", SqlDbType.Int).Value = System.DBNull.Value
                    Else
                        scCommand.Parameters.Add("@ProductMenuFontOutlineColor", SqlDbType.Int).Value = intProductMenuFontOutlineColor
                    End If

                    If (decProductMenuOutlineSize.HasValue = False) Then
                        scCommand.Parameters.Add("@ProductMenuOutlineSize", SqlDbType.Decimal).Value = System.DBNull.Value
                    Else
                        scCommand.Parameters.Add("@ProductMenuOutlineSize", SqlDbType.Decimal).Value = decProductMenuOutlineSize
                    End If

                    ' The returned row count is discarded, so callers cannot tell from this method
                    ' whether any row matched.
                    scCommand.ExecuteNonQuery()
                End Using

                ' The connection is closed here before the Using ends, and the Using's dispose
                ' still closes it when an exception skips this line.
                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException

            ' Thread aborts keep their type, as in the inserts.
            Throw

        Catch ex As System.Exception

            ' Wrapped with the method name. With no transaction there is nothing to roll back, and
            ' a failed single UPDATE statement leaves the row as it was.
            Throw New System.ApplicationException("clsDbPosProductMenu.Update: Error updating record in table ""PosProductMenu"": " & ex.Message, ex)

        End Try

    End Sub

    '''<summary>
    '''Updates a record in the "PosProductMenu" table.
    '''</summary>
    Friend Shared Sub Update(ByVal drRow As clsDbPosProductMenu.clsDrPosProductMenu)

        ' Row-object counterpart of the typed Update. It does the same full overwrite on its own
        ' connection, with every value, the key included, taken from the row.
        Try

            ' This is the same statement as in the typed Update, and the two must stay in step
            ' with each other and with the insert column lists.
            Dim strSQL As String = "UPDATE " & _
                                   "[PosProductMenu] " & _
                             "SET " & _
                                   "[ProductMenuParentGuid] = @ProductMenuParentGuid" & _
                                   ", [ProductMenuPage] = @ProductMenuPage" & _
                                   ", [ProductMenuXPos] = @ProductMenuXPos" & _
                                   ", [ProductMenuYPos] = @ProductMenuYPos" & _
                                   ", [ProductMenuWidth] = @ProductMenuWidth" & _
                                   ", [ProductMenuHeight] = @ProductMenuHeight" & _
                                   ", [ProductMenuText] = @ProductMenuText" & _
                                   ", [ProductMenuImage] = @ProductMenuImage" & _
                                   ", [ProductMenuProductCode] = @ProductMenuProductCode" & _
                                   ", [ProductMenuFont] = @ProductMenuFont" & _
                                   ", [ProductMenuFontSize] = @ProductMenuFontSize" & _
                                   ", [ProductMenuFontStyle] = @ProductMenuFontStyle" & _
                                   ", [ProductMenuFontAlignment] = @ProductMenuFontAlignment" & _
                                   ", [ProductMenuFontColor] = @ProductMenuFontColor" & _
                                   ", [ProductMenuFontOutlineColor] = @ProductMenuFontOutlineColor" & _
                                   ", [ProductMenuOutlineSize] = @ProductMenuOutlineSize " & _
                              "WHERE " & _
                                   "[ProductMenuGuid] = @ProductMenuGuid"

            ' Uses its own autocommit connection, exactly like the typed Update.
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30

                    ' The key is read from the same row as the new values, so this updates the
                    ' database row whose guid the row object holds. Values are bound without
                    ' conversion, as in InsertManualKeys, so empty columns have to come back from
                    ' the row as DBNull to be written as NULL.
                    scCommand.Parameters.Add("@ProductMenuGuid", SqlDbType.UniqueIdentifier).Value = drRow(FieldNameProductMenuGuid)
                    scCommand.Parameters.Add("@ProductMenuParentGuid", SqlDbType.UniqueIdentifier).Value = drRow(FieldNameProductMenuParentGuid)
                    scCommand.Parameters.Add("@ProductMenuPage", SqlDbType.Int).Value = drRow(FieldNameProductMenuPage)
                    scCommand.Parameters.Add("@ProductMenuXPos", SqlDbType.Int).Value = drRow(FieldNameProductMenuXPos)
                    scCommand.Parameters.Add("@ProductMenuYPos", SqlDbType.Int).Value = drRow(FieldNameProductMenuYPos)
                    scCommand.Parameters.Add("@ProductMenuWidth", SqlDbType.Int).Value = drRow(FieldNameProductMenuWidth)
                    scCommand.Parameters.Add("@ProductMenuHeight", SqlDbType.Int).Value = drRow(FieldNameProductMenuHeight)
                    scCommand.Parameters.Add("@ProductMenuText", SqlDbType.NVarChar).Value = drRow(FieldNameProductMenuText)
                    scCommand.Parameters.Add("@ProductMenuImage", SqlDbType.Image).Value = drRow(FieldNameProductMenuImage)
                    scCommand.Parameters.Add("@ProductMenuProductCode", SqlDbType.VarChar).Value = drRow(FieldNameProductMenuProductCode)
                    scCommand.Parameters.Add("@ProductMenuFont", SqlDbType.VarChar).Value = drRow(FieldNameProductMenuFont)
                    scCommand.Parameters.Add("@ProductMenuFontSize", SqlDbType.Decimal).Value = drRow(FieldNameProductMenuFontSize)
                    scCommand.Parameters.Add("@ProductMenuFontStyle", SqlDbType.Int).Value = drRow(FieldNameProductMenuFontStyle)
                    scCommand.Parameters.Add("@ProductMenuFontAlignment", SqlDbType.Int).Value = drRow(FieldNameProductMenuFontAlignment)
                    scCommand.Parameters.Add("@ProductMenuFontColor", SqlDbType.Int).Value = drRow(FieldNameProductMenuFontColor)
                    scCommand.Parameters.Add("@ProductMenuFontOutlineColor", SqlDbType.Int).Value = drRow(FieldNameProductMenuFontOutlineColor)
                    scCommand.Parameters.Add("@ProductMenuOutlineSize", SqlDbType.Decimal).Value = drRow(FieldNameProductMenuOutlineSize)

                    ' Runs in autocommit and discards the row count, so a guid with no match goes
                    ' unnoticed.
                    scCommand.ExecuteNonQuery()
                End Using

                ' Closed explicitly, and the Using still disposes the connection if an exception
                ' skips this line.
                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException

            ' Thread aborts pass through unwrapped.
            Throw

        Catch ex As System.Exception

            ' Wrapped with the method name, and the original is kept as InnerException.
            Throw New System.ApplicationException("clsDbPosProductMenu.Update: Error updating record in table ""PosProductMenu"": " & ex.Message, ex)

        End Try

    End Sub

    '''<summary>
    '''Updates one or more field(s) in a record in the "PosProductMenu" table.
    '''</summary>
    Friend Shared Sub Update(ByVal guidProductMenuGuid As Guid, _
                            ByVal ParamArray aspParams() As SqlParameter)

        ' Updates only the columns named by the given parameters and leaves every other column of
        ' the matching row as it is. Each parameter name does double duty as the placeholder and,
        ' without its @, as the column name.
        Dim strSQL As String

        ' Collects one "[column] = @column" fragment per parameter, in the order the parameters
        ' were passed.
        Dim alstFieldNames As New List(Of String)

        Try

            ' With no parameters the loop adds nothing, so the SET list comes out empty and the
            ' server rejects the statement. The caller then receives that error as a wrapped
            ' ApplicationException.
            For Each spParam As SqlParameter In aspParams
                ' The leading @ is required because the name becomes the placeholder as given and,
                ' with the @ stripped, the column. This ApplicationException is raised inside the
                ' Try, so the general catch wraps it again and the final message holds both texts.
                If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

                ' For example, a parameter named "@ProductMenuText" gives "[ProductMenuText] =
                ' @ProductMenuText". TrimStart removes every leading @, not only the first.
                alstFieldNames.Add("[" & spParam.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            ' With two parameters, @ProductMenuPage and @ProductMenuXPos, this produces "UPDATE
            ' [PosProductMenu] SET [ProductMenuPage] = @ProductMenuPage, [ProductMenuXPos] =
            ' @ProductMenuXPos WHERE [ProductMenuGuid] = @ProductMenuGuid". Parameter names reach
            ' the SQL text as column names, so each one has to be an actual column of the table.
            strSQL = "UPDATE [PosProductMenu] SET " & String.Join(", ", alstFieldNames.ToArray) & " WHERE [ProductMenuGuid] = @ProductMenuGuid"

            ' Opens its own connection like the other updates, so the partial change also commits
            ' by itself.
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30

                    ' The key parameter is added here, so a caller that also passes its own
                    ' @ProductMenuGuid gives the command that name twice, and the server refuses
                    ' the statement.
                    scCommand.Parameters.Add("@ProductMenuGuid", SqlDbType.UniqueIdentifier).Value = guidProductMenuGuid
                    ' The caller's parameter objects are added as they are, keeping their types,
                    ' sizes and values. A SqlParameter can belong to only one parameter collection
                    ' at a time, so each call needs parameter objects that are not already
                    ' attached to another command. A Nothing value counts as not supplied, while
                    ' DBNull.Value writes NULL.
                    scCommand.Parameters.AddRange(aspParams)
                    ' Runs in autocommit and ignores the row count, so an unmatched guid changes
                    ' nothing and raises no error.
                    scCommand.ExecuteNonQuery()
                End Using

                ' Closed explicitly, and the Using still disposes the connection on failure.
                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException

            ' Thread aborts keep their type, as in the other methods.
            Throw

        Catch ex As System.Exception

            ' All other failures, the missing-@ check included, come out as an
            ' ApplicationException with the method name, and the original error is kept as
            ' InnerException.
            Throw New System.ApplicationException("clsDbPosProductMenu.Update: Error updating record in table ""PosProductMenu"": " & ex.Message, ex)

        End Try

    End Sub

#End Region


End Class
