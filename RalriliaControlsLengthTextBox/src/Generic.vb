' Event-argument types used by the length boxes, plus the feet-and-inches arithmetic that parses
' and formats lengths. TryParse turns typed text (plain numbers, fractions like 3/4, or forms like
' 3'-3 3/16") into a feet and inches pair, moving fractional feet into inches and carrying 12 or
' more inches into feet. The first Convert splits an inch total into whole feet and rounded
' inches. The second Convert builds on it to express the leftover inches as a reduced power-of-two
' fraction, which GetFormattedValue uses for display.
Imports System.Text
Imports Ralrilia.Controls.LengthTextBox.Common

''' <summary>
''' Lets a range handler replace NewValue and set Handled; CurrentValue is the value kept when the
''' new one is refused.
''' </summary>
Public NotInheritable Class OutOfRangeEventArgs
    Inherits EventArgs

#Region "Constructors"
    Public Sub New(ByVal NewValue As Double, ByVal CurrentValue As Double)
        _NewValue = NewValue
        _CurrentValue = CurrentValue
        _Handled = False
    End Sub
#End Region

#Region "Properties"
    Private _Handled As Boolean
    Private _NewValue As Double
    Private _CurrentValue As Double
#End Region

#Region "Public Properties"
    Public Property NewValue() As Double
        Get
            Return _NewValue
        End Get
        Set(ByVal value As Double)
            _NewValue = value
        End Set
    End Property

    Public ReadOnly Property CurrentValue() As Double
        Get
            Return _CurrentValue
        End Get
    End Property

    Public Property Handled() As Boolean
        Get
            Return _Handled
        End Get
        Set(ByVal value As Boolean)
            _Handled = value
        End Set
    End Property
#End Region


End Class

Public NotInheritable Class ContainsDecimalPointEventArgs
    Inherits EventArgs

#Region "Constructors"
    Public Sub New(ByVal Value As Double)
        Me.Value = Value
    End Sub
#End Region

#Region "Private Variables"
    Private _Value As Double
    Private _FirstPart As Double
    Private _DecimalPart As Double
#End Region

#Region "Public Properties"

    ''' <summary>
    ''' Setting Value recomputes both parts; Fix truncates toward zero, so -2.75 gives -2 and -0.75.
    ''' </summary>
    Public Property Value() As Double
        Get
            Return _Value
        End Get
        Set(ByVal value As Double)
            _Value = value
            _FirstPart = Fix(_Value)
            _DecimalPart = _Value - _FirstPart
        End Set
    End Property

    Public ReadOnly Property FirstPart() As Double
        Get
            Return _FirstPart
        End Get
    End Property

    Public ReadOnly Property DecimalPart() As Double
        Get
            Return _DecimalPart
        End Get
    End Property

#End Region


End Class

''' <summary>
''' NewValue is writable so subscribers can override the change; OldValue and Action are fixed at
''' construction.
''' </summary>
Public NotInheritable Class ValueChangedEventArgs
    Inherits EventArgs

#Region "Constructors"
    Public Sub New(ByVal NewValue As Double, ByVal OldValue As Double, ByVal Action As Action)
        _NewValue = NewValue
        _OldValue = OldValue
        _Action = Action
    End Sub
#End Region

#Region "Private Variables"
    Private _OldValue As Double
    Private _NewValue As Double
    Private _Action As Action
#End Region

#Region "Public Properties"

    Public Property NewValue() As Double
        Get
            Return _NewValue
        End Get
        Set(ByVal value As Double)
            _NewValue = value
        End Set
    End Property

    Public ReadOnly Property OldValue() As Double
        Get
            Return _OldValue
        End Get
    End Property

    Public ReadOnly Property Action() As Action
        Get
            Return _Action
        End Get
    End Property

#End Region

End Class


<HideModuleName()> _
Public Module Common

#Region "Public Methods"
    ''' <summary>
    ''' Returns True with both outputs zero for null or empty text, and False when the text matches
    ''' no accepted form or a denominator is zero; threshold decides whether a bare number counts as
    ''' feet or inches.
    ''' </summary>
    Public Function TryParse(ByVal StringValue As String, ByRef ft As Double, ByRef [in] As Double, Optional ByVal threshold As Double = 0) As Boolean
        ft = 0
        [in] = 0
        If String.IsNullOrEmpty(StringValue) Then Return True

        Dim NumericValue As Double
        'try with normal long form notation first, like -25.225, or 25 etc.
        If Double.TryParse(StringValue, NumericValue) Then
            ' With threshold 12, 8 becomes 8 ft but 14 or 8.0 become inches; the default of 0
            ' sends every non-negative number to inches and negatives without a point to feet.
            If NumericValue >= threshold OrElse StringValue.Contains(".") Then
                [in] = NumericValue
            Else
                ft = NumericValue
            End If
        Else
            ' Converting an empty regex group to Double throws, e.g. for "/4", and the Catch turns
            ' that into False.
            Try
                Dim signCorrection As Integer = 1
                StringValue = StringValue.Trim()
                ' The minus sign is stripped and applied to both parts only after the carry below,
                ' so the arithmetic runs on positive values.
                If StringValue.StartsWith("-") Then
                    signCorrection = -1
                    StringValue = StringValue.Substring(1)
                End If
                'first, try to match with fraction only form, like 3/4.
                Dim groups As RegularExpressions.Match = RegularExpressions.Regex.Match(StringValue, "^([0-9]*)/([0-9]*)""?$")
                If groups.Success Then
                    Dim numer As Double = groups.Groups(1).Value.Trim()
                    Dim denom As Double = groups.Groups(2).Value.Trim()
                    If denom = 0 Then
                        Return False
                    Else
                        ' e.g. 3/4 gives 0.75 in.
                        [in] = numer / denom
                    End If
                Else
                    'OK, if it did not work, it must be the long form notation. Like 3'-3 3/16" or 1.0'- 4 1/2" or 2' 3" or 5'-1/2", etc...
                    'all possibilities start with a distance in feet.
                    groups = RegularExpressions.Regex.Match(StringValue, "^(([0-9]*(\.[0-9]*)?)'[- ]*)?((([0-9]*)?((\.[0-9]*)|((?: |(?<![0-9]))([0-9]*)/([0-9]*)))?)""?)?$")
                    If groups.Success Then
                        Dim feetText As String = groups.Groups(2).Value.Trim()
                        Dim inchText As String = groups.Groups(5).Value.Trim()
                        If Not String.IsNullOrEmpty(feetText) Then
                            ft = CDbl(feetText)
                        End If
                        If Not String.IsNullOrEmpty(inchText) Then
                            'now we either have a df in form 3.23", or whole inches form, like 4 3/4".
                            If IsNumeric(inchText) Then
                                'we have just a decimal form for the inches
                                [in] = CDbl(inchText)
                            Else
                                'we have the whole inches form. Get whole inches and fraction values.
                                Dim wholeInchText As String = groups.Groups(6).Value.Trim()
                                ' e.g. 3'-3 3/16" yields whole 3, numerator 3 and denominator 16,
                                ' so in = 3.1875; the whole inches may be empty, as in 5'-1/2".
                                Dim numer As Double = groups.Groups(10).Value.Trim()
                                Dim denom As Double = groups.Groups(11).Value.Trim()
                                If denom = 0 Then
                                    Return False
                                Else
                                    [in] = CDbl(IIf(String.IsNullOrEmpty(wholeInchText), 0, wholeInchText)) + numer / denom
                                End If
                            End If
                        End If
                    Else
                        'value was not convertable to double, or the long form notation. ->>fail!
                        Return False
                    End If
                End If
                'now we have a the same results as if integer was entered normally.
                [in] += (ft - Fix(ft)) * 12 'in case user put decimal value in feet value box.
                ' Together with the line above, 1.5' becomes 1 ft and 6 in.
                ft = Fix(ft)
                'if [in] great than 12, convert it into ft and [in]....
                If [in] >= 12 Then
                    ' Carries whole feet out of a large inch count, e.g. 2'-15" becomes 3 ft 3 in.
                    Convert(ft * 12 + [in], ft, [in], 9)
                End If
                ' return negative if we passed it in.
                If signCorrection = -1 Then
                    ft *= -1
                    [in] *= -1
                End If
                Return True
            Catch ex As Exception
                Return False
            End Try
        End If

        ' Same normalization for the plain-number path, e.g. 14 with threshold 0 becomes 1 ft 2
        ' in.
        [in] += (ft - Fix(ft)) * 12 'in case user put decimal value in feet value box.
        ft = Fix(ft)
        'if [in] great than 12, convert it into ft and [in]....
        If [in] >= 12 Then
            Convert(ft * 12 + [in], ft, [in], 9)
        End If
        Return True
    End Function

    ''' <summary>
    ''' Whole feet come from truncation toward zero and inches are rounded to DecimalPlaces;
    ''' rounding that reaches 12 rolls into the next foot, e.g. 35.999 at 2 places gives 3 ft 0 in
    ''' rather than 2 ft 12 in. Negative totals give negative parts, e.g. -14 becomes -1 ft -2 in.
    ''' </summary>
    Public Sub Convert(ByVal Value As Double, ByRef ft As Double, ByRef [in] As Double, ByVal DecimalPlaces As Integer)
        ft = Fix(Value / 12)
        [in] = Math.Round(Value - ft * 12, DecimalPlaces)
        If [in] = 12 Then
            [in] = 0
            ft += 1
        End If

    End Sub

    ''' <summary>
    ''' Splits the inches into whole inches plus a numerator and a denominator of 2^Precision; with
    ''' no fractional part it leaves 0/1.
    ''' </summary>
    Public Sub Convert(ByVal Value As Double, ByRef ft As Double, ByRef [in] As Double, ByRef numerator As Integer, ByRef denominator As Integer, ByVal Precision As Integer)
        Convert(Value, ft, [in], 9)
        numerator = 0
        denominator = 1

        Dim temp As Double = [in] - Fix([in])

        If temp <> 0 Then
            [in] -= temp
            denominator = CInt(Math.Pow(2, Precision))
            ' e.g. 3.3 in at Precision 4: 0.3 × 16 rounds to 5, giving 3 5/16.
            numerator = CInt(Math.Round(temp * denominator, 0))
            ' A fraction that rounds up to a full inch, e.g. 0.99 at Precision 4, becomes the next
            ' whole inch and may roll into a foot.
            If numerator = denominator Then
                numerator = 0
                [in] += 1
                'take care of the top tier edge case and such...
                If [in] = 12 Then
                    [in] = 0
                    ft += 1
                End If
            ElseIf numerator > 0 Then
                'reduce fraction if possible....
                While numerator Mod 2 = 0
                    ' Halving while the numerator is even reduces 8/16 to 1/2.
                    numerator = numerator \ 2
                    denominator = denominator \ 2
                End While
            End If
        End If
    End Sub

    Public Function GetFormattedValue(ByVal Value As Double, ByVal Precision As Integer, ByVal Fraction As Boolean) As String
        If Fraction Then
            Dim ft, [in] As Double, numerator, denominator As Integer
            Convert(Value, ft, [in], numerator, denominator, Precision)
            ' Zero counts as False, so the feet part is left out when it is zero and the fraction
            ' when its numerator is zero: 40.25 at Precision 2 gives 3'-4 1/4", and 0.5 gives 0
            ' 1/2".
            If ft Then
                If numerator Then
                    Return String.Format("{0}'-{1} {2}/{3}""", ft, [in], numerator, denominator)
                End If
                Return String.Format("{0}'-{1}""", ft, [in])
            Else
                If numerator Then
                    Return String.Format("{0} {1}/{2}""", [in], numerator, denominator)
                End If
                Return String.Format("{0}""", [in])
            End If
        Else
            Dim ft, [in] As Double
            ' Without fractions Precision means decimal places, so 40.25 gives 3'-4.25".
            Convert(Value, ft, [in], Precision)
            If ft Then Return String.Format("{0}'-{1}""", ft, [in])
            Return String.Format("{0}""", [in])
        End If
    End Function
#End Region


End Module
