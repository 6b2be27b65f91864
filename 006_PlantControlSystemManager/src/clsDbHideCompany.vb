' Inserts one row into the HideCompany table and returns the identity value the server generated
' for it, with a name and type constant for each of its columns. Insert takes every column except
' the identity as an argument and binds each one to a named parameter. It then runs the INSERT on
' a freshly opened connection and reads @@Identity on that same connection, so the two commands
' must share it and run in that order. Text arguments passed as Nothing and Decimal? arguments
' without a value are stored as NULL. Any failure other than a thread abort is rethrown as an
' ApplicationException that names the method and table and keeps the original as its inner
' exception.
Imports System.Data.SqlClient

#Region "clsDbHideCompany : Data Class"
Partial Friend NotInheritable Class clsDbHideCompany

#Region "Field Constants"
    ''' <summary>
    ''' Identity column of HideCompany. Insert never writes it: the server generates it, and Insert
    ''' reads it back afterwards. BigInt matches the Long that Insert returns.
    ''' </summary>
    Public Const FieldNamefldHideCompanyID As String = "fldHideCompanyID"
    ''' <summary>
    ''' Each FieldType constant pairs with the FieldName constant just above it. Insert uses literal
    ''' column names and literal SqlDbType values rather than these constants, so a change here must
    ''' be repeated in the SQL text and in the matching Parameters.Add call.
    ''' </summary>
    Public Const FieldTypefldHideCompanyID As SqlDbType = SqlDbType.BigInt

    ''' <summary>
    ''' Code and Name are the only text columns that Insert binds without a Nothing test. The
    ''' remaining VarChar columns below become NULL when Insert is passed Nothing for them.
    ''' </summary>
    Public Const FieldNamefldHideCompanyCode As String = "fldHideCompanyCode"
    Public Const FieldTypefldHideCompanyCode As SqlDbType = SqlDbType.VarChar

    Public Const FieldNamefldHideCompanyName As String = "fldHideCompanyName"
    Public Const FieldTypefldHideCompanyName As SqlDbType = SqlDbType.VarChar

    ''' <summary>
    ''' Address, City, State and Postcode are separate VarChar columns. Insert passes each one
    ''' through independently, so any of them can be NULL while the others hold text.
    ''' </summary>
    Public Const FieldNamefldHideCompanyAddress As String = "fldHideCompanyAddress"
    Public Const FieldTypefldHideCompanyAddress As SqlDbType = SqlDbType.VarChar

    Public Const FieldNamefldHideCompanyCity As String = "fldHideCompanyCity"
    Public Const FieldTypefldHideCompanyCity As SqlDbType = SqlDbType.VarChar

    Public Const FieldNamefldHideCompanyState As String = "fldHideCompanyState"
    Public Const FieldTypefldHideCompanyState As SqlDbType = SqlDbType.VarChar

    Public Const FieldNamefldHideCompanyPostcode As String = "fldHideCompanyPostcode"
    Public Const FieldTypefldHideCompanyPostcode As SqlDbType = SqlDbType.VarChar

    Public Const FieldNamefldHideCompanyTel As String = "fldHideCompanyTel"
    Public Const FieldTypefldHideCompanyTel As SqlDbType = SqlDbType.VarChar

    Public Const FieldNamefldHideCompanyFax As String = "fldHideCompanyFax"
    Public Const FieldTypefldHideCompanyFax As SqlDbType = SqlDbType.VarChar

    Public Const FieldNamefldHideCompanyEmail As String = "fldHideCompanyEmail"
    Public Const FieldTypefldHideCompanyEmail As SqlDbType = SqlDbType.VarChar

    Public Const FieldNamefldHideCompanyWeb As String = "fldHideCompanyWeb"
    Public Const FieldTypefldHideCompanyWeb As SqlDbType = SqlDbType.VarChar

    Public Const FieldNamefldHideCompanyABN As String = "fldHideCompanyABN"
    Public Const FieldTypefldHideCompanyABN As SqlDbType = SqlDbType.VarChar

    Public Const FieldNamefldHideCompanyContact1 As String = "fldHideCompanyContact1"
    Public Const FieldTypefldHideCompanyContact1 As SqlDbType = SqlDbType.VarChar

    Public Const FieldNamefldHideCompanyContact2 As String = "fldHideCompanyContact2"
    Public Const FieldTypefldHideCompanyContact2 As SqlDbType = SqlDbType.VarChar

    ''' <summary>
    ''' Bit column bound straight from a non-nullable Boolean, so Insert can never write NULL to it.
    ''' True goes in as 1 and False as 0.
    ''' </summary>
    Public Const FieldNamefldHideCompanyActive As String = "fldHideCompanyActive"
    Public Const FieldTypefldHideCompanyActive As SqlDbType = SqlDbType.Bit

    ''' <summary>
    ''' The Weight columns form ten numbered groups. Group 1 has only Min and Price, groups 2 to 9
    ''' each have Min, Max and Price, and group 10 again has only Min and Price, giving 28 money
    ''' columns in all.
    ''' </summary>
    Public Const FieldNamefldHideCompanyWeight1Min As String = "fldHideCompanyWeight1Min"
    Public Const FieldTypefldHideCompanyWeight1Min As SqlDbType = SqlDbType.Money

    Public Const FieldNamefldHideCompanyWeight1Price As String = "fldHideCompanyWeight1Price"
    Public Const FieldTypefldHideCompanyWeight1Price As SqlDbType = SqlDbType.Money

    ''' <summary>
    ''' From group 2 onward a Max constant sits between Min and Price. Nothing in this class
    ''' compares Min with Max or checks that groups don't overlap, so the values are stored exactly
    ''' as given.
    ''' </summary>
    Public Const FieldNamefldHideCompanyWeight2Min As String = "fldHideCompanyWeight2Min"
    Public Const FieldTypefldHideCompanyWeight2Min As SqlDbType = SqlDbType.Money

    Public Const FieldNamefldHideCompanyWeight2Max As String = "fldHideCompanyWeight2Max"
    Public Const FieldTypefldHideCompanyWeight2Max As SqlDbType = SqlDbType.Money

    Public Const FieldNamefldHideCompanyWeight2Price As String = "fldHideCompanyWeight2Price"
    Public Const FieldTypefldHideCompanyWeight2Price As SqlDbType = SqlDbType.Money

    Public Const FieldNamefldHideCompanyWeight3Min As String = "fldHideCompanyWeight3Min"
    Public Const FieldTypefldHideCompanyWeight3Min As SqlDbType = SqlDbType.Money

    Public Const FieldNamefldHideCompanyWeight3Max As String = "fldHideCompanyWeight3Max"
    Public Const FieldTypefldHideCompanyWeight3Max As SqlDbType = SqlDbType.Money

    Public Const FieldNamefldHideCompanyWeight3Price As String = "fldHideCompanyWeight3Price"
    Public Const FieldTypefldHideCompanyWeight3Price As SqlDbType = SqlDbType.Money

    Public Const FieldNamefldHideCompanyWeight4Min As String = "fldHideCompanyWeight4Min"
    Public Const FieldTypefldHideCompanyWeight4Min As SqlDbType = SqlDbType.Money

    Public Const FieldNamefldHideCompanyWeight4Max As String = "fldHideCompanyWeight4Max"
    Public Const FieldTypefldHideCompanyWeight4Max As SqlDbType = SqlDbType.Money

    Public Const FieldNamefldHideCompanyWeight4Price As String = "fldHideCompanyWeight4Price"
    Public Const FieldTypefldHideCompanyWeight4Price As SqlDbType = SqlDbType.Money

    Public Const FieldNamefldHideCompanyWeight5Min As String = "fldHideCompanyWeight5Min"
    Public Const FieldTypefldHideCompanyWeight5Min As SqlDbType = SqlDbType.Money

    Public Const FieldNamefldHideCompanyWeight5Max As String = "fldHideCompanyWeight5Max"
    Public Const FieldTypefldHideCompanyWeight5Max As SqlDbType = SqlDbType.Money

    Public Const FieldNamefldHideCompanyWeight5Price As String = "fldHideCompanyWeight5Price"
    Public Const FieldTypefldHideCompanyWeight5Price As SqlDbType = SqlDbType.Money

    Public Const FieldNamefldHideCompanyWeight6Min As String = "fldHideCompanyWeight6Min"
    Public Const FieldTypefldHideCompanyWeight6Min As SqlDbType = SqlDbType.Money

    Public Const FieldNamefldHideCompanyWeight6Max As String = "fldHideCompanyWeight6Max"
    Public Const FieldTypefldHideCompanyWeight6Max As SqlDbType = SqlDbType.Money

    Public Const FieldNamefldHideCompanyWeight6Price As String = "fldHideCompanyWeight6Price"
    Public Const FieldTypefldHideCompanyWeight6Price As SqlDbType = SqlDbType.Money

    Public Const FieldNamefldHideCompanyWeight7Min As String = "fldHideCompanyWeight7Min"
    Public Const FieldTypefldHideCompanyWeight7Min As SqlDbType = SqlDbType.Money

    Public Const FieldNamefldHideCompanyWeight7Max As String = "fldHideCompanyWeight7Max"
    Public Const FieldTypefldHideCompanyWeight7Max As SqlDbType = SqlDbType.Money

    Public Const FieldNamefldHideCompanyWeight7Price As String = "fldHideCompanyWeight7Price"
    Public Const FieldTypefldHideCompanyWeight7Price As SqlDbType = SqlDbType.Money

    Public Const FieldNamefldHideCompanyWeight8Min As String = "fldHideCompanyWeight8Min"
    Public Const FieldTypefldHideCompanyWeight8Min As SqlDbType = SqlDbType.Money

    Public Const FieldNamefldHideCompanyWeight8Max As String = "fldHideCompanyWeight8Max"
    Public Const FieldTypefldHideCompanyWeight8Max As SqlDbType = SqlDbType.Money

    Public Const FieldNamefldHideCompanyWeight8Price As String = "fldHideCompanyWeight8Price"
    Public Const FieldTypefldHideCompanyWeight8Price As SqlDbType = SqlDbType.Money

    Public Const FieldNamefldHideCompanyWeight9Min As String = "fldHideCompanyWeight9Min"
    Public Const FieldTypefldHideCompanyWeight9Min As SqlDbType = SqlDbType.Money

    Public Const FieldNamefldHideCompanyWeight9Max As String = "fldHideCompanyWeight9Max"
    Public Const FieldTypefldHideCompanyWeight9Max As SqlDbType = SqlDbType.Money

    Public Const FieldNamefldHideCompanyWeight9Price As String = "fldHideCompanyWeight9Price"
    Public Const FieldTypefldHideCompanyWeight9Price As SqlDbType = SqlDbType.Money

    ''' <summary>
    ''' Group 10 has no Max constant, matching group 1, and Insert has no Max argument, column or
    ''' parameter for it either.
    ''' </summary>
    Public Const FieldNamefldHideCompanyWeight10Min As String = "fldHideCompanyWeight10Min"
    Public Const FieldTypefldHideCompanyWeight10Min As SqlDbType = SqlDbType.Money

    ''' <summary>
    ''' Last column constant. Counting the identity there are 43 FieldName/FieldType pairs, and
    ''' Insert writes every one except fldHideCompanyID.
    ''' </summary>
    Public Const FieldNamefldHideCompanyWeight10Price As String = "fldHideCompanyWeight10Price"
    Public Const FieldTypefldHideCompanyWeight10Price As SqlDbType = SqlDbType.Money

#End Region

#Region "Records Methods"

    ''' <summary>
    ''' Insert a record to database table HideCompany
    ''' </summary>
    ''' <returns>Record identity in the table, liInsertedId.</returns>
    Friend Shared Function Insert( _
      ByVal strfldHideCompanyCode As String, ByVal strfldHideCompanyName As String, ByVal strfldHideCompanyAddress As String, _
      ByVal strfldHideCompanyCity As String, ByVal strfldHideCompanyState As String, ByVal strfldHideCompanyPostcode As String, _
      ByVal strfldHideCompanyTel As String, ByVal strfldHideCompanyFax As String, ByVal strfldHideCompanyEmail As String, _
      ByVal strfldHideCompanyWeb As String, ByVal strfldHideCompanyABN As String, ByVal strfldHideCompanyContact1 As String, _
      ByVal strfldHideCompanyContact2 As String, ByVal blnfldHideCompanyActive As Boolean, ByVal decfldHideCompanyWeight1Min As Decimal?, _
      ByVal decfldHideCompanyWeight1Price As Decimal?, ByVal decfldHideCompanyWeight2Min As Decimal?, ByVal decfldHideCompanyWeight2Max As Decimal?, _
      ByVal decfldHideCompanyWeight2Price As Decimal?, ByVal decfldHideCompanyWeight3Min As Decimal?, ByVal decfldHideCompanyWeight3Max As Decimal?, _
      ByVal decfldHideCompanyWeight3Price As Decimal?, ByVal decfldHideCompanyWeight4Min As Decimal?, ByVal decfldHideCompanyWeight4Max As Decimal?, _
      ByVal decfldHideCompanyWeight4Price As Decimal?, ByVal decfldHideCompanyWeight5Min As Decimal?, ByVal decfldHideCompanyWeight5Max As Decimal?, _
      ByVal decfldHideCompanyWeight5Price As Decimal?, ByVal decfldHideCompanyWeight6Min As Decimal?, ByVal decfldHideCompanyWeight6Max As Decimal?, _
      ByVal decfldHideCompanyWeight6Price As Decimal?, ByVal decfldHideCompanyWeight7Min As Decimal?, ByVal decfldHideCompanyWeight7Max As Decimal?, _
      ByVal decfldHideCompanyWeight7Price As Decimal?, ByVal decfldHideCompanyWeight8Min As Decimal?, ByVal decfldHideCompanyWeight8Max As Decimal?, _
      ByVal decfldHideCompanyWeight8Price As Decimal?, ByVal decfldHideCompanyWeight9Min As Decimal?, ByVal decfldHideCompanyWeight9Max As Decimal?, _
      ByVal decfldHideCompanyWeight9Price As Decimal?, ByVal decfldHideCompanyWeight10Min As Decimal?, ByVal decfldHideCompanyWeight10Price As Decimal? _
    ) As Long

        ' Initialise variables
        Dim liInsertedId As Long

        ' Everything from building the SQL to reading the identity runs inside this Try, and the
        ' Using blocks dispose both commands and the connection on any exit path, including a
        ' failure part-way through. Both commands get a 30-second CommandTimeout. After the
        ' INSERT, SELECT @@Identity runs on the same open connection, because @@Identity reports
        ' the last identity value created in that session. If it yields DBNull, CLng fails, and
        ' that failure is wrapped like any other error, as is a failed Open or a constraint
        ' violation; a ThreadAbortException is rethrown unchanged instead.
        Try

            ' The column list and the VALUES list are positional, so the nth column receives the
            ' nth placeholder; both lists must keep the same order and the same length of 42
            ' entries. Placeholders are matched to the Parameters.Add calls below by name, so each
            ' @name needs one Add or the server rejects the statement when it executes. Values
            ' travel as parameters rather than being concatenated into this string, so quotes or
            ' brackets in company text are stored literally.
            Dim InsertSQL As String = "INSERT INTO [HideCompany] " & _
              "([fldHideCompanyCode], [fldHideCompanyName], [fldHideCompanyAddress], [fldHideCompanyCity], " & _
              "[fldHideCompanyState], [fldHideCompanyPostcode], [fldHideCompanyTel], [fldHideCompanyFax], " & _
              "[fldHideCompanyEmail], [fldHideCompanyWeb], [fldHideCompanyABN], [fldHideCompanyContact1], " & _
              "[fldHideCompanyContact2], [fldHideCompanyActive], [fldHideCompanyWeight1Min], [fldHideCompanyWeight1Price], " & _
              "[fldHideCompanyWeight2Min], [fldHideCompanyWeight2Max], [fldHideCompanyWeight2Price], [fldHideCompanyWeight3Min], " & _
              "[fldHideCompanyWeight3Max], [fldHideCompanyWeight3Price], [fldHideCompanyWeight4Min], [fldHideCompanyWeight4Max], " & _
              "[fldHideCompanyWeight4Price], [fldHideCompanyWeight5Min], [fldHideCompanyWeight5Max], [fldHideCompanyWeight5Price], " & _
              "[fldHideCompanyWeight6Min], [fldHideCompanyWeight6Max], [fldHideCompanyWeight6Price], [fldHideCompanyWeight7Min], " & _
              "[fldHideCompanyWeight7Max], [fldHideCompanyWeight7Price], [fldHideCompanyWeight8Min], [fldHideCompanyWeight8Max], " & _
              "[fldHideCompanyWeight8Price], [fldHideCompanyWeight9Min], [fldHideCompanyWeight9Max], [fldHideCompanyWeight9Price], " & _
              "[fldHideCompanyWeight10Min], [fldHideCompanyWeight10Price]) " & _
              "VALUES (@fldHideCompanyCode, @fldHideCompanyName, @fldHideCompanyAddress, @fldHideCompanyCity, " & _
              "@fldHideCompanyState, @fldHideCompanyPostcode, @fldHideCompanyTel, @fldHideCompanyFax, " & _
              "@fldHideCompanyEmail, @fldHideCompanyWeb, @fldHideCompanyABN, @fldHideCompanyContact1, " & _
              "@fldHideCompanyContact2, @fldHideCompanyActive, @fldHideCompanyWeight1Min, @fldHideCompanyWeight1Price, " & _
              "@fldHideCompanyWeight2Min, @fldHideCompanyWeight2Max, @fldHideCompanyWeight2Price, @fldHideCompanyWeight3Min, " & _
              "@fldHideCompanyWeight3Max, @fldHideCompanyWeight3Price, @fldHideCompanyWeight4Min, @fldHideCompanyWeight4Max, " & _
              "@fldHideCompanyWeight4Price, @fldHideCompanyWeight5Min, @fldHideCompanyWeight5Max, @fldHideCompanyWeight5Price, " & _
              "@fldHideCompanyWeight6Min, @fldHideCompanyWeight6Max, @fldHideCompanyWeight6Price, @fldHideCompanyWeight7Min, " & _
              "@fldHideCompanyWeight7Max, @fldHideCompanyWeight7Price, @fldHideCompanyWeight8Min, @fldHideCompanyWeight8Max, " & _
              "@fldHideCompanyWeight8Price, @fldHideCompanyWeight9Min, @fldHideCompanyWeight9Max, @fldHideCompanyWeight9Price, " & _
              "@fldHideCompanyWeight10Min, @fldHideCompanyWeight10Price)"

            ' Create a new instance of a database connection
            Using SQLConn As SqlConnection = New SqlConnection(Connection.PcsConnectionString)

                ' Open the connection
                SQLConn.Open()

                ' Attempt to insert a database record
                Using SQLComm As SqlCommand = New SqlCommand(InsertSQL, SQLConn)

                    ' Set the CommandTimeout
                    SQLComm.CommandTimeout = 30

                    ' Define SQL command parameters
                    SQLComm.Parameters.Add("@fldHideCompanyCode", SqlDbType.VarChar).Value = strfldHideCompanyCode
                    ' Code and Name are bound as given. An empty string is stored as an empty
                    ' string, not as NULL.
                    SQLComm.Parameters.Add("@fldHideCompanyName", SqlDbType.VarChar).Value = strfldHideCompanyName
                    ' From Address onward, each text argument is tested for Nothing. Nothing
                    ' becomes DBNull.Value, so the column stores NULL, while any other string is
                    ' stored as is. For example, Address = Nothing stores NULL, but Address = ""
                    ' stores an empty string.
                    If strfldHideCompanyAddress Is Nothing Then
                        ' Each branch adds the same parameter name once, so the
                        ' @fldHideCompanyAddress placeholder is bound whichever path runs. Adding
                        ' it in both branches would create a duplicate name.
                        SQLComm.Parameters.Add("@fldHideCompanyAddress", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        SQLComm.Parameters.Add("@fldHideCompanyAddress", SqlDbType.VarChar).Value = strfldHideCompanyAddress
                    End If
                    ' City follows the same Nothing-to-NULL rule. No trimming happens, so a value
                    ' made only of spaces is stored as spaces, not as NULL.
                    If strfldHideCompanyCity Is Nothing Then
                        SQLComm.Parameters.Add("@fldHideCompanyCity", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        SQLComm.Parameters.Add("@fldHideCompanyCity", SqlDbType.VarChar).Value = strfldHideCompanyCity
                    End If
                    ' State and Postcode likewise get no format or length check here. A value
                    ' longer than the column allows fails only when the server executes the
                    ' INSERT, and it then reaches the caller as the wrapped ApplicationException.
                    If strfldHideCompanyState Is Nothing Then
                        SQLComm.Parameters.Add("@fldHideCompanyState", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        SQLComm.Parameters.Add("@fldHideCompanyState", SqlDbType.VarChar).Value = strfldHideCompanyState
                    End If
                    If strfldHideCompanyPostcode Is Nothing Then
                        SQLComm.Parameters.Add("@fldHideCompanyPostcode", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        SQLComm.Parameters.Add("@fldHideCompanyPostcode", SqlDbType.VarChar).Value = strfldHideCompanyPostcode
                    End If
                    ' Tel is free text in a VarChar column. Digits, spaces and punctuation are all
                    ' written verbatim, with no normalisation between input and column.
                    If strfldHideCompanyTel Is Nothing Then
                        SQLComm.Parameters.Add("@fldHideCompanyTel", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        SQLComm.Parameters.Add("@fldHideCompanyTel", SqlDbType.VarChar).Value = strfldHideCompanyTel
                    End If
                    ' Fax is independent of Tel: supplying one and passing Nothing for the other
                    ' stores text in one column and NULL in the other.
                    If strfldHideCompanyFax Is Nothing Then
                        SQLComm.Parameters.Add("@fldHideCompanyFax", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        SQLComm.Parameters.Add("@fldHideCompanyFax", SqlDbType.VarChar).Value = strfldHideCompanyFax
                    End If
                    ' Email is passed through without any check of its form. Nothing gives NULL,
                    ' and anything else, including an empty string, is written as given.
                    If strfldHideCompanyEmail Is Nothing Then
                        SQLComm.Parameters.Add("@fldHideCompanyEmail", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        SQLComm.Parameters.Add("@fldHideCompanyEmail", SqlDbType.VarChar).Value = strfldHideCompanyEmail
                    End If

                    ' Web follows the same pattern. The value goes into the parameter unchanged,
                    ' whatever it contains.
                    If strfldHideCompanyWeb Is Nothing Then
                        SQLComm.Parameters.Add("@fldHideCompanyWeb", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        SQLComm.Parameters.Add("@fldHideCompanyWeb", SqlDbType.VarChar).Value = strfldHideCompanyWeb
                    End If

                    ' ABN is stored as text in a VarChar column, so leading zeros and embedded
                    ' spaces in the supplied string survive unchanged.
                    If strfldHideCompanyABN Is Nothing Then
                        SQLComm.Parameters.Add("@fldHideCompanyABN", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        SQLComm.Parameters.Add("@fldHideCompanyABN", SqlDbType.VarChar).Value = strfldHideCompanyABN
                    End If
                    ' Contact1 and Contact2 are bound separately. Supplying only Contact2 leaves
                    ' Contact1 NULL rather than moving the value into the first slot.
                    If strfldHideCompanyContact1 Is Nothing Then
                        SQLComm.Parameters.Add("@fldHideCompanyContact1", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        SQLComm.Parameters.Add("@fldHideCompanyContact1", SqlDbType.VarChar).Value = strfldHideCompanyContact1
                    End If
                    If strfldHideCompanyContact2 Is Nothing Then
                        SQLComm.Parameters.Add("@fldHideCompanyContact2", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        SQLComm.Parameters.Add("@fldHideCompanyContact2", SqlDbType.VarChar).Value = strfldHideCompanyContact2
                    End If

                    ' Active needs no Nothing test because a Boolean always has a value. It is the
                    ' only non-text, non-money argument Insert takes.
                    SQLComm.Parameters.Add("@fldHideCompanyActive", SqlDbType.Bit).Value = blnfldHideCompanyActive

                    ' Section for decfldHideCompanyWeight1Min
                    If decfldHideCompanyWeight1Min.HasValue = False Then
                        ' Decimal? arguments are tested with HasValue rather than Is Nothing. An
                        ' empty Decimal? becomes DBNull.Value and the column stores NULL, which
                        ' keeps absence distinct from zero: Weight1Min = Nothing stores NULL,
                        ' while Weight1Min = 0D stores 0.
                        SQLComm.Parameters.Add("@fldHideCompanyWeight1Min", SqlDbType.Money).Value = DBNull.Value
                    Else
                        ' With HasValue True, the Decimal? is assigned to Value directly and boxes
                        ' to its Decimal, so 12.5 is sent as the money value 12.5. A value outside
                        ' the range of SQL money makes the command fail when it executes, and that
                        ' failure is wrapped in the ApplicationException.
                        SQLComm.Parameters.Add("@fldHideCompanyWeight1Min", SqlDbType.Money).Value = decfldHideCompanyWeight1Min
                    End If
                    ' Section for decfldHideCompanyWeight1Price
                    If decfldHideCompanyWeight1Price.HasValue = False Then
                        ' Group 1 binds only Min and Price, with no Weight1Max parameter, matching
                        ' both SQL lists.
                        SQLComm.Parameters.Add("@fldHideCompanyWeight1Price", SqlDbType.Money).Value = DBNull.Value
                    Else
                        SQLComm.Parameters.Add("@fldHideCompanyWeight1Price", SqlDbType.Money).Value = decfldHideCompanyWeight1Price
                    End If
                    ' Section for decfldHideCompanyWeight2Min
                    If decfldHideCompanyWeight2Min.HasValue = False Then
                        ' Groups 2 to 9 bind Min, Max and Price, each independently nullable. A
                        ' group can therefore store, say, a Min and a Price with a NULL Max.
                        SQLComm.Parameters.Add("@fldHideCompanyWeight2Min", SqlDbType.Money).Value = DBNull.Value
                    Else
                        SQLComm.Parameters.Add("@fldHideCompanyWeight2Min", SqlDbType.Money).Value = decfldHideCompanyWeight2Min
                    End If
                    ' Section for decfldHideCompanyWeight2Max
                    If decfldHideCompanyWeight2Max.HasValue = False Then
                        ' Max is stored without any comparison to Min, so Min 50 with Max 20 is
                        ' written exactly as given.
                        SQLComm.Parameters.Add("@fldHideCompanyWeight2Max", SqlDbType.Money).Value = DBNull.Value
                    Else
                        SQLComm.Parameters.Add("@fldHideCompanyWeight2Max", SqlDbType.Money).Value = decfldHideCompanyWeight2Max
                    End If
                    ' Section for decfldHideCompanyWeight2Price
                    If decfldHideCompanyWeight2Price.HasValue = False Then
                        SQLComm.Parameters.Add("@fldHideCompanyWeight2Price", SqlDbType.Money).Value = DBNull.Value
                    Else
                        SQLComm.Parameters.Add("@fldHideCompanyWeight2Price", SqlDbType.Money).Value = decfldHideCompanyWeight2Price
                    End If
                    ' Section for decfldHideCompanyWeight3Min
                    If decfldHideCompanyWeight3Min.HasValue = False Then
                        ' The order of these Add calls doesn't affect binding, because SqlClient
                        ' matches parameters to placeholders by name; the order here only follows
                        ' the column list.
                        SQLComm.Parameters.Add("@fldHideCompanyWeight3Min", SqlDbType.Money).Value = DBNull.Value
                    Else
                        SQLComm.Parameters.Add("@fldHideCompanyWeight3Min", SqlDbType.Money).Value = decfldHideCompanyWeight3Min
                    End If
                    ' Section for decfldHideCompanyWeight3Max
                    If decfldHideCompanyWeight3Max.HasValue = False Then
                        SQLComm.Parameters.Add("@fldHideCompanyWeight3Max", SqlDbType.Money).Value = DBNull.Value
                    Else
                        SQLComm.Parameters.Add("@fldHideCompanyWeight3Max", SqlDbType.Money).Value = decfldHideCompanyWeight3Max
                    End If
                    ' Section for decfldHideCompanyWeight3Price
                    If decfldHideCompanyWeight3Price.HasValue = False Then
                        ' Each Price is independent of its own Min and Max. A NULL Price with
                        ' non-NULL bounds, or a Price with NULL bounds, is accepted here and
                        ' stored as given.
                        SQLComm.Parameters.Add("@fldHideCompanyWeight3Price", SqlDbType.Money).Value = DBNull.Value
                    Else
                        SQLComm.Parameters.Add("@fldHideCompanyWeight3Price", SqlDbType.Money).Value = decfldHideCompanyWeight3Price
                    End If
                    ' Section for decfldHideCompanyWeight4Min
                    If decfldHideCompanyWeight4Min.HasValue = False Then
                        SQLComm.Parameters.Add("@fldHideCompanyWeight4Min", SqlDbType.Money).Value = DBNull.Value
                    Else
                        SQLComm.Parameters.Add("@fldHideCompanyWeight4Min", SqlDbType.Money).Value = decfldHideCompanyWeight4Min
                    End If
                    ' Section for decfldHideCompanyWeight4Max
                    If decfldHideCompanyWeight4Max.HasValue = False Then
                        SQLComm.Parameters.Add("@fldHideCompanyWeight4Max", SqlDbType.Money).Value = DBNull.Value
                    Else
                        SQLComm.Parameters.Add("@fldHideCompanyWeight4Max", SqlDbType.Money).Value = decfldHideCompanyWeight4Max
                    End If
                    ' Section for decfldHideCompanyWeight4Price
                    If decfldHideCompanyWeight4Price.HasValue = False Then
                        SQLComm.Parameters.Add("@fldHideCompanyWeight4Price", SqlDbType.Money).Value = DBNull.Value
                    Else
                        SQLComm.Parameters.Add("@fldHideCompanyWeight4Price", SqlDbType.Money).Value = decfldHideCompanyWeight4Price
                    End If
                    ' Section for decfldHideCompanyWeight5Min
                    If decfldHideCompanyWeight5Min.HasValue = False Then
                        ' Every If block in this sequence follows one template. A new weight group
                        ' would need a FieldName/FieldType constant pair, a Decimal? argument on
                        ' Insert, an entry in both SQL lists and a block like this one.
                        SQLComm.Parameters.Add("@fldHideCompanyWeight5Min", SqlDbType.Money).Value = DBNull.Value
                    Else
                        SQLComm.Parameters.Add("@fldHideCompanyWeight5Min", SqlDbType.Money).Value = decfldHideCompanyWeight5Min
                    End If
                    ' Section for decfldHideCompanyWeight5Max
                    If decfldHideCompanyWeight5Max.HasValue = False Then
                        SQLComm.Parameters.Add("@fldHideCompanyWeight5Max", SqlDbType.Money).Value = DBNull.Value
                    Else
                        SQLComm.Parameters.Add("@fldHideCompanyWeight5Max", SqlDbType.Money).Value = decfldHideCompanyWeight5Max
                    End If
                    ' Section for decfldHideCompanyWeight5Price
                    If decfldHideCompanyWeight5Price.HasValue = False Then
                        SQLComm.Parameters.Add("@fldHideCompanyWeight5Price", SqlDbType.Money).Value = DBNull.Value
                    Else
                        SQLComm.Parameters.Add("@fldHideCompanyWeight5Price", SqlDbType.Money).Value = decfldHideCompanyWeight5Price
                    End If
                    ' Section for decfldHideCompanyWeight6Min
                    If decfldHideCompanyWeight6Min.HasValue = False Then
                        ' Values in different groups are not compared either. Group 6 Min may be
                        ' lower than group 5 Max, or equal to it, and both are written unchanged.
                        SQLComm.Parameters.Add("@fldHideCompanyWeight6Min", SqlDbType.Money).Value = DBNull.Value
                    Else
                        SQLComm.Parameters.Add("@fldHideCompanyWeight6Min", SqlDbType.Money).Value = decfldHideCompanyWeight6Min
                    End If
                    ' Section for decfldHideCompanyWeight6Max
                    If decfldHideCompanyWeight6Max.HasValue = False Then
                        SQLComm.Parameters.Add("@fldHideCompanyWeight6Max", SqlDbType.Money).Value = DBNull.Value
                    Else
                        SQLComm.Parameters.Add("@fldHideCompanyWeight6Max", SqlDbType.Money).Value = decfldHideCompanyWeight6Max
                    End If
                    ' Section for decfldHideCompanyWeight6Price
                    If decfldHideCompanyWeight6Price.HasValue = False Then
                        SQLComm.Parameters.Add("@fldHideCompanyWeight6Price", SqlDbType.Money).Value = DBNull.Value
                    Else
                        SQLComm.Parameters.Add("@fldHideCompanyWeight6Price", SqlDbType.Money).Value = decfldHideCompanyWeight6Price
                    End If
                    ' Section for decfldHideCompanyWeight7Min
                    If decfldHideCompanyWeight7Min.HasValue = False Then
                        SQLComm.Parameters.Add("@fldHideCompanyWeight7Min", SqlDbType.Money).Value = DBNull.Value
                    Else
                        SQLComm.Parameters.Add("@fldHideCompanyWeight7Min", SqlDbType.Money).Value = decfldHideCompanyWeight7Min
                    End If
                    ' Section for decfldHideCompanyWeight7Max
                    If decfldHideCompanyWeight7Max.HasValue = False Then
                        SQLComm.Parameters.Add("@fldHideCompanyWeight7Max", SqlDbType.Money).Value = DBNull.Value
                    Else
                        SQLComm.Parameters.Add("@fldHideCompanyWeight7Max", SqlDbType.Money).Value = decfldHideCompanyWeight7Max
                    End If
                    ' Section for decfldHideCompanyWeight7Price
                    If decfldHideCompanyWeight7Price.HasValue = False Then
                        SQLComm.Parameters.Add("@fldHideCompanyWeight7Price", SqlDbType.Money).Value = DBNull.Value
                    Else
                        SQLComm.Parameters.Add("@fldHideCompanyWeight7Price", SqlDbType.Money).Value = decfldHideCompanyWeight7Price
                    End If
                    ' Section for decfldHideCompanyWeight8Min
                    If decfldHideCompanyWeight8Min.HasValue = False Then
                        ' A group whose three arguments are all Nothing is stored as three NULL
                        ' columns. The row is still inserted, and the other groups are unaffected.
                        SQLComm.Parameters.Add("@fldHideCompanyWeight8Min", SqlDbType.Money).Value = DBNull.Value
                    Else
                        SQLComm.Parameters.Add("@fldHideCompanyWeight8Min", SqlDbType.Money).Value = decfldHideCompanyWeight8Min
                    End If
                    ' Section for decfldHideCompanyWeight8Max
                    If decfldHideCompanyWeight8Max.HasValue = False Then
                        SQLComm.Parameters.Add("@fldHideCompanyWeight8Max", SqlDbType.Money).Value = DBNull.Value
                    Else
                        SQLComm.Parameters.Add("@fldHideCompanyWeight8Max", SqlDbType.Money).Value = decfldHideCompanyWeight8Max
                    End If
                    ' Section for decfldHideCompanyWeight8Price
                    If decfldHideCompanyWeight8Price.HasValue = False Then
                        SQLComm.Parameters.Add("@fldHideCompanyWeight8Price", SqlDbType.Money).Value = DBNull.Value
                    Else
                        SQLComm.Parameters.Add("@fldHideCompanyWeight8Price", SqlDbType.Money).Value = decfldHideCompanyWeight8Price
                    End If
                    ' Section for decfldHideCompanyWeight9Min
                    If decfldHideCompanyWeight9Min.HasValue = False Then
                        ' Group 9 is the last group with a Max. Only the Min and Price of group 10
                        ' follow it.
                        SQLComm.Parameters.Add("@fldHideCompanyWeight9Min", SqlDbType.Money).Value = DBNull.Value
                    Else
                        SQLComm.Parameters.Add("@fldHideCompanyWeight9Min", SqlDbType.Money).Value = decfldHideCompanyWeight9Min
                    End If
                    ' Section for decfldHideCompanyWeight9Max
                    If decfldHideCompanyWeight9Max.HasValue = False Then
                        SQLComm.Parameters.Add("@fldHideCompanyWeight9Max", SqlDbType.Money).Value = DBNull.Value
                    Else
                        SQLComm.Parameters.Add("@fldHideCompanyWeight9Max", SqlDbType.Money).Value = decfldHideCompanyWeight9Max
                    End If
                    ' Section for decfldHideCompanyWeight9Price
                    If decfldHideCompanyWeight9Price.HasValue = False Then
                        SQLComm.Parameters.Add("@fldHideCompanyWeight9Price", SqlDbType.Money).Value = DBNull.Value
                    Else
                        SQLComm.Parameters.Add("@fldHideCompanyWeight9Price", SqlDbType.Money).Value = decfldHideCompanyWeight9Price
                    End If
                    ' Section for decfldHideCompanyWeight10Min
                    If decfldHideCompanyWeight10Min.HasValue = False Then
                        ' Group 10, like group 1, has Min and Price only. Its Min is stored
                        ' whether group 9's Max is NULL, lower or higher.
                        SQLComm.Parameters.Add("@fldHideCompanyWeight10Min", SqlDbType.Money).Value = DBNull.Value
                    Else
                        SQLComm.Parameters.Add("@fldHideCompanyWeight10Min", SqlDbType.Money).Value = decfldHideCompanyWeight10Min
                    End If
                    ' Section for decfldHideCompanyWeight10Price
                    If decfldHideCompanyWeight10Price.HasValue = False Then
                        ' This is the last Add before the INSERT executes, so all 42 placeholders
                        ' are bound by the time it runs. A placeholder without a binding would
                        ' surface only at execution, as a wrapped error.
                        SQLComm.Parameters.Add("@fldHideCompanyWeight10Price", SqlDbType.Money).Value = DBNull.Value
                    Else
                        ' After this binding the INSERT runs through ExecuteNonQuery. Its
                        ' affected-row count is not inspected, so the method reports success only
                        ' by returning the identity from @@Identity without an exception.
                        SQLComm.Parameters.Add("@fldHideCompanyWeight10Price", SqlDbType.Money).Value = decfldHideCompanyWeight10Price
                    End If

                    ' Execute the SQL command
                    SQLComm.ExecuteNonQuery()

                End Using

                ' Attempt to get record identity
                Using SQLCommID As SqlCommand = New SqlCommand("SELECT @@Identity", SQLConn)

                    ' Set the CommandTimeout
                    SQLCommID.CommandTimeout = 30

                    ' Execute the SQL command to get ID
                    liInsertedId = CLng(SQLCommID.ExecuteScalar)
                End Using

                ' Close database connection
                SQLConn.Close()
            End Using

        Catch ThreadEx As Threading.ThreadAbortException
            ' Allow ThreadAbortException to propagate up to the calling method
            Throw

        Catch ex As Exception
            ' Throw an Application Exception
            Throw New ApplicationException("clsDbHideCompany.Insert: Error inserting record to table """ & _
              "HideCompany"": " & ex.Message, ex)
        End Try

        ' Function successful, return record ID
        Return liInsertedId
    End Function
#End Region
End Class
#End Region
