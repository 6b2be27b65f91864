Partial Friend NotInheritable Class clsDbPosProductMenu
    ''' <summary>
    ''' Represents the strongly named DataTable class.
    ''' </summary>
    ''' <remarks></remarks>
    <CodeDescription("GenerateCode guid: 3e765a07-646c-423a-b444-288887ccd459, tstamp: 2013-10-04 08:52")> _
    Partial Friend Class clsDtPosProductMenu
        Inherits TypedTableBase(Of clsDrPosProductMenu)

#Region " Private Variables "

        ''' <summary>
        ''' Each field backs the matching Column property below, which returns it as stored without
        ''' any check for Nothing.
        ''' </summary>
        Private m_dcProductMenuGuid As DataColumn
        Private m_dcProductMenuParentGuid As DataColumn
        Private m_dcProductMenuPage As DataColumn
        Private m_dcProductMenuXPos As DataColumn
        Private m_dcProductMenuYPos As DataColumn
        Private m_dcProductMenuWidth As DataColumn
        Private m_dcProductMenuHeight As DataColumn
        Private m_dcProductMenuText As DataColumn
        Private m_dcProductMenuImage As DataColumn
        Private m_dcProductMenuProductCode As DataColumn
        Private m_dcProductMenuFont As DataColumn
        Private m_dcProductMenuFontSize As DataColumn
        Private m_dcProductMenuFontStyle As DataColumn
        Private m_dcProductMenuFontAlignment As DataColumn
        Private m_dcProductMenuFontColor As DataColumn
        Private m_dcProductMenuFontOutlineColor As DataColumn
        Private m_dcProductMenuOutlineSize As DataColumn

#End Region

#Region " Initialization "

        '----------------------------------------------------------
        '   Initialization Routines
        '----------------------------------------------------------
        Public Sub New()
            MyBase.New()
            ' This name matches the database table and the table named in the error messages of
            ' clsDbPosProductMenu.
            Me.TableName = "PosProductMenu"
            ' BeginInit and EndInit bracket InitClass, so column setup is treated as one
            ' initialization that is completed in EndInit.
            Me.BeginInit()
            InitClass()
            Me.EndInit()
        End Sub

        ''' <summary>
        ''' Copies table-level settings only. No columns or rows are copied from table, and neither
        ''' InitClass nor InitVars is called here.
        ''' </summary>
        Friend Sub New(ByVal table As DataTable)
            MyBase.New()
            Me.TableName = table.TableName
            ' table.DataSet is read without a check, so table must belong to a DataSet; a
            ' standalone DataTable raises NullReferenceException. A setting is copied only where
            ' table overrides its DataSet's value.
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            ' Locales are compared by name, so two CultureInfo objects for the same culture count
            ' as equal.
            If (table.Locale.ToString() <> table.DataSet.Locale.ToString()) Then
                Me.Locale = table.Locale
            End If
            If (table.Namespace <> table.DataSet.Namespace) Then
                Me.Namespace = table.Namespace
            End If
            ' Prefix and MinimumCapacity are copied unconditionally.
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub

        ''' <summary>
        ''' Used when a table is deserialized. The base constructor restores the schema and rows;
        ''' the private column fields are not part of that data, so InitVars must run afterwards to
        ''' set them again.
        ''' </summary>
        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            Me.InitVars()
        End Sub

#End Region

#Region " Public Properties "

        ''' <summary>
        ''' Gets the <see cref="DataColumn"/> object for the ProductMenuGuid column.
        ''' </summary>
        ''' <remarks></remarks>
        <CodeDescription("GenerateCode guid: a411df36-d403-4628-a7cc-ab1260b22139, tstamp: 2012-12-02 09:19")> _
         Public ReadOnly Property ProductMenuGuidColumn() As DataColumn
            Get
                Return m_dcProductMenuGuid
            End Get
        End Property

        ''' <summary>
        ''' Gets the <see cref="DataColumn"/> object for the ProductMenuParentGuid column.
        ''' </summary>
        ''' <remarks></remarks>
        <CodeDescription("GenerateCode guid: 07d3dcda-7dcf-4740-8300-72d0331cc8c0, tstamp: 2012-12-02 09:19")> _
         Public ReadOnly Property ProductMenuParentGuidColumn() As DataColumn
            Get
                Return m_dcProductMenuParentGuid
            End Get
        End Property

        ''' <summary>
        ''' Gets the <see cref="DataColumn"/> object for the ProductMenuPage column.
        ''' </summary>
        ''' <remarks></remarks>
        <CodeDescription("GenerateCode guid: c9d39ec8-1597-4e1f-b0df-b4dc0e7f7824, tstamp: 2012-12-02 09:19")> _
         Public ReadOnly Property ProductMenuPageColumn() As DataColumn
            Get
                Return m_dcProductMenuPage
            End Get
        End Property

        ''' <summary>
        ''' Gets the <see cref="DataColumn"/> object for the ProductMenuXPos column.
        ''' </summary>
        ''' <remarks></remarks>
        <CodeDescription("GenerateCode guid: f9172438-c013-4317-be82-c8bd5991480a, tstamp: 2012-12-02 09:19")> _
         Public ReadOnly Property ProductMenuXPosColumn() As DataColumn
            Get
                Return m_dcProductMenuXPos
            End Get
        End Property

        ''' <summary>
        ''' Gets the <see cref="DataColumn"/> object for the ProductMenuYPos column.
        ''' </summary>
        ''' <remarks></remarks>
        <CodeDescription("GenerateCode guid: d0671cf8-82a6-45a7-8dd3-45bd0e77907a, tstamp: 2012-12-02 09:19")> _
         Public ReadOnly Property ProductMenuYPosColumn() As DataColumn
            Get
                Return m_dcProductMenuYPos
            End Get
        End Property

        ''' <summary>
        ''' Gets the <see cref="DataColumn"/> object for the ProductMenuWidth column.
        ''' </summary>
        ''' <remarks></remarks>
        <CodeDescription("GenerateCode guid: 7fadee19-2917-4894-ab07-d1ee5c8e330c, tstamp: 2012-12-02 09:19")> _
         Public ReadOnly Property ProductMenuWidthColumn() As DataColumn
            Get
                Return m_dcProductMenuWidth
            End Get
        End Property

        ''' <summary>
        ''' Gets the <see cref="DataColumn"/> object for the ProductMenuHeight column.
        ''' </summary>
        ''' <remarks></remarks>
        <CodeDescription("GenerateCode guid: c8667f1a-bfda-4cfe-969b-5d33f11ea3fa, tstamp: 2012-12-02 09:19")> _
         Public ReadOnly Property ProductMenuHeightColumn() As DataColumn
            Get
                Return m_dcProductMenuHeight
            End Get
        End Property

        ''' <summary>
        ''' Gets the <see cref="DataColumn"/> object for the ProductMenuText column.
        ''' </summary>
        ''' <remarks></remarks>
        <CodeDescription("GenerateCode guid: 3b1089b5-c057-442a-8e6f-7eea98992d85, tstamp: 2012-12-02 09:19")> _
         Public ReadOnly Property ProductMenuTextColumn() As DataColumn
            Get
                Return m_dcProductMenuText
            End Get
        End Property

        ''' <summary>
        ''' Gets the <see cref="DataColumn"/> object for the ProductMenuImage column.
        ''' </summary>
        ''' <remarks></remarks>
        <CodeDescription("GenerateCode guid: 69ce79fe-dc85-4d92-8e6f-ddcfb6fd3676, tstamp: 2012-12-02 09:19")> _
         Public ReadOnly Property ProductMenuImageColumn() As DataColumn
            Get
                Return m_dcProductMenuImage
            End Get
        End Property

        ''' <summary>
        ''' Gets the <see cref="DataColumn"/> object for the ProductMenuProductCode column.
        ''' </summary>
        ''' <remarks></remarks>
        <CodeDescription("GenerateCode guid: 158ceacb-9f23-4c95-8f51-c8c6341be841, tstamp: 2012-12-02 09:19")> _
         Public ReadOnly Property ProductMenuProductCodeColumn() As DataColumn
            Get
                Return m_dcProductMenuProductCode
            End Get
        End Property

        ''' <summary>
        ''' Gets the <see cref="DataColumn"/> object for the ProductMenuFont column.
        ''' </summary>
        ''' <remarks></remarks>
        <CodeDescription("GenerateCode guid: 4f1339ff-db1c-4f25-b510-8ecba630d2eb, tstamp: 2012-12-02 09:19")> _
         Public ReadOnly Property ProductMenuFontColumn() As DataColumn
            Get
                Return m_dcProductMenuFont
            End Get
        End Property

        ''' <summary>
        ''' Gets the <see cref="DataColumn"/> object for the ProductMenuFontSize column.
        ''' </summary>
        ''' <remarks></remarks>
        <CodeDescription("GenerateCode guid: e3e98046-dd1a-47e2-a277-fa9d7c03eccc, tstamp: 2012-12-02 09:19")> _
         Public ReadOnly Property ProductMenuFontSizeColumn() As DataColumn
            Get
                Return m_dcProductMenuFontSize
            End Get
        End Property

        ''' <summary>
        ''' Gets the <see cref="DataColumn"/> object for the ProductMenuFontStyle column.
        ''' </summary>
        ''' <remarks></remarks>
        <CodeDescription("GenerateCode guid: 28516cf2-65f0-4d06-af63-079d99e69ea8, tstamp: 2012-12-02 09:19")> _
         Public ReadOnly Property ProductMenuFontStyleColumn() As DataColumn
            Get
                Return m_dcProductMenuFontStyle
            End Get
        End Property

        ''' <summary>
        ''' Gets the <see cref="DataColumn"/> object for the ProductMenuFontAlignment column.
        ''' </summary>
        ''' <remarks></remarks>
        <CodeDescription("GenerateCode guid: 4244f967-012c-4f06-b430-fb1235bc178b, tstamp: 2012-12-02 09:19")> _
         Public ReadOnly Property ProductMenuFontAlignmentColumn() As DataColumn
            Get
                Return m_dcProductMenuFontAlignment
            End Get
        End Property

        ''' <summary>
        ''' Gets the <see cref="DataColumn"/> object for the ProductMenuFontColor column.
        ''' </summary>
        ''' <remarks></remarks>
        <CodeDescription("GenerateCode guid: f999afe8-b0db-48ed-af36-965780dfa40a, tstamp: 2012-12-02 09:19")> _
         Public ReadOnly Property ProductMenuFontColorColumn() As DataColumn
            Get
                Return m_dcProductMenuFontColor
            End Get
        End Property

        ''' <summary>
        ''' Gets the <see cref="DataColumn"/> object for the ProductMenuFontOutlineColor column.
        ''' </summary>
        ''' <remarks></remarks>
        <CodeDescription("GenerateCode guid: 24a4bfcf-b31b-490c-a985-7cd4e603716f, tstamp: 2012-12-02 09:19")> _
         Public ReadOnly Property ProductMenuFontOutlineColorColumn() As DataColumn
            Get
                Return m_dcProductMenuFontOutlineColor
            End Get
        End Property

        ''' <summary>
        ''' Gets the <see cref="DataColumn"/> object for the ProductMenuOutlineSize column.
        ''' </summary>
        ''' <remarks></remarks>
        <CodeDescription("GenerateCode guid: 98dc465b-ed9d-4ad8-8bae-3f70f5c3afde, tstamp: 2012-12-02 09:19")> _
         Public ReadOnly Property ProductMenuOutlineSizeColumn() As DataColumn
            Get
                Return m_dcProductMenuOutlineSize
            End Get
        End Property

        ''' <summary>
        ''' Gets the number of rows in the table.
        ''' </summary>
        ''' <remarks></remarks>
        <CodeDescription("GenerateCode guid: abd06164-7a44-4cff-887c-805eb904133f, tstamp: 2012-12-02 09:19")> _
         Public ReadOnly Property Count() As Integer
            Get
                ' This is Rows.Count, so rows marked Deleted that AcceptChanges has not yet
                ' removed are included. Being an instance member, it takes precedence over the
                ' LINQ Count extension on the typed table.
                Return Me.Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' Gets the <see cref="clsDrPosProductMenu"/> object at the specified index.
        ''' </summary>
        ''' <param name="index">The row index of the record to retrieve.</param>
        ''' <value>A <see cref="clsDrPosProductMenu"/> object</value>
        ''' <returns>A <see cref="clsDrPosProductMenu"/> object</returns>
        ''' <remarks></remarks>
        <CodeDescription("GenerateCode guid: faf41856-2cbe-4b9b-b55f-b1172db34ca0, tstamp: 2012-12-02 09:19")> _
         Public Default ReadOnly Property Item(ByVal index As Integer) As clsDrPosProductMenu
            Get
                ' index is zero-based and must be below Count, or Rows throws
                ' IndexOutOfRangeException. The cast throws InvalidCastException for any row that
                ' is not a clsDrPosProductMenu.
                Return CType(Me.Rows(index), clsDrPosProductMenu)
            End Get
        End Property

#End Region

#Region " Public Events "

        '----------------------------------------------------------
        '   Event Declorations
        '----------------------------------------------------------
        <CodeDescription("GenerateCode guid: e2aced6c-3e9c-4380-9c94-89fffb72fd83, tstamp: 2012-12-02 09:19")> _
         Public Event PosProductMenuRowChanging As PosProductMenuRowChangeEventHandler
        <CodeDescription("GenerateCode guid: d0b389fb-c99b-4389-adc6-ae3b8efa6432, tstamp: 2012-12-02 09:19")> _
         Public Event PosProductMenuRowChanged As PosProductMenuRowChangeEventHandler
        <CodeDescription("GenerateCode guid: 901c441f-4bc2-427d-a0be-d9ce5dcb91df, tstamp: 2012-12-02 09:19")> _
         Public Event PosProductMenuRowDeleting As PosProductMenuRowChangeEventHandler

#End Region

    End Class

End Class
