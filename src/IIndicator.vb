''' <summary>
''' Every sub-indicator must implement Dispose and Clone as well as ToFormula.
''' </summary>
Public Interface ISubIndicator
  Inherits IDisposable, ICloneable
  'to closing "r]" braket we need to add ".0" otherwise the rstudio does not know we need a single value double, not an array
  'all elements are named the same way, appended with "s" for data series (e.g if "r" would be the ATR-result-value for each bar,
  'then "rs" would represent the whole serie.
  ' r or rs is a default naming that might be changed by some other indicators that do not need to calculate a single
  ' value but intermediate (and volatile) value not occupying an entire column in the result table
  '"r" is also the only name that's handled by this method.
  Function ToFormula() As String
  Property Name() As String
  Property ShortName() As String
  Property ParentIndicator() As IIndicator
End Interface

Public Interface IIndicator
  Inherits IDisposable, ICloneable


  ''' <summary>
  ''' Returns the NameID of the Indicator. The nameID has fully describing name usable for displaying in the UI.
  ''' </summary>
  Function GetNameID() As String
  ''' <summary>
  ''' Shorter variant of GetNameID; the interface sets no length or format rule for it.
  ''' </summary>
  Function GetShortNameID() As String
  Property ID() As Integer
  Property Name() As String
  Property ShortName() As String
  ReadOnly Property Parameters() As ParametersCollection
  ReadOnly Property SubIndicators() As SubIndicatorsCollection
End Interface
