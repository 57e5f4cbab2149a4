Imports System.ComponentModel
Imports Ralrilia.Controls.LengthTextBox.Design

''' <summary>
''' Represents a Windows Control that allows the user to either enter a number, or a value that represents inches or feet and inches.
''' </summary>
<ComponentModel.DefaultEvent("ValueChanged")> _
Public NotInheritable Class NumberBox
  Inherits TextBox


  ''' <summary>
  ''' Creates a new instance of the <see cref="NumberBox"/> using the default values for all properties.
  ''' </summary>
  Sub New()
    MyBase.New()

    InitializeComponent()

    'set the defaults
    _Value = 0.0   'NOTE: this is set directly and NOT through the property
    ' Fields are set directly so construction raises no ValueChanged, runs no range check and
    ' formats no text.
    _Minimum = 0.0
    _Maximum = 12.0
    _DecimalPlaces = 2
    _IsEditing = False
    _HighLight = True
    _UpDownKey = True
    _HideZeroValue = True
    _HideZeroDecimal = True
    _AcceptsMinValue = True
    _AcceptsMaxValue = False
    _ActiveBackColor = Color.MistyRose
    _OutOfRangeBehavior = OutOfRangeBehaviorType.RollBackPreviousValue
    _Style = TextBoxStyle.Inches

  End Sub

  Public Enum TextBoxStyle
    Inches
    Feet
    NumberOnly
  End Enum


#Region "Enums"
#End Region


#Region " Properties "


#Region " Non-browsable Properties "

  Private _Minimum As Double
  Private _AcceptsMinValue As Boolean
  Private _Maximum As Double
  Private _AcceptsMaxValue As Boolean
  Private _DecimalPlaces As Integer
  Private _Value As Double
  Private _Style As TextBoxStyle
  Private _OutOfRangeBehavior As OutOfRangeBehaviorType

#End Region

#Region " Browsable Properties "

  Private _NonNumberEntered As Boolean   ' Prevents alpha characters and symbols and enter key from being entered
  Private _HideZeroValue As Boolean
  Private _HideZeroDecimal As Boolean
  Private _UpDownKey As Boolean        ' When editing, pressing up and down cursor keys increments and decrements the value
  Private _IsEditing As Boolean           ' True when we want to restore old value when user presses Esc
  Private _HighLight As Boolean           ' When True Textbox highlights when control receives focus, if false no highlighting
  Private _ActiveBackColor As Color
  Private _DeactiveBackColor As Color


#End Region


#End Region


#Region " NumberBox Properties "

  ''' <summary>
  ''' Set the text to show an empty string if the value is zero.
  ''' </summary>
  <Category("Behavior"), DefaultValue(True), Description("Set the text to show an empty string if the value is zero.")> _
  Public Property HideZeroValue() As Boolean
    Get
      Return _HideZeroValue
    End Get
    Set(ByVal value As Boolean)
      ' Text is reformatted only when the setting actually changes.
      If _HideZeroValue <> value Then
        _HideZeroValue = value
        ShowFormattedTextValue()
      End If
    End Set
  End Property

  ''' <summary>
  ''' Set the text to show the decimal value of 0 even if the value is zero.  Only valid for when DecimalPlaces &gt; 0.
  ''' </summary>
  <Category("Behavior"), DefaultValue(True), Description("Set the text to show the decimal value even if it is zero.")> _
  Public Property HideZeroDecimal() As Boolean
    Get
      Return _HideZeroDecimal
    End Get
    Set(ByVal value As Boolean)
      If _HideZeroDecimal <> value Then
        _HideZeroDecimal = value
        ShowFormattedTextValue()
      End If
    End Set
  End Property

  ''' <summary>
  ''' Indicates number of digits after the decimal point in the textbox.  Valid range is 0 - 9.
  ''' </summary>
  <Category("Data"), DefaultValue(2), Description("Indicates the number of decimal places to display.")> _
  Public Property DecimalPlaces() As Integer
    Get
      Return _DecimalPlaces
    End Get
    Set(ByVal Value As Integer)
      If _DecimalPlaces <> Value Then
        ' Checked only when the count differs; an out-of-range count throws and leaves the setting
        ' unchanged.
        If Value < 0 OrElse Value > 9 Then
          Throw New Exception("Number of decimal places has to be from 0 to 9.")
        Else
          _DecimalPlaces = Value
          ShowFormattedTextValue()
        End If
      End If
    End Set
  End Property

  ''' <summary>
  ''' Used to set the control to highlight when it receives focus, and may be used to customize the highlight color
  ''' </summary>
  <Category("Appearance"), DefaultValue(GetType(Color), "MistyRose"), Description("Set the background color of the textbox when it has focus.")> _
  Public Property ActiveBackColor() As Color
    Get
      Return _ActiveBackColor
    End Get
    Set(ByVal Value As Color)
      _ActiveBackColor = Value
      ' Highlighting is on only when the active color differs from the current back color; later
      ' BackColor changes do not recompute this.
      _HighLight = _ActiveBackColor <> MyBase.BackColor
    End Set
  End Property

#End Region


#Region " Value Properties "


  ''' <summary>
  ''' Whether or not the Maximum value is acceptable as a valid value for this control.
  ''' </summary>
  <Category("Behavior"), DefaultValue(False), Description("Indicates the maximum value is acceptable.")> _
  Public Property AcceptsMaxValue() As Boolean
    Get
      Return _AcceptsMaxValue
    End Get
    Set(ByVal value As Boolean)
      _AcceptsMaxValue = value
    End Set
  End Property

  ''' <summary>
  ''' Whether or not the Minimum value is acceptable as a valid value for this control.
  ''' </summary>
  <Category("Behavior"), DefaultValue(True), Description("Indicates the minimum value is acceptable.")> _
  Public Property AcceptsMinValue() As Boolean
    Get
      Return _AcceptsMinValue
    End Get
    Set(ByVal value As Boolean)
      _AcceptsMinValue = value
    End Set
  End Property

  ''' <summary>
  ''' Change the behavior when a user enters or attempts to set an out of range value.
  ''' </summary>
  <Category("Behavior"), DefaultValue(GetType(OutOfRangeBehaviorType), "RollBackPreviousValue"), Description("Set what the control should do when user enters an invalid number.")> _
  Public Property OutOfRangeBehavior() As OutOfRangeBehaviorType
    Get
      Return _OutOfRangeBehavior
    End Get
    Set(ByVal value As OutOfRangeBehaviorType)
      _OutOfRangeBehavior = value
    End Set
  End Property

  ''' <summary>
  ''' Whether the Value is in feet, inches, or represents just a number with no units.
  ''' </summary>
  <Category("Appearance"), DefaultValue(GetType(TextBoxStyle), "Inches"), Description("Indicates which unit this text box represents.")> _
  Public Property Style() As TextBoxStyle
    Get
      Return _Style
    End Get
    Set(ByVal value As TextBoxStyle)
      ' Changing Style does not convert Value; the same number is read in the new unit.
      _Style = value
    End Set
  End Property

  ''' <summary>
  ''' The maximum value.
  ''' </summary>
  <Category("Data"), DefaultValue(12.0), Description("Indicates the maximum value for the Feet or Inches Text box control.")> _
  Public Property Maximum() As Double
    Get
      Return _Maximum
    End Get
    Set(ByVal value As Double)
      ' Changing a bound neither rechecks nor reformats the current Value, which can end up
      ' outside the range.
      _Maximum = value
    End Set
  End Property

  ''' <summary>
  ''' The minimum value.
  ''' </summary>
  <Category("Data"), DefaultValue(0.0), Description("Indicates the minimum value for the Feet or Inches Text box control.")> _
  Public Property Minimum() As Double
    Get
      Return _Minimum
    End Get
    Set(ByVal value As Double)
      _Minimum = value
    End Set
  End Property

  ''' <summary>
  ''' Occurs when an out of range value is entered and <see cref="OutOfRangeBehavior"/> is <see cref="OutOfRangeBehaviorType.RaiseOutOfRangeEvent"/>.
  ''' </summary>
  Public Event ValueOutOfRange(ByVal sender As Object, ByVal e As OutOfRangeEventArgs)

  Public Event ContainsDecimalPoint(ByVal sender As Object, ByVal e As ContainsDecimalPointEventArgs)

  ''' <summary>
  ''' Occurs after the Value of the control has changed.
  ''' </summary>
  Public Event ValueChanged(ByVal sender As Object, ByVal e As ValueChangedEventArgs)

  ''' <summary>
  ''' The current value of the control.  When the <see cref="Style"/> is <see cref="TextBoxStyle.Feet"/> or <see cref="TextBoxStyle.Inches"/>,
  ''' then this will be in feet or inches respectively.
  ''' </summary>
  <Category("Data"), DefaultValue(0.0), Description("The current value of the Feet or Inches Text box control.")> _
  Public Property Value() As Double
    Get
      Return _Value
    End Get
    Set(ByVal NewValue As Double)
      ' Assigning the current value raises nothing; a rejected value under RollBackPreviousValue
      ' leaves the text as is.
      SetNewValue(NewValue, Action.Automatic, False)
    End Set
  End Property


  <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
  Public ReadOnly Property ValueInInches() As Double
    Get
      ' Feet are multiplied by 12: 2.5 ft gives 30 inches. NumberOnly has no unit, so both
      ' conversions throw.
      If _Style = TextBoxStyle.Feet Then
        Return _Value * 12
      ElseIf _Style = TextBoxStyle.Inches Then
        Return _Value
      Else
        Throw New InvalidOperationException("This property is not valid for NumberOnly style.")
      End If
    End Get
  End Property

  <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
  Public ReadOnly Property ValueInFeet() As Double
    Get
      If _Style = TextBoxStyle.Feet Then
        Return _Value
      ElseIf _Style = TextBoxStyle.Inches Then
        Return _Value / 12.0
      Else
        Throw New InvalidOperationException("This property is not valid for NumberOnly style.")
      End If
    End Get
  End Property


  ''' <summary>
  ''' Returns the text with the feet or inches symbol appended when the Style is <see cref="TextBoxStyle.Feet"/> or <see cref="TextBoxStyle.Inches"/>.
  ''' </summary>
  <DebuggerStepThrough()> _
  Public Function GetFormattedTextString() As String
    'let's just give them a zero
    If String.IsNullOrEmpty(Me.Text) Then
      ' Empty text is reported as zero with the unit mark, matching a zero hidden by
      ' HideZeroValue.
      Select Case _Style
        Case TextBoxStyle.Feet
          Return "0'"
        Case TextBoxStyle.Inches
          Return "0"""
        Case Else
          Return "0"
      End Select
    Else
      Select Case _Style
        Case TextBoxStyle.Feet
          Return Me.Text & "'"
        Case TextBoxStyle.Inches
          Return Me.Text & """"
        Case Else
          Return Me.Text
      End Select
    End If

  End Function


  <DebuggerStepThrough()> _
  Public Sub SetFormattedTextString(ByVal TextString As String)
    If _Style = TextBoxStyle.NumberOnly Then
      'do the normal thing
      Dim parsedValue As Double
      If Double.TryParse(TextString, parsedValue) = False Then
        Throw New ArgumentException("Unable to parse the text to a valid value.", "TextString")
      End If
      ' Goes through Value, so range checking and ValueChanged apply.
      Me.Value = parsedValue
    Else
      'we're dealing with the other corvert formats
      Dim feetAndInches As Double = 0.0
      Dim inches As Double = 0.0

      If Common.TryParse(TextString, feetAndInches, inches, 0.0) = False Then
        Throw New ArgumentException("Unable to parse the text to a valid value.", "TextString")
      Else
        'we're dealing with a ft-inches control and the inches has a fraction
        If _Style = TextBoxStyle.Inches Then
          ' Inches style folds both parts into inches: 2 and 6 give 30. Feet style gives 2 + 6 /
          ' 12 = 2.5. Assigning through Value applies the range rules.
          Me.Value = feetAndInches * 12 + inches
        Else
          Me.Value = feetAndInches + (inches / 12)
        End If
      End If
    End If

  End Sub

  <DebuggerStepThrough()> _
  Private Sub ShowFormattedTextValue()
    'handle special cases, we either show nothing at all
    'or show 0 in whatever textbox style it is at that point. it can then be toggled in what they are showing
    '     after being converted using the GetFormattedTextString function
    If _Value = 0.0 Then
      If _HideZeroValue Then
        Clear()
      Else
        If _DecimalPlaces = 0 OrElse _HideZeroDecimal Then
          Me.Text = "0"
        Else
          Me.Text = _Value.ToString(String.Format("f{0}", _DecimalPlaces))
        End If
      End If
    Else
      ' Rounding affects only the text; _Value keeps full precision. With 2 places, 1.125 shows as
      ' "1.13" because midpoints round away from zero.
      Dim roundedValue As Double = Math.Round(_Value, _DecimalPlaces, MidpointRounding.AwayFromZero)

      'convert to text and see what we have after the decimal place
      If (roundedValue = Fix(roundedValue)) AndAlso _HideZeroDecimal Then
        Me.Text = roundedValue.ToString()
      Else
        Me.Text = roundedValue.ToString(String.Format("f{0}", _DecimalPlaces))
      End If
    End If
  End Sub

  <DebuggerStepThrough()> _
  Private Function IsAcceptableValue(ByVal Value As Double) As Boolean
    ' Values strictly between the bounds are always accepted; each bound counts only when its
    ' Accepts flag is set, so by default 0 is valid and 12 is not. NaN fails every comparison and
    ' is never accepted.
    If Value > _Minimum AndAlso Value < _Maximum Then Return True
    'Return True if the value is the maximum value and AcceptsMaximumValue is true
    If Value = _Maximum AndAlso _AcceptsMaxValue Then Return True
    'Return True if the value is the minimum value and AcceptsMinValue is true
    If Value = _Minimum AndAlso _AcceptsMinValue Then Return True
    'Otherwise return False
    Return False
  End Function

  Private Sub SetNewValue(ByVal NewValue As Double, ByVal Action As Action, ByVal AlwaysRaiseEventValueChanged As Boolean)
    If AlwaysRaiseEventValueChanged OrElse (_Value <> NewValue) Then

      If IsAcceptableValue(NewValue) Then
        Dim e As New ValueChangedEventArgs(NewValue, _Value, Action)
        ' The field is updated before the event so handlers that read Value already see the new
        ' number.
        _Value = NewValue
        RaiseEvent ValueChanged(Me, e)
        ' A ValueChanged handler may replace e.NewValue; the replacement must pass the same range
        ' check, and no second ValueChanged is raised for it.
        If _Value <> e.NewValue Then
          If IsAcceptableValue(e.NewValue) Then
            _Value = e.NewValue
          Else
            Throw New ArgumentOutOfRangeException("Value", String.Format("Value of '{0}' is not valid for 'Value'. 'Value' should be between 'Minimum' and 'Maximum'.", e.NewValue))
          End If
        End If
        ' Formatting runs after any handler override so the text matches the final Value.
        ShowFormattedTextValue()


      Else
        'Value is out of range.  Behaviour depends on what the OutOfRangeBehaviour property is set to.
        Select Case _OutOfRangeBehavior
          Case OutOfRangeBehaviorType.ThrowException
            If Action = Action.Manual Then ShowFormattedTextValue()
            Throw New ArgumentOutOfRangeException("Value", String.Format("Value of '{0}' is not valid for 'Value'. 'Value' should be between 'Minimum' and 'Maximum'.", NewValue))
          Case OutOfRangeBehaviorType.RaiseOutOfRangeEvent
            Dim e As New OutOfRangeEventArgs(NewValue, _Value)
            RaiseEvent ValueOutOfRange(Me, e)
            ' The handler must both set Handled and supply an acceptable NewValue; otherwise the
            ' exception reports the original rejected value.
            If e.Handled AndAlso IsAcceptableValue(e.NewValue) Then
              ' Passing True forces ValueChanged even when the handler's value equals the current
              ' Value. The recursion stops here because the value was already checked as
              ' acceptable.
              SetNewValue(e.NewValue, Action, True)   'recursive, set the new value obtained from the event
            Else
              Throw New ArgumentOutOfRangeException("Value", String.Format("Value of '{0}' is not valid for 'Value'. 'Value' should be between 'Minimum' and 'Maximum'.", NewValue))
            End If
          Case OutOfRangeBehaviorType.SetToNearestValidValue
            ' Clamps only to a bound that is itself accepted. With the defaults (0 to 12,
            ' AcceptsMaxValue False), entering 15 throws instead of becoming 12, and exactly 12
            ' also throws because it is neither below Minimum nor above Maximum.
            If NewValue < _Minimum AndAlso _AcceptsMinValue Then
              SetNewValue(_Minimum, Action, False)
            ElseIf NewValue > _Maximum AndAlso _AcceptsMaxValue Then
              SetNewValue(_Maximum, Action, False)
            Else
              Throw New ArgumentOutOfRangeException("Value", String.Format("Value of '{0}' is not valid for 'Value'. 'Value' should be between 'Minimum' and 'Maximum'.", NewValue))
            End If
          ' Value stays unchanged and nothing is thrown, so a rejected assignment through Value is
          ' silently ignored.
          Case Else 'OutOfRangeBehaviorType.RollBackPreviousValue
            ' For typed input, the old value is redrawn before throwing so the rejected text does
            ' not stay in the box.
            If Action = Action.Manual Then ShowFormattedTextValue()
        End Select
      End If

    Else 'Value is the same as the current Value
      ' Typed text equal to the current value is still reformatted, so "3.0" typed with
      ' HideZeroDecimal shows "3".
      If Action = Action.Manual Then ShowFormattedTextValue()
    End If
  End Sub

#End Region


#Region " Event Handling "

  ''' <summary>
  ''' Occurs before a control receives focus.
  ''' </summary>
  ''' <param name="e">An <see cref="T:System.EventArgs"></see> that contains the event data.</param>
  Protected Overrides Sub OnEnter(ByVal e As EventArgs)
    If _HighLight Then
      ' Saves the current back color for OnLeave to restore; a BackColor set while focused is
      ' overwritten on leave.
      _DeactiveBackColor = MyBase.BackColor
      MyBase.BackColor = _ActiveBackColor
      Invalidate()
    End If

    MyBase.OnEnter(e)
  End Sub

  ''' <summary>
  ''' Raises the <see cref="E:System.Windows.Forms.Control.Leave"></see> event.
  ''' </summary>
  ''' <param name="e">An <see cref="T:System.EventArgs"></see> that contains the event data.</param>
  Protected Overrides Sub OnLeave(ByVal e As EventArgs)
    If _HighLight Then
      MyBase.BackColor = _DeactiveBackColor
      Invalidate()
    End If

    MyBase.OnLeave(e)
  End Sub


  ''' <summary>
  ''' Raises the <see cref="E:System.Windows.Forms.Control.KeyDown"></see> event, which occurs when the user presses a key while the control has focus.
  ''' </summary>
  ''' <param name="e">A <see cref="T:System.Windows.Forms.KeyEventArgs"></see> that contains the event data.</param>
  Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
    ' The flag decides whether the following KeyPress is swallowed; it is reset on every key so
    ' one rejected key does not block the next.
    _NonNumberEntered = False

    If e.KeyCode = Keys.ShiftKey Then
      'do nothing
    ElseIf e.KeyCode >= Keys.D0 AndAlso e.KeyCode <= Keys.D9 Then
      'NumberBox only permits inches to be entered as a Double
      _NonNumberEntered = e.Shift
    ElseIf e.KeyCode >= Keys.NumPad0 AndAlso e.KeyCode <= Keys.NumPad9 Then
      'do nothing
    ElseIf e.KeyCode = Keys.Back Then
      'do nothing
    ElseIf e.KeyCode = Keys.Decimal OrElse (e.KeyCode = Keys.OemPeriod AndAlso Not e.Shift) Then
      ' A second decimal point is rejected unless the whole text is selected or the box is empty,
      ' since typing then replaces the existing point.
      If Me.SelectionStart > 0 OrElse Me.SelectionLength <> Me.TextLength Then
        If Me.Text.Contains(".") Then
          _NonNumberEntered = True
        Else
          'do nothing
        End If
      Else  'we must be highlighting the first character and it then becomes a decimal point...replacing existing text
        'do nothing
      End If
    ElseIf e.KeyCode = Keys.Delete Then
      'do nothing
      _IsEditing = True
    ElseIf e.KeyCode = Keys.Enter OrElse e.KeyCode = Keys.Return Then
      ' Moving focus triggers Validating, which parses the typed text. SuppressKeyPress keeps
      ' Enter from reaching the text.
      Me.FindForm.SelectNextControl(Me, True, True, True, True)
      e.SuppressKeyPress = True
    Else
      ' Up and Down move focus backward and forward through the tab order rather than changing the
      ' value.
      If _UpDownKey Then
        If e.KeyCode = Keys.Down Then
          Me.FindForm.SelectNextControl(Me, True, True, True, True)
          e.SuppressKeyPress = True
        ElseIf e.KeyCode = Keys.Up Then
          Me.FindForm.SelectNextControl(Me, False, True, True, True)
          e.SuppressKeyPress = True
        End If
      End If
      ' Every other key is flagged, which blocks letters, symbols and the minus sign; arrows and
      ' other non-character keys raise no KeyPress, so they still move the caret.
      _NonNumberEntered = True
    End If

    MyBase.OnKeyDown(e)
  End Sub


  ''' <summary>
  ''' Raises the <see cref="E:System.Windows.Forms.Control.KeyUp"></see> event, which occurs when the user releases a key while the control has focus. 
  ''' </summary>
  ''' <param name="e">A <see cref="T:System.Windows.Forms.KeyEventArgs"></see> that contains the event data.</param>
  Protected Overrides Sub OnKeyUp(ByVal e As KeyEventArgs)
    ' Escape redraws the text from Value, discarding the typing, and clears _IsEditing so the next
    ' Validating does not parse the discarded text.
    If e.KeyCode = Keys.Escape Then
      ShowFormattedTextValue()
      _IsEditing = False
      Me.SelectAll()
    End If
    MyBase.OnKeyUp(e)
  End Sub


  ''' <summary>
  ''' Raises the <see cref="E:System.Windows.Forms.Control.KeyPress"></see> event, which occurs when the user presses a key while the control has focus.
  ''' </summary>
  ''' <param name="e">A <see cref="T:System.Windows.Forms.KeyPressEventArgs"></see> that contains the event data.</param>
  Protected Overrides Sub OnKeyPress(ByVal e As KeyPressEventArgs)
    If _NonNumberEntered Then
      e.Handled = True
    Else
      ' Only characters that got through mark the box as edited, so Validating parses the text
      ' only after real typing.
      _IsEditing = True  'raised after actual key is displayed in the textbox
    End If
    MyBase.OnKeyPress(e)
  End Sub


  ''' <summary>
  ''' Raises the Validating event.
  ''' </summary>
  ''' <param name="e">A <see cref="T:System.ComponentModel.CancelEventArgs"></see> that contains the event data.</param>
  Protected Overrides Sub OnValidating(ByVal e As CancelEventArgs)
    ' Unedited text is never parsed, so leaving the box without typing cannot change Value.
    If _IsEditing Then
      Dim newValue As Double = Nothing

      ' Empty text means zero; with the default Minimum of 0 and AcceptsMinValue this is accepted.
      If String.IsNullOrEmpty(Me.Text) Then
        newValue = 0.0
      ElseIf Not Double.TryParse(Me.Text, newValue) Then
        ' Conversion follows the current culture; text that cannot be converted keeps the current
        ' value, which is redrawn.
        newValue = _Value
      End If

      ' Manual lets the rollback paths redraw the text; range exceptions propagate from here.
      SetNewValue(newValue, Ralrilia.Controls.LengthTextBox.Action.Manual, False)
    End If
    MyBase.OnValidating(e)
  End Sub

  ''' <summary>
  ''' Raises the Validated event.
  ''' </summary>
  ''' <param name="e">An <see cref="T:System.EventArgs"></see> that contains the event data.</param>
  Protected Overrides Sub OnValidated(ByVal e As EventArgs)
    ' Reached only when validation completes, so a throw in OnValidating leaves _IsEditing set.
    _IsEditing = False
    MyBase.OnValidated(e)
  End Sub


#End Region


#Region "Other Browsable false and unused TextBox Properties"


  ''' <summary>
  ''' These setters discard assignments, so the base TextBox values stay in effect; the properties
  ''' are hidden from the designer and not serialized.
  ''' </summary>
  <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
  Public Overloads Overrides Property Multiline() As Boolean
    Get
      Return MyBase.Multiline
    End Get
    Set(ByVal value As Boolean)
    End Set
  End Property

  <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
  Public Overloads Property PasswordChar() As Char
    Get
      Return MyBase.PasswordChar
    End Get
    Set(ByVal value As Char)
    End Set
  End Property

  <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
  Public Overloads Property UseSystemPasswordChar() As Boolean
    Get
      Return MyBase.UseSystemPasswordChar
    End Get
    Set(ByVal value As Boolean)
    End Set
  End Property

#Region "Browsable False Properties"

  <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
  Public Overloads Property WordWrap() As Boolean
    Get
      Return MyBase.WordWrap
    End Get
    Set(ByVal value As Boolean)
    End Set
  End Property

#Region "Other Browsable false and unused TextBox Properties"


  <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
  Public Overloads Property AllowDrop() As Boolean
    Get
      Return MyBase.AllowDrop
    End Get
    Set(ByVal value As Boolean)
    End Set
  End Property

  <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
  Public Overloads Property AcceptsReturn() As Boolean
    Get
      Return MyBase.AcceptsReturn
    End Get
    Set(ByVal value As Boolean)
    End Set
  End Property

  <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
  Public Overloads Property AcceptsTab() As Boolean
    Get
      Return MyBase.AcceptsTab
    End Get
    Set(ByVal value As Boolean)
    End Set
  End Property

  <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
  Public Overloads Property AutoCompleteSource() As AutoCompleteSource
    Get
      Return MyBase.AutoCompleteSource
    End Get
    Set(ByVal value As AutoCompleteSource)
    End Set
  End Property

  <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
  Public Overloads Property AutoCompleteMode() As AutoCompleteMode
    Get
      Return MyBase.AutoCompleteMode
    End Get
    Set(ByVal value As AutoCompleteMode)
    End Set
  End Property

  <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
  Public Overloads Property AutoCompleteCustomSource() As AutoCompleteStringCollection
    Get
      Return MyBase.AutoCompleteCustomSource
    End Get
    Set(ByVal value As AutoCompleteStringCollection)
    End Set
  End Property


  <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
  Public Overloads Property Lines() As String()
    Get
      Return MyBase.Lines
    End Get
    Set(ByVal value As String())
    End Set
  End Property

#End Region


#End Region


#End Region

End Class
