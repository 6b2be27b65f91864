' Writes one company row from an in-memory row object into the HideCompany table on SQL Server, in
' one of two ways. InsertAutoKeys leaves the ID column out and lets the table's identity column
' assign it. It then reads the new key back on the same connection and stores it in the row.
' InsertManualKeys sends the row's existing ID, with identity insertion switched on for that one
' batch. Both open their own connection from modGlobals.Connection.PcsConnectionString, bind every
' value by parameter name from the row, and wrap any failure other than a thread abort in an
' ApplicationException, with no transaction.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbHideCompany

  ''' <summary>
  ''' Adds a new HideCompany row and writes the key the server gave it back into drRow, so after a
  ''' normal return the caller's row holds its database ID. The insert and the key read are two
  ''' separate commands on one connection with no transaction. If the insert succeeds and the read
  ''' then fails, the row stays in the table, drRow keeps its old ID, and the caller gets an
  ''' exception.
  ''' </summary>
  Friend Shared Sub InsertAutoKeys(drRow As clsDbHideCompany.clsDrHideCompany)

    ' Every failure inside, from opening the connection to reading the key, reaches the two Catch
    ' clauses at the end of the method.
    Try

      '' 1. Insert record to database table.
      Dim strSql As String = "INSERT INTO [HideCompany] " & _
                             "([fldHideCompanyCode], " & _
                             "[fldHideCompanyName], " & _
                             "[fldHideCompanyAddress], " & _
                             "[fldHideCompanyCity], " & _
                             "[fldHideCompanyState], " & _
                             "[fldHideCompanyPostcode], " & _
                             "[fldHideCompanyTel], " & _
                             "[fldHideCompanyFax], " & _
                             "[fldHideCompanyEmail], " & _
                             "[fldHideCompanyWeb], " & _
                             "[fldHideCompanyABN], " & _
                             "[fldHideCompanyContact1], " & _
                             "[fldHideCompanyContact2], " & _
                             "[fldHideCompanyActive], " & _
                             "[fldHideCompanyWeight1Min], " & _
                             "[fldHideCompanyWeight1Price], " & _
                             "[fldHideCompanyWeight2Min], " & _
                             "[fldHideCompanyWeight2Max], " & _
                             "[fldHideCompanyWeight2Price], " & _
                             "[fldHideCompanyWeight3Min], " & _
                             "[fldHideCompanyWeight3Max], " & _
                             "[fldHideCompanyWeight3Price], " & _
                             "[fldHideCompanyWeight4Min], " & _
                             "[fldHideCompanyWeight4Max], " & _
                             "[fldHideCompanyWeight4Price], " & _
                             "[fldHideCompanyWeight5Min], " & _
                             "[fldHideCompanyWeight5Max], " & _
                             "[fldHideCompanyWeight5Price], " & _
                             "[fldHideCompanyWeight6Min], " & _
                             "[fldHideCompanyWeight6Max], " & _
                             "[fldHideCompanyWeight6Price], " & _
                             "[fldHideCompanyWeight7Min], " & _
                             "[fldHideCompanyWeight7Max], " & _
                             "[fldHideCompanyWeight7Price], " & _
                             "[fldHideCompanyWeight8Min], " & _
                             "[fldHideCompanyWeight8Max], " & _
                             "[fldHideCompanyWeight8Price], " & _
                             "[fldHideCompanyWeight9Min], " & _
                             "[fldHideCompanyWeight9Max], " & _
                             "[fldHideCompanyWeight9Price], " & _
                             "[fldHideCompanyWeight10Min], " & _
                             "[fldHideCompanyWeight10Price]) " & _
                             "VALUES (@fldHideCompanyCode, " & _
                             "@fldHideCompanyName, " & _
                             "@fldHideCompanyAddress, " & _
                             "@fldHideCompanyCity, " & _
                             "@fldHideCompanyState, " & _
                             "@fldHideCompanyPostcode, " & _
                             "@fldHideCompanyTel, " & _
                             "@fldHideCompanyFax, " & _
                             "@fldHideCompanyEmail, " & _
                             "@fldHideCompanyWeb, " & _
                             "@fldHideCompanyABN, " & _
                             "@fldHideCompanyContact1, " & _
                             "@fldHideCompanyContact2, " & _
                             "@fldHideCompanyActive, " & _
                             "@fldHideCompanyWeight1Min, " & _
                             "@fldHideCompanyWeight1Price, " & _
                             "@fldHideCompanyWeight2Min, " & _
                             "@fldHideCompanyWeight2Max, " & _
                             "@fldHideCompanyWeight2Price, " & _
                             "@fldHideCompanyWeight3Min, " & _
                             "@fldHideCompanyWeight3Max, " & _
                             "@fldHideCompanyWeight3Price, " & _
                             "@fldHideCompanyWeight4Min, " & _
                             "@fldHideCompanyWeight4Max, " & _
                             "@fldHideCompanyWeight4Price, " & _
                             "@fldHideCompanyWeight5Min, " & _
                             "@fldHideCompanyWeight5Max, " & _
                             "@fldHideCompanyWeight5Price, " & _
                             "@fldHideCompanyWeight6Min, " & _
                             "@fldHideCompanyWeight6Max, " & _
                             "@fldHideCompanyWeight6Price, " & _
                             "@fldHideCompanyWeight7Min, " & _
                             "@fldHideCompanyWeight7Max, " & _
                             "@fldHideCompanyWeight7Price, " & _
                             "@fldHideCompanyWeight8Min, " & _
                             "@fldHideCompanyWeight8Max, " & _
                             "@fldHideCompanyWeight8Price, " & _
                             "@fldHideCompanyWeight9Min, " & _
                             "@fldHideCompanyWeight9Max, " & _
                             "@fldHideCompanyWeight9Price, " & _
                             "@fldHideCompanyWeight10Min, " & _
                             "@fldHideCompanyWeight10Price)"

      ' The key query below must run on this same open connection, because @@Identity is kept per
      ' session. A command on a fresh connection would not see the identity value made by this
      ' insert.
      Using cn As SqlConnection = New SqlConnection(modGlobals.Connection.PcsConnectionString)
        ' Opened once and shared by both commands. The Using block disposes it even when an
        ' exception skips the Close further down.
        cn.Open()
        ' The SQL lists 42 columns and leaves fldHideCompanyID out, so the identity column
        ' supplies it. Weight bands 1 and 10 have a Min and a Price but no Max, while bands 2 to 9
        ' have all three. Any change to the column list must be matched by a parameter added here,
        ' and the reverse.
        Using cm As SqlCommand = New SqlCommand(strSql, cn)
          ' Thirty seconds for this command; the key query below sets the same limit.
          cm.CommandTimeout = 30
          ' SqlClient binds parameters by name, so the order of these Add calls need not follow
          ' the VALUES list, but every @name in the SQL needs a parameter here. Each value is read
          ' from drRow by its field-name constant, and a DBNull value is sent as SQL NULL. No size
          ' is given, so each VarChar parameter takes its length from the value it is sent.
          cm.Parameters.Add("@fldHideCompanyCode", SqlDbType.VarChar).Value = drRow(FieldNamefldHideCompanyCode)
          cm.Parameters.Add("@fldHideCompanyName", SqlDbType.VarChar).Value = drRow(FieldNamefldHideCompanyName)
          cm.Parameters.Add("@fldHideCompanyAddress", SqlDbType.VarChar).Value = drRow(FieldNamefldHideCompanyAddress)
          cm.Parameters.Add("@fldHideCompanyCity", SqlDbType.VarChar).Value = drRow(FieldNamefldHideCompanyCity)
          cm.Parameters.Add("@fldHideCompanyState", SqlDbType.VarChar).Value = drRow(FieldNamefldHideCompanyState)
          cm.Parameters.Add("@fldHideCompanyPostcode", SqlDbType.VarChar).Value = drRow(FieldNamefldHideCompanyPostcode)
          cm.Parameters.Add("@fldHideCompanyTel", SqlDbType.VarChar).Value = drRow(FieldNamefldHideCompanyTel)
          cm.Parameters.Add("@fldHideCompanyFax", SqlDbType.VarChar).Value = drRow(FieldNamefldHideCompanyFax)
          cm.Parameters.Add("@fldHideCompanyEmail", SqlDbType.VarChar).Value = drRow(FieldNamefldHideCompanyEmail)
          cm.Parameters.Add("@fldHideCompanyWeb", SqlDbType.VarChar).Value = drRow(FieldNamefldHideCompanyWeb)
          cm.Parameters.Add("@fldHideCompanyABN", SqlDbType.VarChar).Value = drRow(FieldNamefldHideCompanyABN)
          cm.Parameters.Add("@fldHideCompanyContact1", SqlDbType.VarChar).Value = drRow(FieldNamefldHideCompanyContact1)
          cm.Parameters.Add("@fldHideCompanyContact2", SqlDbType.VarChar).Value = drRow(FieldNamefldHideCompanyContact2)
          ' The Active flag goes as a bit, so the row's value must be convertible to Boolean.
          cm.Parameters.Add("@fldHideCompanyActive", SqlDbType.Bit).Value = drRow(FieldNamefldHideCompanyActive)
          ' The weight bounds and prices all go as SQL money, so each value must convert to a
          ' decimal within the money range, which holds at most four decimal places.
          cm.Parameters.Add("@fldHideCompanyWeight1Min", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight1Min)
          cm.Parameters.Add("@fldHideCompanyWeight1Price", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight1Price)
          ' Band 2, like bands 3 to 9, has a Max as well as a Min, unlike band 1 above and band 10
          ' below.
          cm.Parameters.Add("@fldHideCompanyWeight2Min", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight2Min)
          cm.Parameters.Add("@fldHideCompanyWeight2Max", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight2Max)
          cm.Parameters.Add("@fldHideCompanyWeight2Price", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight2Price)
          cm.Parameters.Add("@fldHideCompanyWeight3Min", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight3Min)
          cm.Parameters.Add("@fldHideCompanyWeight3Max", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight3Max)
          cm.Parameters.Add("@fldHideCompanyWeight3Price", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight3Price)
          cm.Parameters.Add("@fldHideCompanyWeight4Min", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight4Min)
          cm.Parameters.Add("@fldHideCompanyWeight4Max", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight4Max)
          cm.Parameters.Add("@fldHideCompanyWeight4Price", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight4Price)
          cm.Parameters.Add("@fldHideCompanyWeight5Min", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight5Min)
          cm.Parameters.Add("@fldHideCompanyWeight5Max", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight5Max)
          cm.Parameters.Add("@fldHideCompanyWeight5Price", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight5Price)
          cm.Parameters.Add("@fldHideCompanyWeight6Min", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight6Min)
          cm.Parameters.Add("@fldHideCompanyWeight6Max", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight6Max)
          cm.Parameters.Add("@fldHideCompanyWeight6Price", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight6Price)
          cm.Parameters.Add("@fldHideCompanyWeight7Min", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight7Min)
          cm.Parameters.Add("@fldHideCompanyWeight7Max", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight7Max)
          cm.Parameters.Add("@fldHideCompanyWeight7Price", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight7Price)
          cm.Parameters.Add("@fldHideCompanyWeight8Min", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight8Min)
          cm.Parameters.Add("@fldHideCompanyWeight8Max", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight8Max)
          cm.Parameters.Add("@fldHideCompanyWeight8Price", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight8Price)
          cm.Parameters.Add("@fldHideCompanyWeight9Min", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight9Min)
          cm.Parameters.Add("@fldHideCompanyWeight9Max", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight9Max)
          cm.Parameters.Add("@fldHideCompanyWeight9Price", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight9Price)
          ' Band 10 has only Min and Price, as band 1 does. Nothing here checks that the bands'
          ' Min and Max values are ordered or do not overlap.
          cm.Parameters.Add("@fldHideCompanyWeight10Min", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight10Min)
          cm.Parameters.Add("@fldHideCompanyWeight10Price", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight10Price)
          ' Runs the insert only and ignores the returned count of affected rows. Any SQL error
          ' surfaces here as a SqlException that the Catch below wraps.
          cm.ExecuteNonQuery()
        End Using

        '' 2. Retrieve auto key.
        Using cm As SqlCommand = New SqlCommand("SELECT @@Identity", cn)
          cm.CommandTimeout = 30
          ' @@Identity is the last identity value made in this session, so it is read right after
          ' the insert on cn. ExecuteScalar returns it as an Object holding a Decimal, since
          ' @@Identity is numeric, and drRow's indexer stores it as the ID. For example, if the
          ' table's last key was 56 and its identity steps by 1, the row gains 57.
          drRow(FieldNamefldHideCompanyID) = cm.ExecuteScalar()
        End Using
        ' Closes before the Using ends; the disposal that follows also closes it on the error
        ' path.
        cn.Close()
      End Using

    Catch ex As Threading.ThreadAbortException
      ' A thread abort is passed on unchanged rather than wrapped like other errors, and a bare
      ' Throw keeps its original stack trace.
      Throw
    Catch ex As Exception
      ' Every other error, such as a timeout, a failed connection or a rejected value, becomes an
      ' ApplicationException. Its message names this method and the table and appends the original
      ' message. The original exception stays reachable through InnerException.
      Throw New ApplicationException("clsDbHideCompany.InsertAutoKeys: Error inserting record to table ""HideCompany"": " & ex.Message, ex)
    End Try

  End Sub

  ''' <summary>
  ''' Inserts the row with the key the caller placed in drRow, so the ID column is included.
  ''' IDENTITY_INSERT is switched on for HideCompany around the insert, so the identity column
  ''' takes the key. The key is not read back, since the caller already has it.
  ''' </summary>
  Friend Shared Sub InsertManualKeys(drRow As clsDbHideCompany.clsDrHideCompany)

    ' As in InsertAutoKeys, all failures from here on reach the Catch clauses. Their message
    ' begins with clsDbHideCompany.Insert, which is the text to look for in logged errors from
    ' this method.
    Try

      '' 1. Insert record to database table.
      Dim strSql As String = "SET IDENTITY_INSERT [HideCompany] ON; INSERT INTO [HideCompany] " & _
                             "([fldHideCompanyID], " & _
                             "[fldHideCompanyCode], " & _
                             "[fldHideCompanyName], " & _
                             "[fldHideCompanyAddress], " & _
                             "[fldHideCompanyCity], " & _
                             "[fldHideCompanyState], " & _
                             "[fldHideCompanyPostcode], " & _
                             "[fldHideCompanyTel], " & _
                             "[fldHideCompanyFax], " & _
                             "[fldHideCompanyEmail], " & _
                             "[fldHideCompanyWeb], " & _
                             "[fldHideCompanyABN], " & _
                             "[fldHideCompanyContact1], " & _
                             "[fldHideCompanyContact2], " & _
                             "[fldHideCompanyActive], " & _
                             "[fldHideCompanyWeight1Min], " & _
                             "[fldHideCompanyWeight1Price], " & _
                             "[fldHideCompanyWeight2Min], " & _
                             "[fldHideCompanyWeight2Max], " & _
                             "[fldHideCompanyWeight2Price], " & _
                             "[fldHideCompanyWeight3Min], " & _
                             "[fldHideCompanyWeight3Max], " & _
                             "[fldHideCompanyWeight3Price], " & _
                             "[fldHideCompanyWeight4Min], " & _
                             "[fldHideCompanyWeight4Max], " & _
                             "[fldHideCompanyWeight4Price], " & _
                             "[fldHideCompanyWeight5Min], " & _
                             "[fldHideCompanyWeight5Max], " & _
                             "[fldHideCompanyWeight5Price], " & _
                             "[fldHideCompanyWeight6Min], " & _
                             "[fldHideCompanyWeight6Max], " & _
                             "[fldHideCompanyWeight6Price], " & _
                             "[fldHideCompanyWeight7Min], " & _
                             "[fldHideCompanyWeight7Max], " & _
                             "[fldHideCompanyWeight7Price], " & _
                             "[fldHideCompanyWeight8Min], " & _
                             "[fldHideCompanyWeight8Max], " & _
                             "[fldHideCompanyWeight8Price], " & _
                             "[fldHideCompanyWeight9Min], " & _
                             "[fldHideCompanyWeight9Max], " & _
                             "[fldHideCompanyWeight9Price], " & _
                             "[fldHideCompanyWeight10Min], " & _
                             "[fldHideCompanyWeight10Price]) " & _
                             "VALUES (@fldHideCompanyID, " & _
                             "@fldHideCompanyCode, " & _
                             "@fldHideCompanyName, " & _
                             "@fldHideCompanyAddress, " & _
                             "@fldHideCompanyCity, " & _
                             "@fldHideCompanyState, " & _
                             "@fldHideCompanyPostcode, " & _
                             "@fldHideCompanyTel, " & _
                             "@fldHideCompanyFax, " & _
                             "@fldHideCompanyEmail, " & _
                             "@fldHideCompanyWeb, " & _
                             "@fldHideCompanyABN, " & _
                             "@fldHideCompanyContact1, " & _
                             "@fldHideCompanyContact2, " & _
                             "@fldHideCompanyActive, " & _
                             "@fldHideCompanyWeight1Min, " & _
                             "@fldHideCompanyWeight1Price, " & _
                             "@fldHideCompanyWeight2Min, " & _
                             "@fldHideCompanyWeight2Max, " & _
                             "@fldHideCompanyWeight2Price, " & _
                             "@fldHideCompanyWeight3Min, " & _
                             "@fldHideCompanyWeight3Max, " & _
                             "@fldHideCompanyWeight3Price, " & _
                             "@fldHideCompanyWeight4Min, " & _
                             "@fldHideCompanyWeight4Max, " & _
                             "@fldHideCompanyWeight4Price, " & _
                             "@fldHideCompanyWeight5Min, " & _
                             "@fldHideCompanyWeight5Max, " & _
                             "@fldHideCompanyWeight5Price, " & _
                             "@fldHideCompanyWeight6Min, " & _
                             "@fldHideCompanyWeight6Max, " & _
                             "@fldHideCompanyWeight6Price, " & _
                             "@fldHideCompanyWeight7Min, " & _
                             "@fldHideCompanyWeight7Max, " & _
                             "@fldHideCompanyWeight7Price, " & _
                             "@fldHideCompanyWeight8Min, " & _
                             "@fldHideCompanyWeight8Max, " & _
                             "@fldHideCompanyWeight8Price, " & _
                             "@fldHideCompanyWeight9Min, " & _
                             "@fldHideCompanyWeight9Max, " & _
                             "@fldHideCompanyWeight9Price, " & _
                             "@fldHideCompanyWeight10Min, " & _
                             "@fldHideCompanyWeight10Price); SET IDENTITY_INSERT [HideCompany] OFF"

      ' IDENTITY_INSERT set by this method applies to this connection's session only. Other
      ' sessions inserting into HideCompany at the same time still get server-assigned keys.
      Using cn As SqlConnection = New SqlConnection(modGlobals.Connection.PcsConnectionString)
        cn.Open()
        ' The three statements in strSql (ON, the insert, OFF) travel as one batch on this
        ' command, so all of them run in the same session. SQL Server lets only one table per
        ' session have IDENTITY_INSERT on at a time. Changing the setting needs table rights that
        ' the login behind the connection string must hold.
        Using cm As SqlCommand = New SqlCommand(strSql, cn)
          cm.CommandTimeout = 30
          ' The ID is sent as bigint, so drRow's ID value must convert to a 64-bit integer. If the
          ' key is above the table's current identity value, SQL Server moves that value up to it.
          ' For example, with a current value of 50 and an increment of 1, inserting key 120 here
          ' makes the next InsertAutoKeys row get 121.
          cm.Parameters.Add("@fldHideCompanyID", SqlDbType.BigInt).Value = drRow(FieldNamefldHideCompanyID)
          ' Parameters again bind by name. This list holds the same 42 values as InsertAutoKeys
          ' plus @fldHideCompanyID, 43 in all. The two lists must change together to keep both
          ' methods writing the same columns.
          cm.Parameters.Add("@fldHideCompanyCode", SqlDbType.VarChar).Value = drRow(FieldNamefldHideCompanyCode)
          cm.Parameters.Add("@fldHideCompanyName", SqlDbType.VarChar).Value = drRow(FieldNamefldHideCompanyName)
          cm.Parameters.Add("@fldHideCompanyAddress", SqlDbType.VarChar).Value = drRow(FieldNamefldHideCompanyAddress)
          cm.Parameters.Add("@fldHideCompanyCity", SqlDbType.VarChar).Value = drRow(FieldNamefldHideCompanyCity)
          cm.Parameters.Add("@fldHideCompanyState", SqlDbType.VarChar).Value = drRow(FieldNamefldHideCompanyState)
          cm.Parameters.Add("@fldHideCompanyPostcode", SqlDbType.VarChar).Value = drRow(FieldNamefldHideCompanyPostcode)
          cm.Parameters.Add("@fldHideCompanyTel", SqlDbType.VarChar).Value = drRow(FieldNamefldHideCompanyTel)
          cm.Parameters.Add("@fldHideCompanyFax", SqlDbType.VarChar).Value = drRow(FieldNamefldHideCompanyFax)
          cm.Parameters.Add("@fldHideCompanyEmail", SqlDbType.VarChar).Value = drRow(FieldNamefldHideCompanyEmail)
          cm.Parameters.Add("@fldHideCompanyWeb", SqlDbType.VarChar).Value = drRow(FieldNamefldHideCompanyWeb)
          cm.Parameters.Add("@fldHideCompanyABN", SqlDbType.VarChar).Value = drRow(FieldNamefldHideCompanyABN)
          cm.Parameters.Add("@fldHideCompanyContact1", SqlDbType.VarChar).Value = drRow(FieldNamefldHideCompanyContact1)
          cm.Parameters.Add("@fldHideCompanyContact2", SqlDbType.VarChar).Value = drRow(FieldNamefldHideCompanyContact2)
          ' Same typing as in InsertAutoKeys: Active must convert to Boolean, and each weight
          ' value below must be a decimal that fits SQL money.
          cm.Parameters.Add("@fldHideCompanyActive", SqlDbType.Bit).Value = drRow(FieldNamefldHideCompanyActive)
          cm.Parameters.Add("@fldHideCompanyWeight1Min", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight1Min)
          cm.Parameters.Add("@fldHideCompanyWeight1Price", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight1Price)
          cm.Parameters.Add("@fldHideCompanyWeight2Min", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight2Min)
          cm.Parameters.Add("@fldHideCompanyWeight2Max", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight2Max)
          cm.Parameters.Add("@fldHideCompanyWeight2Price", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight2Price)
          cm.Parameters.Add("@fldHideCompanyWeight3Min", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight3Min)
          cm.Parameters.Add("@fldHideCompanyWeight3Max", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight3Max)
          cm.Parameters.Add("@fldHideCompanyWeight3Price", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight3Price)
          cm.Parameters.Add("@fldHideCompanyWeight4Min", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight4Min)
          cm.Parameters.Add("@fldHideCompanyWeight4Max", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight4Max)
          cm.Parameters.Add("@fldHideCompanyWeight4Price", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight4Price)
          cm.Parameters.Add("@fldHideCompanyWeight5Min", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight5Min)
          cm.Parameters.Add("@fldHideCompanyWeight5Max", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight5Max)
          cm.Parameters.Add("@fldHideCompanyWeight5Price", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight5Price)
          cm.Parameters.Add("@fldHideCompanyWeight6Min", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight6Min)
          cm.Parameters.Add("@fldHideCompanyWeight6Max", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight6Max)
          cm.Parameters.Add("@fldHideCompanyWeight6Price", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight6Price)
          cm.Parameters.Add("@fldHideCompanyWeight7Min", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight7Min)
          cm.Parameters.Add("@fldHideCompanyWeight7Max", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight7Max)
          cm.Parameters.Add("@fldHideCompanyWeight7Price", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight7Price)
          cm.Parameters.Add("@fldHideCompanyWeight8Min", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight8Min)
          cm.Parameters.Add("@fldHideCompanyWeight8Max", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight8Max)
          cm.Parameters.Add("@fldHideCompanyWeight8Price", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight8Price)
          cm.Parameters.Add("@fldHideCompanyWeight9Min", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight9Min)
          cm.Parameters.Add("@fldHideCompanyWeight9Max", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight9Max)
          cm.Parameters.Add("@fldHideCompanyWeight9Price", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight9Price)
          cm.Parameters.Add("@fldHideCompanyWeight10Min", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight10Min)
          ' Last value, band 10 Price; as in InsertAutoKeys, bands 1 and 10 have no Max column.
          cm.Parameters.Add("@fldHideCompanyWeight10Price", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight10Price)
          ' Any error the server reports for the batch, including one from the IDENTITY_INSERT
          ' statements, surfaces here as a SqlException and goes to the Catch below.
          cm.ExecuteNonQuery()
        End Using
        ' Explicit close as in InsertAutoKeys; disposal at End Using covers the error path.
        cn.Close()
      End Using

    Catch ex As Threading.ThreadAbortException
      ' Thread aborts are rethrown untouched, matching InsertAutoKeys.
      Throw
    Catch ex As Exception
      ' Other errors are wrapped the same way as in InsertAutoKeys, with the original kept as
      ' InnerException and its message appended after the method and table names.
      Throw New ApplicationException("clsDbHideCompany.Insert: Error inserting record to table ""HideCompany"": " & ex.Message, ex)
    End Try

  End Sub

End Class
