' Models indicators loaded from an XML dataset and turns user-defined buy, sell and close rules
' into MQL source text. Each MainIndicator keeps its parameters and sub indicators in
' Hashtable-based collections keyed by name. A sub indicator's prior parameters, plus its parent's
' non-private parameters, fill the parent's "@@name" formula template. MQLInterpreter loads a code
' template and the indicator catalogue from embedded resources when it is constructed. Interpret
' then fills the "{...}" placeholders from Variables, RequiredIndicators and the three logic
' arrays, so those must be set before Interpret is called.
Imports System.Xml

''' <summary>
''' One named value for a formula template. IsPrivate keeps it out of the parent's own substitution
''' in ToFormula, and ValueRange holds the choices split from a comma list.
''' </summary>
Public Class IndicatorParameter
    Implements ICloneable

#Region " Public fields "
    Public Name As String
    Public Description As String
    Public Value As String
    Public IsPrivate As Boolean
    Public ValueRange() As String
#End Region

    ''' <summary>
    ''' Copies every field into a new instance. Strings are immutable, so sharing them does no harm.
    ''' ValueRange is an array reference, though, so the clone and the original share one array and
    ''' element edits show in both.
    ''' </summary>
    Public Function Clone() As Object Implements System.ICloneable.Clone
        Dim ip As New IndicatorParameter()
        With ip
            .Description = Description
            .IsPrivate = IsPrivate
            .Name = Name
            .Value = Value
            .ValueRange = ValueRange
        End With
        Return ip
    End Function
End Class

#Region " Collections "
''' <summary>
''' Hashtable of indicators keyed by a string. Writes go through SyncLock on the collection itself,
''' while reads take no lock.
''' </summary>
Public Class IndicatorsCollection
    Inherits Hashtable

    Default Public Shadows Property Item(ByVal IndicatorName As String) As IIndicator
        Get
            ' Hashtable returns Nothing for an unknown key, so callers get Nothing rather than an
            ' exception. The stored object is converted to IIndicator on the way out.
            Return MyBase.Item(IndicatorName)
        End Get
        Set(ByVal Value As IIndicator)
            SyncLock Me
                ' Assigning through the indexer adds a new key or overwrites an existing one,
                ' unlike Add, which throws on a duplicate key.
                MyBase.Item(IndicatorName) = Value
            End SyncLock
        End Set
    End Property

    ''' <summary>
    ''' With UseID the key is the short-name-plus-ID text, for example "MA (2)", so indicators that
    ''' share a Name can both be stored. Without it the key is Name, and a second indicator with the
    ''' same Name makes Hashtable.Add throw ArgumentException.
    ''' </summary>
    Public Overloads Sub Add(ByVal Indicator As IIndicator, ByVal UseID As Boolean)
        SyncLock Me
            If UseID Then
                MyBase.Add(Indicator.GetShortNameID(), Indicator)
            Else
                MyBase.Add(Indicator.Name, Indicator)
            End If
        End SyncLock
    End Sub

    Public Overloads Sub Add(ByVal Indicator As IIndicator)
        SyncLock Me
            MyBase.Add(Indicator.Name, Indicator)
        End SyncLock
    End Sub

    Public Shadows Function Contains(ByVal IndicatorName As String) As Boolean
        Return MyBase.Contains(IndicatorName)
    End Function
    Public Shadows Function ContainsValue(ByVal Indicator As IIndicator) As Boolean
        Return MyBase.ContainsValue(Indicator)
    End Function
End Class

''' <summary>
''' Same pattern as IndicatorsCollection, but always keyed by Name, so the sub indicators of one
''' indicator must have distinct names.
''' </summary>
Public Class SubIndicatorsCollection
    Inherits Hashtable

    Default Public Shadows Property Item(ByVal SubIndicatorName As String) As ISubIndicator
        Get
            Return MyBase.Item(SubIndicatorName)
        End Get
        Set(ByVal Value As ISubIndicator)
            SyncLock Me
                MyBase.Item(SubIndicatorName) = Value
            End SyncLock
        End Set
    End Property
    Public Overloads Sub Add(ByVal SubIndicator As ISubIndicator)
        SyncLock Me
            MyBase.Add(SubIndicator.Name, SubIndicator)
        End SyncLock
    End Sub
    Public Shadows Function Contains(ByVal SubIndicatorName As String) As Boolean
        Return MyBase.Contains(SubIndicatorName)
    End Function
    Public Shadows Function ContainsValue(ByVal SubIndicator As ISubIndicator) As Boolean
        Return MyBase.ContainsValue(SubIndicator)
    End Function
End Class

''' <summary>
''' Parameters keyed by Name. Used both for an indicator's own parameters and for a sub indicator's
''' prior parameters.
''' </summary>
Public Class ParametersCollection
    Inherits Hashtable

    Default Public Shadows Property Item(ByVal ParameterName As String) As IndicatorParameter
        Get
            Return MyBase.Item(ParameterName)
        End Get
        Set(ByVal Value As IndicatorParameter)
            SyncLock Me
                MyBase.Item(ParameterName) = Value
            End SyncLock
        End Set
    End Property
    Public Overloads Sub Add(ByVal Parameter As IndicatorParameter)
        SyncLock Me
            ' A Nothing parameter is skipped rather than added. Duplicate names still make the
            ' base Add throw.
            If Parameter Is Nothing = False Then
                MyBase.Add(Parameter.Name, Parameter)
            End If
        End SyncLock
    End Sub

    Public Shadows Function Contains(ByVal ParameterName As String) As Boolean
        Return MyBase.Contains(ParameterName)
    End Function

    Public Shadows Function ContainsValue(ByVal Parameter As IndicatorParameter) As Boolean
        Return MyBase.ContainsValue(Parameter)
    End Function
End Class
#End Region

#Region " Indicator "
Public Class MainIndicator
    Implements IIndicator

#Region " Private Fields "
    Private _IsRedefinable As Boolean
    Private _ID As Integer
    Private _Name As String
    Private _ShortName As String
    ''' <summary>
    ''' Both collections are created with the object, so SubIndicators and Parameters are not
    ''' Nothing until Dispose clears them.
    ''' </summary>
    Private _SubIndicators As New SubIndicatorsCollection()
    Private _FormulaTemplate As String
    Private _Params As New ParametersCollection()
#End Region

#Region " Properties "

    ' the identifier of the indicator
    ' each indicator has an unique ID, and can have same Name or ShortName as others

    ' indicator name
    ' this name does not have to be unique, but its combination with ID in order to make a NameID, should be unique 

    ' the short name of the indicator
    ' it is the name of the indicator, which is linked with the identifier
    ' that way this combination will be unique

    ' sub indicators
    ' every indicator can have one or more sub indicators

    ' formula template
    ' this template holds the way that this indicator will be converted to formula by its subindicators 

    Public Property FormulaTemplate() As String
        Get
            Return _FormulaTemplate
        End Get
        Set(ByVal Value As String)
            _FormulaTemplate = Value
        End Set
    End Property

    ' the indicators parameters
    Public ReadOnly Property Parameters() As ParametersCollection Implements IIndicator.Parameters
        Get
            Return _Params
        End Get
    End Property

    Public Property IsRedefinable() As Boolean
        Get
            Return _IsRedefinable
        End Get
        Set(ByVal Value As Boolean)
            _IsRedefinable = Value
        End Set
    End Property
#End Region

#Region " Constructor "
    ' blank constructor
    Public Sub New(ByVal ID As Integer)
        ' Only the ID is set here. Name, ShortName and FormulaTemplate stay Nothing until a caller
        ' such as IndicatorFromXml assigns them.
        _ID = ID
    End Sub

    ' paramteric constructor
    Public Sub New(ByVal ID As Integer, ByVal Name As String, ByVal ShortName As String, ByVal FormulaTemplate As String)
        _Name = Name
        _ShortName = ShortName
        _FormulaTemplate = FormulaTemplate
        _ID = ID
    End Sub
#End Region

#Region " Public methods "
    ' disposes the indicator
    Public Sub Dispose() Implements System.IDisposable.Dispose
        ' release the parameters
        _Params = Nothing

        ' release it's sub indicators
        _SubIndicators = Nothing
    End Sub

#End Region

#Region " Internal methods "

    ' convert an indicator to string, taca this indicator's parameters to PriorParameters parameters if any
    Friend Function ToFormula(ByVal PriorParameters As ParametersCollection) As String
        ' no template, no formula
        If _FormulaTemplate = "" Then Return Nothing

        ' define template
        Dim strTemplate As String = _FormulaTemplate

        ' do we have prior parameters to insert ?
        If Not PriorParameters Is Nothing Then
            ' yes, loop through them and replace it's prior value that matches his name
            Dim p As IndicatorParameter
            ' Prior parameters are substituted first. For a name present in both collections, the
            ' sub indicator's value wins and the indicator's own value finds no placeholder left.
            ' Example: template "iMA(@@period)" with prior period=14 gives "iMA(14)", even if the
            ' indicator's own period is 20.
            SyncLock PriorParameters
                For Each p In PriorParameters.Values
                    ' Prior parameters are not filtered by IsPrivate, so every one of them reaches
                    ' the template.
                    strTemplate = strTemplate.Replace("@@" & p.Name, p.Value)
                Next
            End SyncLock
        End If

        ' loop through indicator parameters and replace the values in the template
        Dim param As IndicatorParameter
        SyncLock _Params
            For Each param In _Params.Values
                ' ignore the private parameters for the formula
                If param.IsPrivate = False Then
                    ' A private parameter's placeholder stays in the text unless a prior parameter
                    ' of the same name already replaced it.
                    strTemplate = strTemplate.Replace("@@" & param.Name, param.Value)
                End If
            Next
        End SyncLock

        ' return the resault
        Return strTemplate
    End Function
#End Region

#Region " Public Methods "
    ' clones the indicator
    Public Function Clone() As Object Implements System.ICloneable.Clone
        ' The constructor copies ID, names and template. Parameters and sub indicators are then
        ' cloned one by one into the new instance's own collections.
        Dim newIndicator As New MainIndicator(_ID, _Name, _ShortName, _FormulaTemplate)
        newIndicator.IsRedefinable = IsRedefinable

        ' copy all indicator's parameters
        Dim p As IndicatorParameter
        For Each p In Parameters.Values
            ' Each parameter is cloned, so value edits on the copy don't reach the original,
            ' though ValueRange arrays stay shared.
            newIndicator.Parameters.Add(p.Clone())
        Next

        ' let's clone all indicator's sub indicators too
        Dim subIndicator As ISubIndicator
        For Each subIndicator In SubIndicators.Values
            ' The sub indicator clone is built against the old parent, so it is re-pointed to the
            ' new indicator. Without this, its ToFormula would still read the original's template
            ' and parameters.
            Dim newSubIndicator As ISubIndicator = subIndicator.Clone()
            newSubIndicator.ParentIndicator = newIndicator
            newIndicator.SubIndicators.Add(newSubIndicator)
        Next

        ' return the object
        Return newIndicator
    End Function

    ' return this instance name plus its identifeir (Name (ID))
    Public Function GetNameID() As String Implements IIndicator.GetNameID
        ' Example: Name "Moving Average" and ID 3 give "Moving Average (3)".
        Return _Name & " (" & CStr(_ID) & ")"
    End Function

    ' return this instance short name plus its identifeir (ShortName (ID))
    Public Function GetShortNameID() As String Implements IIndicator.GetShortNameID
        ' This is the key used by IndicatorsCollection.Add with UseID. It is also the prefix of a
        ' sub indicator's screen name in MQLInterpreter.
        Return _ShortName & " (" & CStr(_ID) & ")"
    End Function

#End Region

#Region " Public Proeprties "
    ' return this instance identifeir
    Public Property ID() As Integer Implements IIndicator.ID
        Get
            Return _ID
        End Get
        Set(ByVal Value As Integer)
            _ID = Value
        End Set
    End Property

    ' return this instance name
    Public Property Name() As String Implements IIndicator.Name
        Get
            Return _Name
        End Get
        Set(ByVal Value As String)
            _Name = Value
        End Set
    End Property

    ' return this instance short name
    Public Property ShortName() As String Implements IIndicator.ShortName
        Get
            Return _ShortName
        End Get
        Set(ByVal Value As String)
            _ShortName = Value
        End Set
    End Property

    ' the sub indicators collection
    Public ReadOnly Property SubIndicators() As SubIndicatorsCollection Implements IIndicator.SubIndicators
        Get
            Return _SubIndicators
        End Get
    End Property

#End Region
End Class

#End Region

#Region " Sub Indicator "
''' <summary>
''' One output of a parent indicator. Its prior parameters carry the values that fill the parent's
''' template when ToFormula is called.
''' </summary>
Public Class MainSubIndicator
    Implements ISubIndicator

#Region " Private Fields "
    Private _Parent As MainIndicator
    Private _Name As String = ""
    Private _ShortName As String = ""
    Private _PriorParams As New ParametersCollection()
#End Region

#Region " Public Properties "
    ' subindicator name
    Public Property Name() As String Implements ISubIndicator.Name
        Get
            Return _Name
        End Get
        Set(ByVal Value As String)
            _Name = Value
        End Set
    End Property

    ' subindicator short name
    Public Property ShortName() As String Implements ISubIndicator.ShortName
        Get
            Return _ShortName
        End Get
        Set(ByVal Value As String)
            _ShortName = Value
        End Set
    End Property

    ' the parent indicator
    Public Property ParentIndicator() As IIndicator Implements ISubIndicator.ParentIndicator
        Get
            Return _Parent
        End Get
        Set(ByVal Value As IIndicator)
            ' The field is typed MainIndicator, so the assigned IIndicator is converted and must
            ' be a MainIndicator or a subclass of it.
            _Parent = Value
        End Set
    End Property

    ' the indicators prior required parameters
    Public Property PriorParameters() As ParametersCollection
        Get
            Return _PriorParams
        End Get
        Set(ByVal Value As ParametersCollection)
            SyncLock _PriorParams
                _PriorParams = Value
            End SyncLock
        End Set
    End Property
#End Region

#Region " Constructor "
    ' default constructor
    Public Sub New(ByVal ParentIndicator As MainIndicator)
        _Parent = ParentIndicator
    End Sub

    ' parametric constructor
    Public Sub New(ByVal ParentIndicator As MainIndicator, ByVal Name As String)
        _Parent = ParentIndicator
        _Name = Name
    End Sub
#End Region

#Region " Public methods "
    ' dispose the sub indicator
    Public Sub Dispose() Implements System.IDisposable.Dispose
        ' release the pointer to the parent indicator
        _Parent = Nothing

        ' release the parameters buffer
        _PriorParams = Nothing
    End Sub

    ' convert this sub indicator to formula, using the prior setted parameters
    Public Function ToFormula() As String Implements ISubIndicator.ToFormula
        ' With no prior parameters the function ends without a Return and yields Nothing.
        ' Otherwise the parent renders its template with these values.
        If PriorParameters.Count > 0 Then
            Return _Parent.ToFormula(PriorParameters)
        End If
    End Function

    ' returns cloned object
    Public Function Clone() As Object Implements System.ICloneable.Clone
        ' The clone shares this instance's parent until the caller re-points it, as
        ' MainIndicator.Clone does.
        Dim newSub As New MainSubIndicator(_Parent, _Name)

        newSub.ShortName = _ShortName
        ' The PriorParameters collection itself is shared, not copied, so adding or changing
        ' entries through the clone also affects the original.
        newSub._PriorParams = _PriorParams

        Return newSub

    End Function
#End Region
End Class

#End Region

#Region " Indicators collection from Xml "
''' <summary>
''' Builds one IndicatorFromXml per Indicator row, each with ID -1, and adds it keyed by Name. Two
''' rows with the same Name make this constructor throw.
''' </summary>
Public Class IndicatorsFromXml
    Inherits IndicatorsCollection

    ' constructor
    Public Sub New(ByVal IndicatorsDataset As IndicatorDataset)

        ' loop through indicators
        Dim ind As IndicatorFromXml
        Dim rowInd As IndicatorDataset.IndicatorRow
        For Each rowInd In IndicatorsDataset.Indicator.Rows

            ' create the indicator
            ind = New IndicatorFromXml(-1, rowInd)

            ' add it to the collection
            Add(ind)
        Next
    End Sub
End Class

#End Region

#Region " Indicator from Xml "
Public Class IndicatorFromXml
    Inherits MainIndicator

    ' constructor
    Public Sub New(ByVal ID As Integer, ByVal rowIndicator As IndicatorDataset.IndicatorRow)
        ' Only the ID goes to the base constructor; every other value comes from the row.
        MyBase.New(ID)

        ' get indicator properties
        Name = rowIndicator.Name
        ShortName = rowIndicator.ShortName
        FormulaTemplate = rowIndicator.FormulaTemplate

        ' get the indicator parameters
        Dim param As IndicatorParameter
        ' Optional columns are read only when not null, so missing ones keep the field defaults:
        ' Nothing for strings and arrays, False for IsPrivate.
        For Each rowParam As IndicatorDataset.IndicatorParamRow In rowIndicator.GetIndicatorParamRows()
            ' new parameter
            param = New IndicatorParameter()
            ' get parameter properties
            param.Name = rowParam.Name
            If rowParam.IsValueNull() = False Then
                param.Value = rowParam.Value
            End If
            If rowParam.IsDescriptionNull() = False Then
                param.Description = rowParam.Description()
            End If
            If rowParam.IsIsPrivateNull() = False Then
                param.IsPrivate = rowParam.IsPrivate()
            End If
            If rowParam.IsValueRangeNull() = False Then
                ' The text is split on commas without trimming. For example, "5,10,20" becomes the
                ' three entries "5", "10" and "20".
                param.ValueRange = rowParam.ValueRange.Split(","c)
            End If
            ' add to indicator
            Parameters.Add(param)
        Next

        ' get the indicators sub indicators
        For Each rowSubInd As IndicatorDataset.SubIndicatorRow In rowIndicator.GetSubIndicatorRows()
            ' Me is passed as the parent, so the sub indicator's ToFormula uses this indicator's
            ' template and parameters.
            Dim subInd As New SubIndicatorFromXml(Me, rowSubInd)
            SubIndicators.Add(subInd)
        Next

    End Sub
End Class

#End Region

#Region " Sub Indicator from Xml "
''' <summary>
''' Reads a sub indicator row: its name, its optional short name and its parameter rows. The
''' parameters go into PriorParameters rather than into the parent's Parameters.
''' </summary>
Public Class SubIndicatorFromXml
    Inherits MainSubIndicator

    ' Constructor
    Public Sub New(ByVal ParentIndicator As IndicatorFromXml, ByVal rowSubIndicator As IndicatorDataset.SubIndicatorRow)
        MyBase.New(ParentIndicator)

        ' get sub indicator properties
        Name = rowSubIndicator.Name
        ' When the short name is null, ShortName stays "". GetSubIndicatorVariableName then falls
        ' back to Name.
        If rowSubIndicator.IsShortNameNull() = False Then
            ShortName = rowSubIndicator.ShortName
        End If

        ' get its prior required parameters
        Dim param As IndicatorParameter
        For Each rowSubInd As IndicatorDataset.SubIndicatorParamRow In rowSubIndicator.GetSubIndicatorParamRows()

            ' new parameter
            param = New IndicatorParameter()

            ' get the properties
            param.Name = rowSubInd.Name
            If rowSubInd.IsValueNull() = False Then
                param.Value = rowSubInd.Value
            End If
            If rowSubInd.IsDescriptionNull() = False Then
                param.Description = rowSubInd.Description()
            End If
            If rowSubInd.IsIsPrivateNull() = False Then
                param.IsPrivate = rowSubInd.IsPrivate()
            End If
            If rowSubInd.IsValueRangeNull() = False Then
                param.ValueRange = rowSubInd.ValueRange.Split(","c)
            End If

            ' Uses the same null handling as the parameter rows in IndicatorFromXml.
            PriorParameters.Add(param)
        Next
    End Sub
End Class
#End Region

''' <summary>
''' Converts between the comparison enum and its symbol text. For the six values the two functions
''' are inverses, with "=" for Equal, unlike the " == " that MQLInterpreter emits.
''' </summary>
Public Module InterpreterInterface
    ''' <summary>
    ''' An enum value outside the six cases falls through and returns Nothing.
    ''' </summary>
    Public Function CompareMethodToString(ByVal Comparision As LogicCompareMethodEnum) As String
        Select Case Comparision
            Case LogicCompareMethodEnum.Equal
                Return "="
            Case LogicCompareMethodEnum.NotEqual
                Return "!="
            Case LogicCompareMethodEnum.Greater
                Return ">"
            Case LogicCompareMethodEnum.GreaterOrEqual
                Return ">="
            Case LogicCompareMethodEnum.Less
                Return "<"
            Case LogicCompareMethodEnum.LessOrEqual
                Return "<="
        End Select
    End Function

    Public Function StringToCompareMethod(ByVal str As String) As LogicCompareMethodEnum
        ' Empty or Nothing input, or text longer than two characters, exits early and returns the
        ' enum's default zero value. Any one- or two-character text not matched below returns the
        ' same value.
        If str = "" Then Exit Function
        If str.Length <> 1 AndAlso str.Length <> 2 Then Exit Function

        Select Case str
            Case "="
                Return LogicCompareMethodEnum.Equal
            Case "!="
                Return LogicCompareMethodEnum.NotEqual
            Case ">"
                Return LogicCompareMethodEnum.Greater
            Case ">="
                Return LogicCompareMethodEnum.GreaterOrEqual
            Case "<"
                Return LogicCompareMethodEnum.Less
            Case "<="
                Return LogicCompareMethodEnum.LessOrEqual
        End Select
    End Function

End Module

''' <summary>
''' Plain values substituted into the code template's {SystemName}, {Author} and matching
''' {Default...} placeholders by MQLInterpreter.Interpret.
''' </summary>
Public Class VariablesInfo
    Public SystemName As String
    Public Author As String
    Public DefaultLots As Integer
    Public DefaultSL As Integer
    Public DefaultTP As Integer
    Public DefaultTrailingStop As Integer
End Class

''' <summary>
''' Holds the inputs shared by code generators: template text, variables, the two indicator
''' collections and the buy, sell and close logic arrays. Subclasses supply Interpret.
''' </summary>
Public MustInherit Class BaseCodeInterpreter
    Implements ICodeInterpreter

    Private _CodeTemplate As String
    Private _Variables As New VariablesInfo()
    Private _AllIndicators As New IndicatorsCollection()
    Private _RequiredIndicators As New IndicatorsCollection()
    Private _BuyLogics() As BooleanLogic
    Private _SellLogics() As BooleanLogic
    Private _CloseLogics() As BooleanLogic

    Public MustOverride Function Interpret() As String Implements ICodeInterpreter.Interpret

    Public Property CodeTemplate() As String Implements ICodeInterpreter.CodeTemplate
        Get
            Return _CodeTemplate
        End Get
        Set(ByVal Value As String)
            _CodeTemplate = Value
        End Set
    End Property

    Public Property AllIndicators() As IndicatorsCollection Implements ICodeInterpreter.AllIndicators
        Get
            Return _AllIndicators
        End Get
        Set(ByVal Value As IndicatorsCollection)
            ' SyncLock cannot take Nothing, so the lock on the old collection is taken only when
            ' one exists.
            If Not _AllIndicators Is Nothing Then
                SyncLock _AllIndicators
                    _AllIndicators = Value
                End SyncLock
            Else
                _AllIndicators = Value
            End If
        End Set
    End Property

    Public Property RequiredIndicators() As IndicatorsCollection Implements ICodeInterpreter.RequiredIndicators
        Get
            Return _RequiredIndicators
        End Get
        Set(ByVal Value As IndicatorsCollection)
            If Not _RequiredIndicators Is Nothing Then
                SyncLock _RequiredIndicators
                    _RequiredIndicators = Value
                End SyncLock
            Else
                _RequiredIndicators = Value
            End If
        End Set
    End Property

    Public ReadOnly Property Variables() As VariablesInfo Implements ICodeInterpreter.Variables
        Get
            Return _Variables
        End Get
    End Property

    Public Property BuyLogics() As BooleanLogic() Implements ICodeInterpreter.BuyLogics
        Get
            Return _BuyLogics
        End Get
        Set(ByVal Value As BooleanLogic())
            ' The logic arrays start as Nothing, so the first assignment takes the unlocked
            ' branch.
            If Not _BuyLogics Is Nothing Then
                SyncLock _BuyLogics
                    _BuyLogics = Value
                End SyncLock
            Else
                _BuyLogics = Value
            End If
        End Set
    End Property

    Public Property SellLogics() As BooleanLogic() Implements ICodeInterpreter.SellLogics
        Get
            Return _SellLogics
        End Get
        Set(ByVal Value As BooleanLogic())
            If Not _SellLogics Is Nothing Then
                SyncLock _SellLogics
                    _SellLogics = Value
                End SyncLock
            Else
                _SellLogics = Value
            End If
        End Set
    End Property

    Public Property CloseLogics() As BooleanLogic() Implements ICodeInterpreter.CloseLogics
        Get
            Return _CloseLogics
        End Get
        Set(ByVal Value As BooleanLogic())
            If Not _CloseLogics Is Nothing Then
                SyncLock _CloseLogics
                    _CloseLogics = Value
                End SyncLock
            Else
                _CloseLogics = Value
            End If
        End Set
    End Property

End Class

''' <summary>
''' Generates MQL source by replacing the brace placeholders below in an embedded template.
''' </summary>
Public Class MQLInterpreter
    Inherits BaseCodeInterpreter

#Region " Constants "
    Const c_CodeTemplateFile As String = "mqltemplate.mql"
    Const c_IndicatorsXml As String = "mt3indicators.xml"

    Const _strSystemName As String = "{SystemName}"
    Const _strAuthor As String = "{Author}"
    Const _strDefaultLots As String = "{DefaultLots}"
    Const _strDefaultSL As String = "{DefaultSL}"
    Const _strDefaultTP As String = "{DefaultTP}"
    Const _strDefaultTrailingStop As String = "{DefaultTrailingStop}"
    Const _strAppVersion As String = "{AppVersion}"
    Const _strDefines As String = "{Defines}"
    Const _strVariables As String = "{Variables}"
    Const _strIndicatorsSetup As String = "{IndicatorsSetup}"
    Const _strBuyLogics As String = "{BuyLogics}"
    Const _strSellLogics As String = "{SellLogics}"
    Const _strCloseLogics As String = "{CloseLogics}"
#End Region

#Region " Constructor "
    Public Sub New()

        ' Nothing is passed as the assembly, so Resource looks both files up in the entry
        ' assembly.
        MyBase.CodeTemplate = Resource.GetText(c_CodeTemplateFile)
        ' Load the indicators dataset
        Dim IndicatorsStream As System.IO.Stream = Resource.GetStream(c_IndicatorsXml, Nothing)

        Dim Indicators As New IndicatorDataset()
        Indicators.ReadXml(IndicatorsStream)

        ' The indicator objects copy every value they need out of the rows, so the dataset and the
        ' stream can be released right after.
        MyBase.AllIndicators = New IndicatorsFromXml(Indicators)

        Indicators.Dispose()

        IndicatorsStream.Close()

    End Sub

#End Region

#Region " Private region: functions "

    Public Overrides Function Interpret() As String
        ' Replacements run in place on a StringBuilder, and each Replace swaps every occurrence of
        ' its placeholder.
        Dim sbCode As New System.Text.StringBuilder(CodeTemplate)

        With Variables
            sbCode.Replace(_strAuthor, .Author)
            sbCode.Replace(_strSystemName, .SystemName)
            sbCode.Replace(_strDefaultLots, CStr(.DefaultLots))
            sbCode.Replace(_strDefaultSL, CStr(.DefaultSL))
            sbCode.Replace(_strDefaultTP, CStr(.DefaultTP))
            sbCode.Replace(_strDefaultTrailingStop, CStr(.DefaultTrailingStop))
            ' {AppVersion} takes the Windows Forms application's product version.
            sbCode.Replace(_strAppVersion, Application.ProductVersion)
        End With

        ' building constants, variables and indicators settup
        Dim strIndicatorsSetup As String
        ' strIndicatorsSetup starts as Nothing, and VB concatenation treats it as empty, so the
        ' first setup line needs no special case.
        Dim strIndicatorVar As String

        ' Each entry is a variable name followed by "(0)", for example "ma2_0value(0)", and the
        ' list is later joined with commas into {Variables}. Each sub indicator also adds a line
        ' such as "ma2_0value = <formula>;" to the setup text.
        Dim variableList As New ArrayList()
        Dim indicator As IIndicator
        ' Indicators and sub indicators are visited in Hashtable order, so variable and setup-line
        ' order does not follow insertion order.
        For Each indicator In RequiredIndicators.Values
            ' get variables names for each sub indicator
            Dim subInd As ISubIndicator
            For Each subInd In indicator.SubIndicators.Values
                ' name of the sub indicator (and of the variable as well)
                strIndicatorVar = GetSubIndicatorVariableName(subInd)

                ' add this sub to the variables bag
                variableList.Add(strIndicatorVar & "(0)")

                ' add the indicators set-up line to the indicators setup placeholder
                strIndicatorsSetup = strIndicatorsSetup & strIndicatorVar & " = " & subInd.ToFormula & ";" & vbCrLf
            Next
        Next

        ' inserting constants, variables and indicators settup
        sbCode.Replace(_strDefines, "")
        ' With no required indicators the list is empty and the join yields an empty string.
        sbCode.Replace(_strVariables, String.Join(",", CType(variableList.ToArray(GetType(String)), String())))
        sbCode.Replace(_strIndicatorsSetup, strIndicatorsSetup)

        ' now bulding logics
        sbCode.Replace(_strBuyLogics, ParseLogics(BuyLogics))
        ' Each logic array is rendered on its own; an empty or Nothing array becomes "False".
        sbCode.Replace(_strSellLogics, ParseLogics(SellLogics))
        sbCode.Replace(_strCloseLogics, ParseLogics(CloseLogics))

        Return sbCode.ToString()
    End Function

    ''' <summary>
    ''' Renders logics one per line. The first has no logical operator, and each later one is
    ''' prefixed by its own operator. Example: two logics give "(a &gt; b)", then on the next line "
    ''' and (c &lt; d)".
    ''' </summary>
    Public Function ParseLogics(ByVal Logics() As BooleanLogic) As String
        Dim strRet As String = ""
        If Not Logics Is Nothing Then
            ' loop the logics and add them
            Dim i As Integer
            For i = 0 To Logics.GetUpperBound(0)
                ' The line break goes only between entries, not after the last one.
                strRet &= ParseLogic(Logics(i), i > 0) & IIf(i < Logics.GetUpperBound(0), vbCrLf, "")
            Next
        End If
        ' make sure we return a valid logic
        If strRet.Trim().Length > 0 Then
            Return strRet
        Else
            Return "False"
        End If
    End Function

    ''' <summary>
    ''' Builds "(A op B)" from the two statements after screen names are turned into variables.
    ''' IncludeLogicalOperator puts " and " or " or " in front.
    ''' </summary>
    Public Function ParseLogic(ByVal Logic As BooleanLogic, ByVal IncludeLogicalOperator As Boolean) As String
        Dim strRet As String

        ' add the logical operator if needed
        If IncludeLogicalOperator Then
            ' strRet starts as Nothing, and &= treats it as empty, so no initial value is needed.
            strRet &= LogicalOperatorToString(Logic.LogicalOperator)
        End If

        ' add and parse the statement a
        strRet &= "(" & ParseStatement(Logic.StatementA) & CompareMethodToString(Logic.CompareMethod) & ParseStatement(Logic.StatementB) & ")"

        Return strRet
    End Function

    ''' <summary>
    ''' Replaces every sub indicator screen name of the required indicators with its variable name,
    ''' for example "MA (2) Current Value" with "ma2_0value". Text naming indicators not in
    ''' RequiredIndicators is left unchanged.
    ''' </summary>
    Public Function ParseStatement(ByVal Statement As String) As String

        ' loop through indicators and sub indicators and replace their screen names by variables
        Dim indicator As IIndicator
        For Each indicator In RequiredIndicators.Values
            Dim subInd As ISubIndicator
            For Each subInd In indicator.SubIndicators.Values
                Statement = Statement.Replace(GetSubIndicatorScreenName(subInd), GetSubIndicatorVariableName(subInd))
            Next
        Next

        Return Statement
    End Function

    Private Function GetSubIndicatorScreenName(ByVal SubIndicator As ISubIndicator) As String
        ' Joins the parent's short-name ID and the sub indicator name with a space, for example
        ' "MA (2) Current Value".
        Return SubIndicator.ParentIndicator.GetShortNameID() & " " & SubIndicator.Name
    End Function

    Private Function GetSubIndicatorVariableName(ByVal SubIndicator As ISubIndicator) As String
        Dim RetVar As String
        Dim RetParent As IIndicator = SubIndicator.ParentIndicator

        ' Built from the parent's cleaned short name, its ID, and the sub indicator's cleaned
        ' short name, or its Name when ShortName is empty. Example: "MA", 2 and "Current Value"
        ' give "MA2CurrentValue", which the next steps turn into "ma2_0value".
        RetVar = ValidateName(RetParent.ShortName) & RetParent.ID & IIf(SubIndicator.ShortName = "", ValidateName(SubIndicator.Name), ValidateName(SubIndicator.ShortName))
        RetVar = RetVar.ToLower()
        ' Replacement runs after lower-casing, so "Current" and "Previous" are matched in any
        ' letter case.
        RetVar = RetVar.Replace("current", "_0")
        RetVar = RetVar.Replace("previous", "_1")

        Return RetVar
    End Function

    ''' <summary>
    ''' Removes every character that is not a letter or digit, so "M.A. 10" becomes "MA10". An empty
    ''' name yields "" because the loop does not run, while Nothing makes ToCharArray throw.
    ''' </summary>
    Private Function ValidateName(ByVal Name As String) As String
        Dim lstChars As Char() = Name.ToCharArray()

        Dim i As Integer
        For i = 0 To lstChars.GetUpperBound(0)
            If Char.IsLetterOrDigit(lstChars(i)) = False Then
                ' Replace removes all occurrences of that character at once. The loop walks the
                ' original array, so later repeats of the character find nothing left to remove.
                Name = Name.Replace(CStr(lstChars(i)), "")
            End If
        Next

        Return Name
    End Function

    ''' <summary>
    ''' Any value other than And or Or returns Nothing, which concatenates as empty.
    ''' </summary>
    Public Function LogicalOperatorToString(ByVal LogicalOperator As LogicalOperatorEnum) As String
        If LogicalOperator = LogicalOperatorEnum.And Then
            Return " and "
        ElseIf LogicalOperator = LogicalOperatorEnum.Or Then
            Return " or "
        End If
    End Function

    ''' <summary>
    ''' Inside this class this hides the module function of the same name and gives MQL operators
    ''' padded with spaces. Equal becomes " == " here but "=" in the module.
    ''' </summary>
    Public Function CompareMethodToString(ByVal LogicCompareMethod As LogicCompareMethodEnum) As String
        Select Case LogicCompareMethod
            Case LogicCompareMethodEnum.Greater
                Return " > "
            Case LogicCompareMethodEnum.GreaterOrEqual
                Return " >= "
            Case LogicCompareMethodEnum.Less
                Return " < "
            Case LogicCompareMethodEnum.LessOrEqual
                Return " <= "
            Case LogicCompareMethodEnum.Equal
                Return " == "
            Case LogicCompareMethodEnum.NotEqual
                Return " != "
        End Select
    End Function

#End Region

End Class
