''' <summary>
''' Marks whether a value change came from code or from user-edited text; Manual redraws the text
''' when the value is rejected or unchanged.
''' </summary>
Public Enum Action
  Automatic
  Manual
End Enum
