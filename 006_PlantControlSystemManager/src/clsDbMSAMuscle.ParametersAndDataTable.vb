' Builds the SQL parameters and the typed in-memory table used for MSAMuscle records. Each shared
' ParamfldMSAMuscle function wraps one value in a new SqlParameter with a fixed name and SQL type,
' so callers can add it to a command without repeating that setup. The versions that take a
' Nullable argument turn Nothing into a database NULL. The nested clsDtMSAMuscle is a
' TypedTableBase of clsDrMSAMuscle rows: its constructors set its name and settings, its column
' fields are read through read-only properties, and rows enter it through the AddMSAMuscleRow
' overloads. Clone and CreateInstance work together so that copies of the table keep this typed
' class.
Partial Friend NotInheritable Class clsDbMSAMuscle

    '==================================================================
    '   Data Parameters
    '==================================================================
    'clsMSAMuscle Data Parameters
    Friend Shared Function ParamfldMSAMuscleATH(ByVal decfldMSAMuscleATH As Decimal) As SqlClient.SqlParameter
        ' Every builder here returns a brand-new parameter on each call. A SqlParameter can belong
        ' to only one SqlParameterCollection at a time, so call the builder again for each command
        ' rather than sharing one result. The name must match the @ placeholder in the command
        ' text, or the stored procedure argument, exactly.
        Dim prmReturn As New SqlClient.SqlParameter
        prmReturn.ParameterName = "@fldMSAMuscleATH"
        ' Money is a fixed-point SQL Server type with four decimal places, so a Decimal of 12.5 is
        ' sent as 12.5000.
        prmReturn.SqlDbType = SqlDbType.Money
        ' The argument is a plain Decimal, so this parameter always carries a number. A zero is
        ' sent as 0, never as NULL, and this builder cannot clear the column.
        prmReturn.Value = decfldMSAMuscleATH
        Return prmReturn
    End Function
    Friend Shared Function ParamfldMSAMuscleTCH(ByVal decfldMSAMuscleTCH As Decimal) As SqlClient.SqlParameter
        Dim prmReturn As New SqlClient.SqlParameter
        prmReturn.ParameterName = "@fldMSAMuscleTCH"
        prmReturn.SqlDbType = SqlDbType.Money
        prmReturn.Value = decfldMSAMuscleTCH
        Return prmReturn
    End Function
    Friend Shared Function ParamfldMSAMuscleTSH(ByVal decfldMSAMuscleTSH As Decimal) As SqlClient.SqlParameter
        Dim prmReturn As New SqlClient.SqlParameter
        prmReturn.ParameterName = "@fldMSAMuscleTSH"
        prmReturn.SqlDbType = SqlDbType.Money
        prmReturn.Value = decfldMSAMuscleTSH
        Return prmReturn
    End Function
    Friend Shared Function ParamfldMSAMuscleTLH(ByVal decfldMSAMuscleTLH As Decimal) As SqlClient.SqlParameter
        Dim prmReturn As New SqlClient.SqlParameter
        prmReturn.ParameterName = "@fldMSAMuscleTLH"
        prmReturn.SqlDbType = SqlDbType.Money
        prmReturn.Value = decfldMSAMuscleTLH
        Return prmReturn
    End Function
    Friend Shared Function ParamfldMSAMuscleTXH(ByVal decfldMSAMuscleTXH As Decimal) As SqlClient.SqlParameter
        Dim prmReturn As New SqlClient.SqlParameter
        prmReturn.ParameterName = "@fldMSAMuscleTXH"
        prmReturn.SqlDbType = SqlDbType.Money
        prmReturn.Value = decfldMSAMuscleTXH
        Return prmReturn
    End Function
    Friend Shared Function ParamfldMSAMuscleATA(ByVal decfldMSAMuscleATA As Decimal) As SqlClient.SqlParameter
        Dim prmReturn As New SqlClient.SqlParameter
        prmReturn.ParameterName = "@fldMSAMuscleATA"
        prmReturn.SqlDbType = SqlDbType.Money
        prmReturn.Value = decfldMSAMuscleATA
        Return prmReturn
    End Function
    Friend Shared Function ParamfldMSAMuscleTCA(ByVal decfldMSAMuscleTCA As Decimal) As SqlClient.SqlParameter
        Dim prmReturn As New SqlClient.SqlParameter
        prmReturn.ParameterName = "@fldMSAMuscleTCA"
        prmReturn.SqlDbType = SqlDbType.Money
        prmReturn.Value = decfldMSAMuscleTCA
        Return prmReturn
    End Function
    Friend Shared Function ParamfldMSAMuscleTSA(ByVal decfldMSAMuscleTSA As Decimal) As SqlClient.SqlParameter
        Dim prmReturn As New SqlClient.SqlParameter
        prmReturn.ParameterName = "@fldMSAMuscleTSA"
        prmReturn.SqlDbType = SqlDbType.Money
        prmReturn.Value = decfldMSAMuscleTSA
        Return prmReturn
    End Function
    Friend Shared Function ParamfldMSAMuscleTLA(ByVal decfldMSAMuscleTLA As Decimal) As SqlClient.SqlParameter
        Dim prmReturn As New SqlClient.SqlParameter
        prmReturn.ParameterName = "@fldMSAMuscleTLA"
        prmReturn.SqlDbType = SqlDbType.Money
        prmReturn.Value = decfldMSAMuscleTLA
        Return prmReturn
    End Function
    Friend Shared Function ParamfldMSAMuscleTXA(ByVal decfldMSAMuscleTXA As Decimal) As SqlClient.SqlParameter
        Dim prmReturn As New SqlClient.SqlParameter
        prmReturn.ParameterName = "@fldMSAMuscleTXA"
        prmReturn.SqlDbType = SqlDbType.Money
        prmReturn.Value = decfldMSAMuscleTXA
        Return prmReturn
    End Function
    Friend Shared Function ParamfldMSAMuscleEPBI(ByVal decfldMSAMuscleEPBI As Decimal) As SqlClient.SqlParameter
        Dim prmReturn As New SqlClient.SqlParameter
        prmReturn.ParameterName = "@fldMSAMuscleEPBI"
        prmReturn.SqlDbType = SqlDbType.Money
        prmReturn.Value = decfldMSAMuscleEPBI
        Return prmReturn
    End Function
    Friend Shared Function ParamfldMSAMuscleUOSS(ByVal decfldMSAMuscleUOSS As Decimal) As SqlClient.SqlParameter
        Dim prmReturn As New SqlClient.SqlParameter
        prmReturn.ParameterName = "@fldMSAMuscleUOSS"
        prmReturn.SqlDbType = SqlDbType.Money
        prmReturn.Value = decfldMSAMuscleUOSS
        Return prmReturn
    End Function
    Friend Shared Function ParamfldMSAMuscleUMB(ByVal decfldMSAMuscleUMB As Decimal) As SqlClient.SqlParameter
        Dim prmReturn As New SqlClient.SqlParameter
        prmReturn.ParameterName = "@fldMSAMuscleUMB"
        prmReturn.SqlDbType = SqlDbType.Money
        prmReturn.Value = decfldMSAMuscleUMB
        Return prmReturn
    End Function
    Friend Shared Function ParamfldMSAMuscleSEX(ByVal decfldMSAMuscleSEX As Decimal) As SqlClient.SqlParameter
        Dim prmReturn As New SqlClient.SqlParameter
        prmReturn.ParameterName = "@fldMSAMuscleSEX"
        prmReturn.SqlDbType = SqlDbType.Money
        prmReturn.Value = decfldMSAMuscleSEX
        Return prmReturn
    End Function
    Friend Shared Function ParamfldMSAMuscleMFV(ByVal decfldMSAMuscleMFV As Decimal) As SqlClient.SqlParameter
        Dim prmReturn As New SqlClient.SqlParameter
        prmReturn.ParameterName = "@fldMSAMuscleMFV"
        prmReturn.SqlDbType = SqlDbType.Money
        prmReturn.Value = decfldMSAMuscleMFV
        Return prmReturn
    End Function
    Friend Shared Function ParamfldMSAMuscleHGPC(ByVal decfldMSAMuscleHGPC As Decimal) As SqlClient.SqlParameter
        Dim prmReturn As New SqlClient.SqlParameter
        prmReturn.ParameterName = "@fldMSAMuscleHGPC"
        prmReturn.SqlDbType = SqlDbType.Money
        prmReturn.Value = decfldMSAMuscleHGPC
        Return prmReturn
    End Function
    ''' <summary>
    ''' This and the other Base builders take a Nullable(Of Decimal) so that a caller can write NULL
    ''' into these columns, unlike the plain Decimal builders above.
    ''' </summary>
    Friend Shared Function ParamfldMSAMuscleBaseGRL(ByVal decfldMSAMuscleBaseGRL _
     As Nullable(Of Decimal)) As SqlClient.SqlParameter
        Dim prmReturn As New SqlClient.SqlParameter
        prmReturn.ParameterName = "@fldMSAMuscleBaseGRL"
        prmReturn.SqlDbType = SqlDbType.Money
        ' Nothing is mapped to DBNull.Value because ADO.NET treats a parameter whose Value is
        ' Nothing as not supplied. A stored procedure argument without a default would then fail
        ' instead of receiving NULL. Example: Nothing sends NULL, and 3.25 sends 3.2500.
        If decfldMSAMuscleBaseGRL Is Nothing Then
            prmReturn.Value = System.DBNull.Value
        Else
            ' Assigning a Nullable that has a value to an Object boxes the underlying Decimal, so
            ' the parameter holds a Decimal and not a Nullable wrapper.
            prmReturn.Value = decfldMSAMuscleBaseGRL
        End If
        Return prmReturn
    End Function
    Friend Shared Function ParamfldMSAMuscleBaseRST(ByVal decfldMSAMuscleBaseRST _
     As Nullable(Of Decimal)) As SqlClient.SqlParameter
        Dim prmReturn As New SqlClient.SqlParameter
        prmReturn.ParameterName = "@fldMSAMuscleBaseRST"
        prmReturn.SqlDbType = SqlDbType.Money
        If decfldMSAMuscleBaseRST Is Nothing Then
            prmReturn.Value = System.DBNull.Value
        Else
            prmReturn.Value = decfldMSAMuscleBaseRST
        End If
        Return prmReturn
    End Function
    Friend Shared Function ParamfldMSAMuscleBaseSFR(ByVal decfldMSAMuscleBaseSFR _
     As Nullable(Of Decimal)) As SqlClient.SqlParameter
        Dim prmReturn As New SqlClient.SqlParameter
        prmReturn.ParameterName = "@fldMSAMuscleBaseSFR"
        prmReturn.SqlDbType = SqlDbType.Money
        If decfldMSAMuscleBaseSFR Is Nothing Then
            prmReturn.Value = System.DBNull.Value
        Else
            prmReturn.Value = decfldMSAMuscleBaseSFR
        End If
        Return prmReturn
    End Function
    Friend Shared Function ParamfldMSAMuscleBaseTSL(ByVal decfldMSAMuscleBaseTSL _
     As Nullable(Of Decimal)) As SqlClient.SqlParameter
        Dim prmReturn As New SqlClient.SqlParameter
        prmReturn.ParameterName = "@fldMSAMuscleBaseTSL"
        prmReturn.SqlDbType = SqlDbType.Money
        If decfldMSAMuscleBaseTSL Is Nothing Then
            prmReturn.Value = System.DBNull.Value
        Else
            prmReturn.Value = decfldMSAMuscleBaseTSL
        End If
        Return prmReturn
    End Function
    Friend Shared Function ParamfldMSAMuscleBaseSCT(ByVal decfldMSAMuscleBaseSCT _
     As Nullable(Of Decimal)) As SqlClient.SqlParameter
        Dim prmReturn As New SqlClient.SqlParameter
        prmReturn.ParameterName = "@fldMSAMuscleBaseSCT"
        prmReturn.SqlDbType = SqlDbType.Money
        If decfldMSAMuscleBaseSCT Is Nothing Then
            prmReturn.Value = System.DBNull.Value
        Else
            prmReturn.Value = decfldMSAMuscleBaseSCT
        End If
        Return prmReturn
    End Function
    Friend Shared Function ParamfldMSAMuscleBaseCRN(ByVal decfldMSAMuscleBaseCRN _
     As Nullable(Of Decimal)) As SqlClient.SqlParameter
        Dim prmReturn As New SqlClient.SqlParameter
        prmReturn.ParameterName = "@fldMSAMuscleBaseCRN"
        prmReturn.SqlDbType = SqlDbType.Money
        If decfldMSAMuscleBaseCRN Is Nothing Then
            prmReturn.Value = System.DBNull.Value
        Else
            prmReturn.Value = decfldMSAMuscleBaseCRN
        End If
        Return prmReturn
    End Function
    ''' <summary>
    ''' Index is the one whole-number column in this group: it uses SqlDbType.Int and Nullable(Of
    ''' Integer), with the same Nothing-to-DBNull rule as the Base builders. Values are limited to
    ''' the 32-bit Integer range.
    ''' </summary>
    Friend Shared Function ParamfldMSAMuscleIndex(ByVal intfldMSAMuscleIndex As Nullable(Of Integer)) _
    As SqlClient.SqlParameter
        Dim prmReturn As New SqlClient.SqlParameter
        prmReturn.ParameterName = "@fldMSAMuscleIndex"
        prmReturn.SqlDbType = SqlDbType.Int
        If intfldMSAMuscleIndex Is Nothing Then
            prmReturn.Value = System.DBNull.Value
        Else
            prmReturn.Value = intfldMSAMuscleIndex
        End If
        Return prmReturn
    End Function
    ''' <summary>
    ''' SSB and YAK follow the same nullable Money pattern, and they come after Index, in the same
    ''' order as the last two arguments of AddMSAMuscleRow.
    ''' </summary>
    Friend Shared Function ParamfldMSAMuscleBaseSSB(ByVal decfldMSAMuscleBaseSSB As Nullable(Of Decimal)) _
    As SqlClient.SqlParameter
        Dim prmReturn As New SqlClient.SqlParameter
        prmReturn.ParameterName = "@fldMSAMuscleBaseSSB"
        prmReturn.SqlDbType = SqlDbType.Money
        If decfldMSAMuscleBaseSSB Is Nothing Then
            prmReturn.Value = System.DBNull.Value
        Else
            prmReturn.Value = decfldMSAMuscleBaseSSB
        End If
        Return prmReturn
    End Function
    Friend Shared Function ParamfldMSAMuscleBaseYAK(ByVal decfldMSAMuscleBaseYAK As Nullable(Of Decimal)) _
    As SqlClient.SqlParameter
        Dim prmReturn As New SqlClient.SqlParameter
        prmReturn.ParameterName = "@fldMSAMuscleBaseYAK"
        prmReturn.SqlDbType = SqlDbType.Money
        If decfldMSAMuscleBaseYAK Is Nothing Then
            prmReturn.Value = System.DBNull.Value
        Else
            prmReturn.Value = decfldMSAMuscleBaseYAK
        End If
        Return prmReturn
    End Function

    Partial Friend Class clsDtMSAMuscle
        Inherits TypedTableBase(Of clsDbMSAMuscle.clsDrMSAMuscle)

        ''' <summary>
        ''' Each field holds one DataColumn of the table and is read through the matching Column
        ''' property below. The fields appear in the same order as the values passed to the long
        ''' AddMSAMuscleRow overload, which fills a row by position.
        ''' </summary>
        Private m_dcfldMSAMuscleCode As DataColumn
        Private m_dcfldMSAMuscleHAMNo As DataColumn
        Private m_dcfldMSAMuscleATH As DataColumn
        Private m_dcfldMSAMuscleTCH As DataColumn
        Private m_dcfldMSAMuscleTSH As DataColumn
        Private m_dcfldMSAMuscleTLH As DataColumn
        Private m_dcfldMSAMuscleTXH As DataColumn
        Private m_dcfldMSAMuscleATA As DataColumn
        Private m_dcfldMSAMuscleTCA As DataColumn
        Private m_dcfldMSAMuscleTSA As DataColumn
        Private m_dcfldMSAMuscleTLA As DataColumn
        Private m_dcfldMSAMuscleTXA As DataColumn
        Private m_dcfldMSAMuscleEPBI As DataColumn
        Private m_dcfldMSAMuscleUOSS As DataColumn
        Private m_dcfldMSAMuscleUMB As DataColumn
        Private m_dcfldMSAMuscleSEX As DataColumn
        Private m_dcfldMSAMuscleMFV As DataColumn
        Private m_dcfldMSAMuscleHGPC As DataColumn
        Private m_dcfldMSAMuscleBaseGRL As DataColumn
        Private m_dcfldMSAMuscleBaseRST As DataColumn
        Private m_dcfldMSAMuscleBaseSFR As DataColumn
        Private m_dcfldMSAMuscleBaseTSL As DataColumn
        Private m_dcfldMSAMuscleBaseSCT As DataColumn
        Private m_dcfldMSAMuscleBaseCRN As DataColumn
        Private m_dcfldMSAMuscleIndex As DataColumn
        Private m_dcfldMSAMuscleBaseSSB As DataColumn
        Private m_dcfldMSAMuscleBaseYAK As DataColumn

        ''' <summary>
        ''' BeginInit and EndInit bracket InitClass, so the DataTable holds back its
        ''' initialization-time work until the whole schema is set. InitClass must therefore run
        ''' between the two calls. The table name is fixed as MSAMuscle here.
        ''' </summary>
        Public Sub New()
            MyBase.New()
            Me.TableName = "MSAMuscle"
            Me.BeginInit()
            InitClass()
            Me.EndInit()
        End Sub

        ''' <summary>
        ''' Copies table-level settings from an existing table but no columns or rows. Each
        ''' comparison reads table.DataSet, so the source table is expected to belong to a DataSet.
        ''' </summary>
        Friend Sub New(ByVal table As DataTable)
            Me.TableName = table.TableName
            ' The flag is copied only when the source table differs from its DataSet. Otherwise
            ' the new table keeps its default instead of taking an explicit copy of the DataSet's
            ' value.
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            ' Locales are compared by their culture name, for example en-US against fr-FR, and the
            ' source table's locale is copied only when the two names differ.
            If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then
                Me.Locale = table.Locale
            End If
            ' The namespace follows the same rule: it is copied only when the source table
            ' overrides its DataSet's namespace.
            If (table.Namespace <> table.DataSet.Namespace) Then
                Me.Namespace = table.Namespace
            End If
            ' Prefix and MinimumCapacity are copied unconditionally, with no comparison against
            ' the DataSet.
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub

        ''' <summary>
        ''' Used when the table is deserialized. The base constructor restores the schema and data
        ''' from the serialization info, and InitVars then runs on the restored table before it is
        ''' used.
        ''' </summary>
        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            InitVars()
        End Sub

        ''' <summary>
        ''' The Column properties return the stored DataColumn objects. Callers can use them to
        ''' index a row, as in row(table.fldMSAMuscleCodeColumn), instead of passing column names as
        ''' strings.
        ''' </summary>
        Public ReadOnly Property fldMSAMuscleCodeColumn() As DataColumn
            Get
                Return Me.m_dcfldMSAMuscleCode
            End Get
        End Property

        Public ReadOnly Property fldMSAMuscleHAMNoColumn() As DataColumn
            Get
                Return Me.m_dcfldMSAMuscleHAMNo
            End Get
        End Property

        Public ReadOnly Property fldMSAMuscleATHColumn() As DataColumn
            Get
                Return Me.m_dcfldMSAMuscleATH
            End Get
        End Property

        Public ReadOnly Property fldMSAMuscleTCHColumn() As DataColumn
            Get
                Return Me.m_dcfldMSAMuscleTCH
            End Get
        End Property

        Public ReadOnly Property fldMSAMuscleTSHColumn() As DataColumn
            Get
                Return Me.m_dcfldMSAMuscleTSH
            End Get
        End Property

        Public ReadOnly Property fldMSAMuscleTLHColumn() As DataColumn
            Get
                Return Me.m_dcfldMSAMuscleTLH
            End Get
        End Property

        Public ReadOnly Property fldMSAMuscleTXHColumn() As DataColumn
            Get
                Return Me.m_dcfldMSAMuscleTXH
            End Get
        End Property

        Public ReadOnly Property fldMSAMuscleATAColumn() As DataColumn
            Get
                Return Me.m_dcfldMSAMuscleATA
            End Get
        End Property

        Public ReadOnly Property fldMSAMuscleTCAColumn() As DataColumn
            Get
                Return Me.m_dcfldMSAMuscleTCA
            End Get
        End Property

        Public ReadOnly Property fldMSAMuscleTSAColumn() As DataColumn
            Get
                Return Me.m_dcfldMSAMuscleTSA
            End Get
        End Property

        Public ReadOnly Property fldMSAMuscleTLAColumn() As DataColumn
            Get
                Return Me.m_dcfldMSAMuscleTLA
            End Get
        End Property

        Public ReadOnly Property fldMSAMuscleTXAColumn() As DataColumn
            Get
                Return Me.m_dcfldMSAMuscleTXA
            End Get
        End Property

        Public ReadOnly Property fldMSAMuscleEPBIColumn() As DataColumn
            Get
                Return Me.m_dcfldMSAMuscleEPBI
            End Get
        End Property

        Public ReadOnly Property fldMSAMuscleUOSSColumn() As DataColumn
            Get
                Return Me.m_dcfldMSAMuscleUOSS
            End Get
        End Property

        Public ReadOnly Property fldMSAMuscleUMBColumn() As DataColumn
            Get
                Return Me.m_dcfldMSAMuscleUMB
            End Get
        End Property

        Public ReadOnly Property fldMSAMuscleSEXColumn() As DataColumn
            Get
                Return Me.m_dcfldMSAMuscleSEX
            End Get
        End Property

        Public ReadOnly Property fldMSAMuscleMFVColumn() As DataColumn
            Get
                Return Me.m_dcfldMSAMuscleMFV
            End Get
        End Property

        Public ReadOnly Property fldMSAMuscleHGPCColumn() As DataColumn
            Get
                Return Me.m_dcfldMSAMuscleHGPC
            End Get
        End Property

        ''' <summary>
        ''' The Base columns, Index, SSB and YAK pair with the nullable parameter builders above.
        ''' The other numeric columns pair with builders that take a plain Decimal.
        ''' </summary>
        Public ReadOnly Property fldMSAMuscleBaseGRLColumn() As DataColumn
            Get
                Return Me.m_dcfldMSAMuscleBaseGRL
            End Get
        End Property

        Public ReadOnly Property fldMSAMuscleBaseRSTColumn() As DataColumn
            Get
                Return Me.m_dcfldMSAMuscleBaseRST
            End Get
        End Property

        Public ReadOnly Property fldMSAMuscleBaseSFRColumn() As DataColumn
            Get
                Return Me.m_dcfldMSAMuscleBaseSFR
            End Get
        End Property

        Public ReadOnly Property fldMSAMuscleBaseTSLColumn() As DataColumn
            Get
                Return Me.m_dcfldMSAMuscleBaseTSL
            End Get
        End Property

        Public ReadOnly Property fldMSAMuscleBaseSCTColumn() As DataColumn
            Get
                Return Me.m_dcfldMSAMuscleBaseSCT
            End Get
        End Property

        Public ReadOnly Property fldMSAMuscleBaseCRNColumn() As DataColumn
            Get
                Return Me.m_dcfldMSAMuscleBaseCRN
            End Get
        End Property

        Public ReadOnly Property fldMSAMuscleIndexColumn() As DataColumn
            Get
                Return Me.m_dcfldMSAMuscleIndex
            End Get
        End Property

        Public ReadOnly Property fldMSAMuscleBaseSSBColumn() As DataColumn
            Get
                Return Me.m_dcfldMSAMuscleBaseSSB
            End Get
        End Property

        Public ReadOnly Property fldMSAMuscleBaseYAKColumn() As DataColumn
            Get
                Return Me.m_dcfldMSAMuscleBaseYAK
            End Get
        End Property

        ''' <summary>
        ''' Counts every entry in Rows, including rows marked deleted but not yet accepted, because
        ''' DataRowCollection keeps those until AcceptChanges.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' This is the default property, so table(0) returns the first row already typed as
        ''' clsDrMSAMuscle. An index outside 0 to Count - 1 raises IndexOutOfRangeException from the
        ''' Rows collection.
        ''' </summary>
        Public Default ReadOnly Property Item(ByVal index As Integer) As clsDrMSAMuscle
            Get
                Return CType(Me.Rows(index), clsDrMSAMuscle)
            End Get
        End Property

        ''' <summary>
        ''' These four events are declared with the MSAMuscleRowChangeEventHandler delegate, so
        ''' handlers are written against the typed row rather than a plain DataRow.
        ''' </summary>
        Public Event MSAMuscleRowChanging As MSAMuscleRowChangeEventHandler

        Public Event MSAMuscleRowChanged As MSAMuscleRowChangeEventHandler

        Public Event MSAMuscleRowDeleting As MSAMuscleRowChangeEventHandler

        Public Event MSAMuscleRowDeleted As MSAMuscleRowChangeEventHandler

        ''' <summary>
        ''' Adds a row built elsewhere. Rows.Add raises an ArgumentException if the row already
        ''' belongs to this or another table, and constraint checks run at this point.
        ''' </summary>
        Public Overloads Sub AddMSAMuscleRow(ByVal row As clsDrMSAMuscle)
            Me.Rows.Add(row)
        End Sub

        ''' <summary>
        ''' Creates, fills and adds a row in one call, then returns it. All 27 arguments are
        ''' non-nullable, so this overload cannot leave a column as DBNull.
        ''' </summary>
        Public Overloads Function AddMSAMuscleRow(ByVal fldMSAMuscleCode As String, ByVal fldMSAMuscleHAMNo As Integer, ByVal fldMSAMuscleATH As Decimal, ByVal fldMSAMuscleTCH As Decimal, ByVal fldMSAMuscleTSH As Decimal, ByVal fldMSAMuscleTLH As Decimal, ByVal fldMSAMuscleTXH As Decimal, ByVal fldMSAMuscleATA As Decimal, ByVal fldMSAMuscleTCA As Decimal, ByVal fldMSAMuscleTSA As Decimal, ByVal fldMSAMuscleTLA As Decimal, ByVal fldMSAMuscleTXA As Decimal, ByVal fldMSAMuscleEPBI As Decimal, ByVal fldMSAMuscleUOSS As Decimal, ByVal fldMSAMuscleUMB As Decimal, ByVal fldMSAMuscleSEX As Decimal, ByVal fldMSAMuscleMFV As Decimal, ByVal fldMSAMuscleHGPC As Decimal, ByVal fldMSAMuscleBaseGRL As Decimal, ByVal fldMSAMuscleBaseRST As Decimal, ByVal fldMSAMuscleBaseSFR As Decimal, ByVal fldMSAMuscleBaseTSL As Decimal, ByVal fldMSAMuscleBaseSCT As Decimal, ByVal fldMSAMuscleBaseCRN As Decimal, ByVal fldMSAMuscleIndex As Integer, ByVal fldMSAMuscleBaseSSB As Decimal, ByVal fldMSAMuscleBaseYAK As Decimal) As clsDrMSAMuscle
            ' NewRow gives a detached row that already has this table's schema. The cast works
            ' because the table produces its rows as clsDrMSAMuscle.
            Dim rowclsDrMSAMuscle As clsDrMSAMuscle = CType(Me.NewRow, clsDrMSAMuscle)
            ' The order of this array must match the table's column order, because the ItemArray
            ' assignment below places values by position. For example, element 0 (the code) fills
            ' the first column, and element 24 (the index) fills the 25th column. Swapping two
            ' arguments here would silently store each value in the other's column.
            Dim columnValuesArray() As Object = New Object() {fldMSAMuscleCode, fldMSAMuscleHAMNo, fldMSAMuscleATH, fldMSAMuscleTCH, fldMSAMuscleTSH, fldMSAMuscleTLH, fldMSAMuscleTXH, fldMSAMuscleATA, fldMSAMuscleTCA, fldMSAMuscleTSA, fldMSAMuscleTLA, fldMSAMuscleTXA, fldMSAMuscleEPBI, fldMSAMuscleUOSS, fldMSAMuscleUMB, fldMSAMuscleSEX, fldMSAMuscleMFV, fldMSAMuscleHGPC, fldMSAMuscleBaseGRL, fldMSAMuscleBaseRST, fldMSAMuscleBaseSFR, fldMSAMuscleBaseTSL, fldMSAMuscleBaseSCT, fldMSAMuscleBaseCRN, fldMSAMuscleIndex, fldMSAMuscleBaseSSB, fldMSAMuscleBaseYAK}
            ' Assigning ItemArray converts each value to its column's type. A value that cannot be
            ' converted raises an exception before the row is added, leaving the row detached.
            rowclsDrMSAMuscle.ItemArray = columnValuesArray
            ' The row becomes part of the table only at this step. Key or constraint violations
            ' raise an exception here, and the row is then not returned.
            Me.Rows.Add(rowclsDrMSAMuscle)
            Return rowclsDrMSAMuscle
        End Function

        ''' <summary>
        ''' Clone copies the schema but no rows.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            ' DataTable.Clone creates the new object through CreateInstance, and the override
            ' below makes that object a clsDtMSAMuscle, so this cast succeeds. Without that
            ' override the base would return a plain DataTable and the cast would fail.
            Dim cln As clsDtMSAMuscle = CType(MyBase.Clone, clsDtMSAMuscle)
            ' InitVars runs on the copy so its typed state is set up for the cloned schema rather
            ' than left as it came from the base Clone.
            cln.InitVars()
            Return cln
        End Function

        ''' <summary>
        ''' Returns a new typed table whenever the DataTable base needs a fresh instance of this
        ''' class, for example from Clone.
        ''' </summary>
        Protected Overrides Function CreateInstance() As DataTable
            Return New clsDtMSAMuscle
        End Function

    End Class

End Class
