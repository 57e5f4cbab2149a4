' Keeps a length in inches inside a TextBox, shows it as formatted feet-and-inches text and parses
' the user's typing back into inches when the control validates. After construction, value changes
' go through SetNewValue, which checks the number against Minimum and Maximum (each bound counts
' only when its Accepts flag is set), raises ValueChanged, lets handlers substitute a value and
' rewrites the text. Key filtering is split in two: OnKeyDown records a verdict in
' _NonNumberEntered and OnKeyPress then drops the character. _IsEditing links the text events to
' validation: user input sets it, and ShowFormattedTextValue clears it after each programmatic
' rewrite so only user edits get parsed.
Imports System.ComponentModel
Imports System.Drawing.Design
Imports System.Runtime.Serialization

<ToolboxItem(GetType(ArchitecturalBox.ArchitecturalToolBoxItem)), DefaultEvent("ValueChanged")>
Public NotInheritable Class ArchitecturalBox
    Inherits TextBox

#Region "Public Methods"

    ''' <summary>
    ''' Fields are assigned directly, bypassing the property setters, so no range checks, events or
    ''' text formatting run here. Value 0 is valid only because it equals Minimum and
    ''' AcceptsMinValue starts True.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        _Value = 0
        _Minimum = 0
        _Maximum = 9999 'in inches
        _Precision = 2
        _Fraction = True
        _IsEditing = False
        _HighLight = True
        _HideZeroValue = True
        _AcceptsMinValue = True 'false would be: _Value>_Minimum
        _AcceptsMaxValue = False
        _ActiveBackColor = Color.MistyRose
        _OutOfRangeBehavior = OutOfRangeBehaviorType.RollBackPreviousValue
    End Sub

    <Description("Set the text to show an empty string if the value is zero."),
    DefaultValue(True), Category("Behavior")>
    Public Property HideZeroValue() As Boolean
        Get
            Return _HideZeroValue
        End Get
        Set(ByVal value As Boolean)
            If _HideZeroValue = value Then Return
            _HideZeroValue = value
            ' Re-renders the current value at once, so switching the flag while the value is 0
            ' swaps between an empty box and the zero-feet text.
            ShowFormattedTextValue()
        End Set
    End Property

    <Category("Behavior"), DefaultValue(True),
    Description("Indicates the decimal part to be converted to fractional.")>
    Public Property Fraction() As Boolean
        Get
            Return _Fraction
        End Get
        Set(ByVal value As Boolean)
            If _Fraction = value Then Return
            _Fraction = value
            ' Re-renders immediately so the text follows the new display mode without waiting for
            ' the next value change.
            ShowFormattedTextValue()
        End Set
    End Property

    <DefaultValue(GetType(Color), "MistyRose"),
    Description("Set the background color of this control when it has focus."),
    Category("Appearance")>
    Public Property ActiveBackColor() As Color
        Get
            Return _ActiveBackColor
        End Get
        Set(ByVal value As Color)
            _ActiveBackColor = value
            ' Highlighting is enabled only when the active color differs from the BackColor at the
            ' moment of assignment. Choosing a color equal to the current BackColor turns the
            ' enter/leave color swap off; later BackColor changes do not recompute this flag.
            _HighLight = _ActiveBackColor <> MyBase.BackColor
        End Set
    End Property

    <DefaultValue(False),
    Description("Indicates the maximum value is acceptable."),
    Category("Behavior")>
    Public Property AcceptsMaxValue() As Boolean
        Get
            Return _AcceptsMaxValue
        End Get
        Set(ByVal value As Boolean)
            _AcceptsMaxValue = value
        End Set
    End Property

    <Category("Behavior"), DefaultValue(True),
    Description("Indicates the minimum value is acceptable.")>
    Public Property AcceptsMinValue() As Boolean
        Get
            Return _AcceptsMinValue
        End Get
        Set(ByVal value As Boolean)
            _AcceptsMinValue = value
        End Set
    End Property

    <DefaultValue(GetType(OutOfRangeBehaviorType), "RollBackPreviousValue"),
    Description("Set what the control should do when user enters an invalid number."),
    Category("Behavior")>
    Public Property OutOfRangeBehavior() As OutOfRangeBehaviorType
        Get
            Return _OutOfRangeBehavior
        End Get
        Set(ByVal value As OutOfRangeBehaviorType)
            _OutOfRangeBehavior = value
        End Set
    End Property

    <Description("Indicates the maximum value for this control."),
    Category("Data"), DefaultValue(9999.0)>
    Public Property Maximum() As Double
        Get
            Return _Maximum
        End Get
        Set(ByVal value As Double)
            ' Example: Value 10, AcceptsMaxValue False. Setting Maximum to 10 throws here; setting
            ' it to 8 throws in the Else branch below. With AcceptsMaxValue True, setting 8 stores
            ' 8 and pulls Value down to 8 through the Value setter, which raises ValueChanged.
            If _Value = value AndAlso Not _AcceptsMaxValue Then
                ' _Maximum is not yet stored when this throws.
                Throw New Exception(
                    $"Value of '{value}' is not valid for 'Maximum'. 'Maximum' should not equal to 'Value'.")
            ElseIf _Value > value Then
                If _AcceptsMaxValue Then
                    _Maximum = value
                    ' The bound must be stored before assigning Value, because SetNewValue checks
                    ' against _Maximum and 8 would otherwise be rejected against the old maximum.
                    Value = _Maximum
                Else
                    Throw New Exception(
                        $"Value of '{value}' is not valid for 'Maximum'. 'Maximum' should be greater than 'Value'.")
                End If
            End If
            _Maximum = value
        End Set
    End Property

    <Description("Indicates the minimum value for this control."),
    DefaultValue(0.0), Category("Data")>
    Public Property Minimum() As Double
        Get
            Return _Minimum
        End Get
        Set(ByVal value As Double)
            ' Negative lengths are refused outright, and this check runs before anything is
            ' stored.
            If value < 0 Then
                Throw New Exception(
                    $"Value of '{value}' is not valid for 'Minimum'. 'Minimum' should be greater or equal to 0.")
            End If
            ' Unlike Maximum, the new minimum is stored before the checks below, so it stays in
            ' effect even when one of them throws.
            _Minimum = value
            If _Value = _Minimum AndAlso Not _AcceptsMinValue Then
                Throw New Exception(
                    $"Value of '{value}' is not valid for 'Minimum'. 'Minimum' should not equal to 'Value'.")
            ElseIf _Value < _Minimum Then
                If _AcceptsMinValue Then
                    ' Example: Value 2, Minimum set to 5 with AcceptsMinValue True, so Value
                    ' becomes 5 and ValueChanged fires.
                    Value = _Minimum
                Else
                    Throw New Exception(
                        $"Value of '{value}' is not valid for 'Minimum'. 'Minimum' should be smaller than 'Value'.")
                End If
            End If
        End Set
    End Property

    <Description("Get or Set the precision of the value of this control."),
    DefaultValue(2), Category("Data")>
    Public Property Precision() As Int32
        Get
            Return _Precision
        End Get
        Set(ByVal value As Int32)
            If _Precision = value Then Return
            ' The equality check comes first, so re-assigning the current precision returns
            ' without checking the range.
            If value < 0 OrElse value > 8 Then Throw New Exception("Precision must be between 0 and 8.")
            _Precision = value
            ShowFormattedTextValue()
        End Set
    End Property

    <Description("The current value of this control in inches."),
    DefaultValue(0.0), Category("Data")>
    Public Property Value() As Double
        Get
            Return _Value
        End Get
        Set(ByVal value As Double)
            ' Code-driven assignments use Action.Automatic, so a rejected value under
            ' RollBackPreviousValue leaves both the value and the text untouched.
            SetNewValue(value, Action.Automatic, False)
        End Set
    End Property

    ''' <summary>
    ''' Multiline and the members below are hidden from the designer and their setters discard
    ''' assignments, so the getters always report the base TextBox state.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Overrides Property Multiline() As Boolean
        Get
            Return MyBase.Multiline
        End Get
        Set(ByVal value As Boolean)

        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Overloads Property PasswordChar() As Char
        Get
            Return MyBase.PasswordChar
        End Get
        Set(ByVal value As Char)

        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Overloads Property UseSystemPasswordChar() As Boolean
        Get
            Return MyBase.UseSystemPasswordChar
        End Get
        Set(ByVal value As Boolean)

        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Overloads Property WordWrap() As Boolean
        Get
            Return MyBase.WordWrap
        End Get
        Set(ByVal value As Boolean)

        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Overloads Property AllowDrop() As Boolean
        Get
            Return MyBase.AllowDrop
        End Get
        Set(ByVal value As Boolean)

        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Overloads Property AcceptsReturn() As Boolean
        Get
            Return MyBase.AcceptsReturn
        End Get
        Set(ByVal value As Boolean)

        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Overloads Property AcceptsTab() As Boolean
        Get
            Return MyBase.AcceptsTab
        End Get
        Set(ByVal value As Boolean)

        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Overloads Property AutoCompleteSource() As AutoCompleteSource
        Get
            Return MyBase.AutoCompleteSource
        End Get
        Set(ByVal value As AutoCompleteSource)

        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Overloads Property AutoCompleteMode() As AutoCompleteMode
        Get
            Return MyBase.AutoCompleteMode
        End Get
        Set(ByVal value As AutoCompleteMode)

        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Overloads Property AutoCompleteCustomSource() As AutoCompleteStringCollection
        Get
            Return MyBase.AutoCompleteCustomSource
        End Get
        Set(ByVal value As AutoCompleteStringCollection)

        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Overloads Property Lines() As String()
        Get
            Return MyBase.Lines
        End Get
        Set(ByVal value As String())

        End Set
    End Property

    <Serializable()>
    Public Class ArchitecturalToolBoxItem
        Inherits ToolboxItem
        ''' <summary>
        ''' Gives the toolbox entry its display name; the control's ToolboxItem attribute points
        ''' here.
        ''' </summary>
        Public Sub New(ByVal toolType As Type)
            MyBase.New(toolType)
            Me.DisplayName = "ArchitecturalBox"
        End Sub

        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            ' Serialization constructor that restores the item's state through
            ' ToolboxItem.Deserialize.
            Me.Deserialize(info, context)
        End Sub
    End Class


#End Region

#Region "Private Methods"

#Region "Routed Event"

    ''' <summary>
    ''' Raised only when OutOfRangeBehavior is RaiseOutOfRangeEvent; a handler can set Handled and
    ''' supply a replacement NewValue.
    ''' </summary>
    Public Event ValueOutOfRange(ByVal sender As Object, ByVal e As OutOfRangeEventArgs)
    ''' <summary>
    ''' Raised after the new value is stored; a handler may change e.NewValue, and SetNewValue then
    ''' applies that value if it is acceptable.
    ''' </summary>
    Public Event ValueChanged(ByVal sender As Object, ByVal e As ValueChangedEventArgs)

#End Region

    ''' <summary>
    ''' Save the current value to be returned
    ''' </summary>
    ''' <remarks>Change to Value will be validated before it is updated to this current value. </remarks>
    Private Sub SetNewValue(NewValue As Double, Action As Action, AlwaysRaiseEventValueChanged As Boolean)

        ' AlwaysRaiseEventValueChanged forces the event even when the value is unchanged; the
        ' out-of-range event path uses this so a replacement equal to the current value still
        ' notifies listeners.
        If AlwaysRaiseEventValueChanged OrElse _Value <> NewValue Then
            'to prevent recursive call, save it to OldValue, then update Value, then raise event, then check NewValue, if changed, update it
            Dim OldValue = _Value
            Dim ValueChangedEventArgs As ValueChangedEventArgs
            Dim OutOfRangeEventArgs As OutOfRangeEventArgs
            If IsAcceptableValue(NewValue) Then
                ValueChangedEventArgs = New ValueChangedEventArgs(NewValue, _Value, Action)
                _Value = NewValue
                RaiseEvent ValueChanged(Me, ValueChangedEventArgs)
                ' A handler replaced the value. A replacement outside the range throws, and _Value
                ' still holds the value first stored above.
                If _Value <> ValueChangedEventArgs.NewValue Then
                    If IsAcceptableValue(ValueChangedEventArgs.NewValue) Then
                        _Value = ValueChangedEventArgs.NewValue
                    Else
                        Throw New ArgumentOutOfRangeException("Value",
                            $"Value of '{ValueChangedEventArgs.NewValue}' is not valid for 'Value'. 'Value' should be between 'Minimum' and 'Maximum'.")
                    End If
                End If
                ' Runs after any handler substitution, so the text shows the final stored value.
                ShowFormattedTextValue()
            Else
                Select Case _OutOfRangeBehavior
                    Case OutOfRangeBehaviorType.ThrowException
                        ' For typed input, the text is first restored to the stored value so the
                        ' rejected entry is not left on screen.
                        If Action = Action.Manual Then ShowFormattedTextValue()
                        Throw New ArgumentOutOfRangeException(
                            "Value", $"Value of '{NewValue}' is not valid for 'Value'. 'Value' should be between 'Minimum' and 'Maximum'.")
                    Case OutOfRangeBehaviorType.RaiseOutOfRangeEvent
                        OutOfRangeEventArgs = New OutOfRangeEventArgs(NewValue, _Value)
                        RaiseEvent ValueOutOfRange(Me, OutOfRangeEventArgs)
                        If OutOfRangeEventArgs.Handled AndAlso IsAcceptableValue(OutOfRangeEventArgs.NewValue) Then
                            ' Recursion ends here: the replacement has just passed
                            ' IsAcceptableValue, so the nested call goes through the accepted
                            ' branch.
                            SetNewValue(OutOfRangeEventArgs.NewValue, Action, True)
                        Else
                            Throw New ArgumentOutOfRangeException(
                                "Value", $"Value of '{NewValue}' is not valid for 'Value'. 'Value' should be between 'Minimum' and 'Maximum'.")
                        End If
                    Case OutOfRangeBehaviorType.SetToNearestValidValue
                        ' Clamps only to a bound that is itself acceptable. Example with defaults
                        ' Minimum 0 (accepted) and Maximum 9999 (not accepted): -5 becomes 0, but
                        ' 10000 throws because 9999 may not be used.
                        If NewValue < _Minimum AndAlso _AcceptsMinValue Then
                            SetNewValue(_Minimum, Action, False)
                        ElseIf NewValue > _Maximum AndAlso _AcceptsMaxValue Then
                            SetNewValue(_Maximum, Action, False)
                        Else
                            Throw New ArgumentOutOfRangeException(
                                "Value", $"Value of '{NewValue}' is not valid for 'Value'. 'Value' should be between 'Minimum' and 'Maximum'.")
                        End If
                    Case Else 'RollBackPreviousValue
                        ' Roll back keeps _Value as it was; for typed input the text is rewritten
                        ' from it, discarding the user's entry.
                        If Action = Action.Manual Then ShowFormattedTextValue()
                End Select
            End If
        ElseIf Action = Action.Manual Then
            ' The typed text parsed to the current value, so it is redrawn in the standard format.
            ShowFormattedTextValue()
        End If
    End Sub

    Private Function IsAcceptableValue(ByVal Value As Double) As Boolean
        ' A value strictly between the bounds always passes; an endpoint passes only if its
        ' Accepts flag is set. Example with defaults: 0 passes, 9998.5 passes, 9999 fails.
        If Value > _Minimum AndAlso Value < _Maximum Then
            'do nothing
        ElseIf (Value = _Maximum AndAlso _AcceptsMaxValue) OrElse
        (Value = _Minimum AndAlso _AcceptsMinValue) Then
            'do nothing
        Else
            Return False
        End If
        Return True
    End Function

    <DebuggerStepThrough()>
    Private Sub ShowFormattedTextValue()
        If _Value = 0 Then
            If _HideZeroValue Then
                Clear()
            Else
                Text = "0'"
            End If
            ' Setting Text raises OnTextChanged, which marks the control as edited, so the flag
            ' must be cleared afterwards or validation would re-parse the control's own output.
            _IsEditing = False
            Return
        End If
        ' Formatting of the inches value, precision and fraction mode is delegated to the shared
        ' Common helper.
        Text = Common.GetFormattedValue(_Value, _Precision, _Fraction)
        _IsEditing = False
    End Sub

    ''' <summary>
    ''' Automatically highlight the control
    ''' </summary>
    Protected Overrides Sub OnEnter(e As EventArgs)
        If _HighLight Then
            ' The current color is saved here so OnLeave can restore it, including any BackColor
            ' set while the control was unfocused.
            _DeactiveBackColor = BackColor
            MyBase.BackColor = _ActiveBackColor
            Invalidate()
        End If
        MyBase.OnEnter(e)
    End Sub

    Protected Overrides Sub OnLeave(e As EventArgs)
        If _HighLight Then
            MyBase.BackColor = _DeactiveBackColor
            Invalidate()
        End If
        MyBase.OnLeave(e)
    End Sub

    Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
        ' Reset on every key so each KeyPress is judged only by its own KeyDown.
        _NonNumberEntered = False
        If e.KeyCode = Keys.ShiftKey Then
            'do nothing
        ElseIf e.KeyCode >= Keys.D0 AndAlso e.KeyCode <= Keys.D9 Then
            ' Shift with a top-row digit key produces a symbol, not a digit, so that character is
            ' blocked.
            _NonNumberEntered = e.Shift
        ElseIf e.KeyCode >= Keys.NumPad0 AndAlso e.KeyCode <= Keys.NumPad9 Then
            'do nothing
        ElseIf e.KeyCode = Keys.Back Then 'allow Backspace/delete anyplace
            'do nothing
        ElseIf e.KeyCode = Keys.Decimal OrElse (e.KeyCode = Keys.OemPeriod AndAlso Not e.Shift) Then
            ' When the whole text is selected from the start, the typed character replaces
            ' everything, so the duplicate check is skipped.
            If SelectionStart > 0 OrElse SelectionLength <> TextLength Then 'Ensure key is not at 1st position
                If Text.Contains(".") Then
                    _NonNumberEntered = True
                End If
            End If
        ElseIf e.KeyCode = Keys.OemQuotes Then
            ' Shift with this key gives the inch mark and without Shift the feet mark; each, like
            ' the minus, slash and space below, can be typed only while the text does not already
            ' contain it.
            If e.Shift Then
                If Text.Contains("""") Then
                    _NonNumberEntered = True
                End If
            ElseIf Text.Contains("'") Then
                _NonNumberEntered = True
            End If
        ElseIf e.KeyCode = Keys.Subtract OrElse (e.KeyCode = Keys.OemMinus AndAlso Not e.Shift) Then
            If Text.Contains("-") Then
                _NonNumberEntered = True
            End If
        ElseIf e.KeyCode = Keys.Divide OrElse (e.KeyCode = Keys.OemQuestion AndAlso Not e.Shift) Then
            If Text.Contains("/") Then
                _NonNumberEntered = True
            End If
        ElseIf e.KeyCode = Keys.Space Then
            If Text.Contains(" ") Then
                _NonNumberEntered = True
            End If
        Else
            ' Enter and Down move focus forward without wrapping past the last control, Up moves
            ' backward and wraps; SuppressKeyPress stops the key from reaching the text box.
            If e.KeyCode = Keys.Enter OrElse e.KeyCode = Keys.Down Then
                FindForm().SelectNextControl(Me, True, True, True, False)
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.Up Then
                FindForm().SelectNextControl(Me, False, True, True, True)
                e.SuppressKeyPress = True
            End If
            ' Every other key is blocked. Non-character keys such as the arrows raise no KeyPress,
            ' so the flag has no effect on them.
            _NonNumberEntered = True
        End If
        MyBase.OnKeyDown(e)
    End Sub

    Protected Overrides Sub OnKeyUp(e As KeyEventArgs)
        If e.KeyCode = Keys.Escape Then
            ' Escape discards the edit by redrawing the stored value and selects it all so the
            ' user can retype.
            ShowFormattedTextValue()
            _IsEditing = False
            SelectAll()
        End If
        MyBase.OnKeyUp(e)
    End Sub

    Protected Overrides Sub OnKeyPress(e As KeyPressEventArgs)
        If _NonNumberEntered Then
            ' Marking the press as handled keeps the character out of the text.
            e.Handled = True
        Else
            ' An accepted character marks the text as edited, so validation parses the text
            ' after the user has typed.
            _IsEditing = True
        End If
        MyBase.OnKeyPress(e)
    End Sub

    Protected Overrides Sub OnTextChanged(e As EventArgs)
        ' Any text change, including paste, marks the control as edited so OnValidating will parse
        ' it.
        _IsEditing = True
        MyBase.OnTextChanged(e)
    End Sub

    Protected Overrides Sub OnValidating(e As CancelEventArgs)
        If _IsEditing Then
            Dim ft, [in] As Double
            ' The text is split into feet and inches and combined into inches, e.g. 5 feet 6
            ' inches gives 5 × 12 + 6 = 66. Exceptions thrown by SetNewValue propagate out of
            ' validation.
            If Common.TryParse(Text, ft, [in], 0.0) Then
                SetNewValue(ft * 12 + [in], Action.Manual, False)
            Else
                MsgBox("Unregconized format.", vbExclamation + vbOKOnly, "Error")
                ' Cancelling validation keeps focus in the control until the text can be parsed or
                ' is reverted with Escape.
                e.Cancel = True
            End If
        End If
        MyBase.OnValidating(e)
    End Sub

    Protected Overrides Sub OnValidated(e As EventArgs)
        ' Validation succeeded, so the text no longer counts as an unparsed edit.
        _IsEditing = False
        MyBase.OnValidated(e)
    End Sub

#End Region

#Region "Private Variables"

    Private _Minimum As Double
    Private _AcceptsMinValue As Boolean
    Private _Maximum As Double
    Private _AcceptsMaxValue As Boolean
    Private _Value As Double
    Private _Precision As Int32
    ''' <summary>
    ''' Set in OnKeyDown and read in OnKeyPress to decide whether the character is dropped.
    ''' </summary>
    Private _NonNumberEntered As Boolean
    Private _Fraction As Boolean
    Private _HideZeroValue As Boolean
    ''' <summary>
    ''' True when the text may differ from the stored value; set by user input and cleared after
    ''' each formatted redraw or completed validation.
    ''' </summary>
    Private _IsEditing As Boolean
    ''' <summary>
    ''' Whether focus changes swap in ActiveBackColor; recomputed only when ActiveBackColor is
    ''' assigned.
    ''' </summary>
    Private _HighLight As Boolean
    Private _ActiveBackColor As Color
    ''' <summary>
    ''' The background color captured on enter and restored on leave.
    ''' </summary>
    Private _DeactiveBackColor As Color
    Private _OutOfRangeBehavior As OutOfRangeBehaviorType

#End Region

End Class
