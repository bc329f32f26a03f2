''' <summary>
''' Typed dataset of the indicator catalogue (mt3indicators.xml). Indicator rows hold nested
''' IndicatorParam and SubIndicator rows, and SubIndicator rows hold nested SubIndicatorParam
''' rows, so ReadXml fills all four tables from nested elements. Values are read from attributes.
''' </summary>
Public Class IndicatorDataset
    Inherits DataSet

    Private _Indicator As Table(Of IndicatorRow)

    Public Sub New()
        DataSetName = "IndicatorDataset"
        ' The Indicator table gets three attribute columns, all String because none is named
        ' IsPrivate. The table is kept in _Indicator so the Indicator property can return it
        ' typed.
        _Indicator = New Table(Of IndicatorRow)("Indicator", Function(rb) New IndicatorRow(rb), "Name", "ShortName", "FormulaTemplate")
        ' Kept in a local because it is the parent passed to AddNested for SubIndicatorParam as
        ' well as being added to Tables.
        Dim tblSub As New Table(Of SubIndicatorRow)("SubIndicator", Function(rb) New SubIndicatorRow(rb), "Name", "ShortName")
        ' All four tables must be in Tables before the AddNested calls, since AddNested finds each
        ' child table by name through Tables(Child).
        Tables.Add(_Indicator)
        ' Both parameter tables take the same five columns from ParamRow.Columns, so
        ' IndicatorParamRow and SubIndicatorParamRow share one set of properties.
        Tables.Add(New Table(Of IndicatorParamRow)("IndicatorParam", Function(rb) New IndicatorParamRow(rb), ParamRow.Columns))
        Tables.Add(tblSub)
        Tables.Add(New Table(Of SubIndicatorParamRow)("SubIndicatorParam", Function(rb) New SubIndicatorParamRow(rb), ParamRow.Columns))
        ' Indicator is the parent twice. The first call creates the hidden Indicator_Id column and
        ' the second reuses it through the Contains check. The relation names built here
        ' ("Indicator_IndicatorParam", "Indicator_SubIndicator", "SubIndicator_SubIndicatorParam")
        ' are the strings the Get...Rows methods pass to GetChildRows.
        AddNested(_Indicator, "IndicatorParam")
        AddNested(_Indicator, "SubIndicator")
        AddNested(tblSub, "SubIndicatorParam")
    End Sub

    ' links the child table to its parent through a hidden key named "<parent>_Id"
    Private Sub AddNested(ByVal Parent As DataTable, ByVal Child As String)
        ' For example, a parent table named "Indicator" gives the key "Indicator_Id", and the same
        ' name is used for the foreign key column in the child.
        Dim key As String = Parent.TableName & "_Id"
        ' Without this check, a second call with the same parent would try to add a column name
        ' that already exists, which DataColumnCollection refuses.
        If Not Parent.Columns.Contains(key) Then
            ' AutoIncrement gives each parent row its own integer. Hidden mapping keeps the column
            ' out of the XML, so ReadXml does not expect it in the file.
            With Parent.Columns.Add(key, GetType(Integer))
                .AutoIncrement = True
                .ColumnMapping = MappingType.Hidden
            End With
        End If
        ' The child's foreign key column has the same name as the parent key. The child table must
        ' already be in Tables, or the lookup fails.
        Dim fk As DataColumn = Tables(Child).Columns.Add(key, GetType(Integer))
        fk.ColumnMapping = MappingType.Hidden
        ' Nested = True makes ReadXml take child elements found inside a parent element as rows of
        ' the child table. It also fills their hidden key from the enclosing parent row, which is
        ' what GetChildRows later follows.
        Relations.Add(Parent.TableName & "_" & Child, Parent.Columns(key), fk).Nested = True
    End Sub

    Public ReadOnly Property Indicator() As Table(Of IndicatorRow)
        Get
            Return _Indicator
        End Get
    End Property

    ''' <summary>
    ''' A table whose rows are of type TRow. Its columns are read from XML attributes; a column
    ''' named IsPrivate holds a Boolean, the others text.
    ''' </summary>
    Public Class Table(Of TRow As DataRow)
        Inherits DataTable

        ''' <summary>
        ''' The factory that builds a TRow from the DataRowBuilder the DataTable supplies.
        ''' </summary>
        Private _NewRow As Func(Of DataRowBuilder, TRow)

        Public Sub New(ByVal Name As String, ByVal NewRow As Func(Of DataRowBuilder, TRow), ByVal ParamArray ColumnNames() As String)
            MyBase.New(Name)
            _NewRow = NewRow
            For Each col As String In ColumnNames
                ' Every column is mapped as an XML attribute. Only "IsPrivate" is typed Boolean,
                ' so ReadXml converts its attribute text to a Boolean; every other column stays as
                ' text.
                Columns.Add(col, IIf(col = "IsPrivate", GetType(Boolean), GetType(String))).ColumnMapping = MappingType.Attribute
            Next
        End Sub

        ''' <summary>
        ''' DataTable calls this for every new row, including rows created by ReadXml, so each row
        ''' in the table is the TRow the factory builds.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return _NewRow(builder)
        End Function

        ' GetChildRows makes its arrays of this type, so they cast to TRow()
        Protected Overrides Function GetRowType() As Type
            Return GetType(TRow)
        End Function
    End Class

    ''' <summary>
    ''' A row of any of the four tables: each has a Name.
    ''' </summary>
    Public MustInherit Class NamedRow
        Inherits DataRow

        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
        End Sub

        Public ReadOnly Property Name() As String
            Get
                ' A row read without a Name attribute holds DBNull here, and CStr then throws
                ' instead of returning an empty string.
                Return CStr(Me("Name"))
            End Get
        End Property
    End Class

    Public Class IndicatorRow
        Inherits NamedRow

        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
        End Sub

        Public ReadOnly Property ShortName() As String
            Get
                ' There is no null check for ShortName on IndicatorRow, so a missing ShortName
                ' attribute makes this getter throw.
                Return CStr(Me("ShortName"))
            End Get
        End Property

        Public ReadOnly Property FormulaTemplate() As String
            Get
                Return CStr(Me("FormulaTemplate"))
            End Get
        End Property

        Public Function GetIndicatorParamRows() As IndicatorParamRow()
            ' The relation name comes from AddNested. The narrowing from DataRow() works because
            ' of the array type that GetRowType sets.
            Return GetChildRows("Indicator_IndicatorParam")
        End Function

        Public Function GetSubIndicatorRows() As SubIndicatorRow()
            Return GetChildRows("Indicator_SubIndicator")
        End Function
    End Class

    Public Class SubIndicatorRow
        Inherits NamedRow

        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
        End Sub

        Public ReadOnly Property ShortName() As String
            Get
                Return CStr(Me("ShortName"))
            End Get
        End Property

        Public Function IsShortNameNull() As Boolean
            ' Callers should test this before reading ShortName, because that getter throws on
            ' DBNull.
            Return IsNull("ShortName")
        End Function

        Public Function GetSubIndicatorParamRows() As SubIndicatorParamRow()
            Return GetChildRows("SubIndicator_SubIndicatorParam")
        End Function
    End Class

    ''' <summary>
    ''' The columns that an indicator's and a sub indicator's parameters share.
    ''' </summary>
    Public MustInherit Class ParamRow
        Inherits NamedRow

        ''' <summary>
        ''' This list is shared by both parameter tables. Its "IsPrivate" entry is the only one the
        ''' Table constructor types as Boolean.
        ''' </summary>
        Friend Shared ReadOnly Columns() As String = {"Name", "Value", "Description", "IsPrivate", "ValueRange"}

        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
        End Sub

        Public ReadOnly Property Value() As String
            Get
                Return CStr(Me("Value"))
            End Get
        End Property

        Public ReadOnly Property Description() As String
            Get
                Return CStr(Me("Description"))
            End Get
        End Property

        Public ReadOnly Property IsPrivate() As Boolean
            Get
                ' CBool on a missing IsPrivate attribute throws, so callers check IsIsPrivateNull
                ' first.
                Return CBool(Me("IsPrivate"))
            End Get
        End Property

        Public ReadOnly Property ValueRange() As String
            Get
                Return CStr(Me("ValueRange"))
            End Get
        End Property

        ''' <summary>
        ''' Each Is...Null check guards the matching getter, which casts with CStr or CBool and
        ''' throws on DBNull.
        ''' </summary>
        Public Function IsValueNull() As Boolean
            Return IsNull("Value")
        End Function

        Public Function IsDescriptionNull() As Boolean
            Return IsNull("Description")
        End Function

        Public Function IsIsPrivateNull() As Boolean
            Return IsNull("IsPrivate")
        End Function

        Public Function IsValueRangeNull() As Boolean
            Return IsNull("ValueRange")
        End Function
    End Class

    ''' <summary>
    ''' These two classes add nothing to ParamRow. They exist separately so each parameter table has
    ''' its own row type for GetRowType and the typed child arrays.
    ''' </summary>
    Public Class IndicatorParamRow
        Inherits ParamRow

        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
        End Sub
    End Class

    Public Class SubIndicatorParamRow
        Inherits ParamRow

        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
        End Sub
    End Class
End Class
