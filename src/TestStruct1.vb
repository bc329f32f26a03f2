''' <summary>
''' Holds one public String field and one public Integer field.
''' </summary>
Public Structure TestStruct1
  Public a As String
  Public b As Integer
End Structure
