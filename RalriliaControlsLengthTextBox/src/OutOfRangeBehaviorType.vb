''' <summary>
'''  Determines what will happen if a value out of range is entered.  Determined by the current 
'''  state of any of the following property values: 
'''  <see cref="NumberBox.Value"/>, <see cref="NumberBox.Minimum"/>, <see cref="NumberBox.Maximum"/>, 
'''  <see cref="NumberBox.AcceptsMaxValue"/> <see cref="NumberBox.AcceptsMinValue"/>
''' </summary>
Public Enum OutOfRangeBehaviorType

  ''' <summary>
  ''' An exception is thrown and the Value remains unchanged.
  ''' When the value was entered by the user, the text is updated to show the old (rollback) Value.
  ''' </summary>
  ThrowException

  ''' <summary>
  ''' The <see cref="NumberBox.ValueOutOfRange"/> event will be raised and the <see cref="OutOfRangeEventArgs.Handled"/> value PLUS the <see cref="OutOfRangeEventArgs.NewValue"/> 
  ''' will determine how the control will react.
  ''' </summary>
  RaiseOutOfRangeEvent

  ''' <summary>
  ''' Default setting. The Value will remain unchanged and no exception is thrown. When the value was entered by the user, the text is updated to show the old (rollback) Value.
  ''' </summary>
  RollBackPreviousValue

  ''' <summary>
  ''' The entered Value which is beyond Minimum or Maximum bounds will change to be the Minimum or Maximum depending on which bound it was going to violate,
  ''' provided that bound is acceptable; otherwise an exception is thrown.
  ''' </summary>
  SetToNearestValidValue

End Enum
