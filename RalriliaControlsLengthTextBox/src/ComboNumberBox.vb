' A feet-and-inches entry control built from two inner number boxes, txtFtPart for feet and
' txtInPart for inches, that together hold one length measured in inches. An edit in either box
' reaches its ValueChanged handler, which adds both boxes into inch totals and raises this
' control's ValueChanged. If a subscriber changes NewValue, the handler splits that total back
' across the two boxes. m_SuspendFlag is shared by the handlers so that a box changed from code
' skips one pass of its handler. Inch overflow is carried into the feet box, and the layout
' setters reposition the boxes and labels.
Imports Ralrilia.Controls.LengthTextBox.Common
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.Windows.Forms.Design
Imports System.Windows.Forms
Imports System.Windows.Forms.Design.Behavior


<Designer(GetType(ComboNumberBox.MyCustomDesigner))> _
<System.ComponentModel.DefaultEvent("ValueChanged")> _
Public NotInheritable Class ComboNumberBox
    Inherits UserControl


#Region "Event Handler"
    ''' <summary>
    ''' Raised with totals in inches (feet times 12 plus inches); a subscriber may overwrite
    ''' NewValue, and the handlers then redistribute that total into the two boxes.
    ''' </summary>
    Public Event ValueChanged(ByVal sender As Object, ByVal e As ValueChangedEventArgs)
#End Region

#Region "Private Variables"
    ''' <summary>
    ''' Set just before code changes a box value; the next ValueChanged handler to run sees it,
    ''' clears it and exits, so programmatic changes are not raised again as edits.
    ''' </summary>
    Private m_SuspendFlag As Boolean
#End Region

#Region "Public Interface"

    <Description("Set the background color of the text boxes."), _
     DefaultValue(GetType(Color), "Window"), _
     Category("Appearance")> _
    Public Property TextBoxBackColor() As Color
        Get
            Return Me.txtFtPart.BackColor
        End Get
        Set(ByVal value As Color)
            Me.txtFtPart.BackColor = value
            Me.txtInPart.BackColor = value
        End Set
    End Property

    <Description("Set the foreground color of the text boxes."), _
     DefaultValue(GetType(Color), "ControlText"), _
     Category("Appearance")> _
    Public Property TextBoxForeColor() As Color
        Get
            Return Me.txtFtPart.ForeColor
        End Get
        Set(ByVal value As Color)
            Me.txtFtPart.ForeColor = value
            Me.txtInPart.ForeColor = value
        End Set
    End Property

    <Description("Set the background color of the textbox when it has focus."), _
     DefaultValue(GetType(Color), "Window"), _
     Category("Appearance")> _
    Public Property ActiveBackColor() As Color
        Get
            Return Me.txtFtPart.ActiveBackColor
        End Get
        Set(ByVal value As Color)
            Me.txtFtPart.ActiveBackColor = value
            Me.txtInPart.ActiveBackColor = value
        End Set
    End Property

    <Description("The size of the feet box in pixels."), _
     DefaultValue(GetType(System.Drawing.Size), "25,20"), _
     Category("Layout")> _
    Public Property FeetBoxSize() As System.Drawing.Size
        Get
            Return Me.txtFtPart.Size
        End Get
        Set(ByVal value As Drawing.Size)
            ' Only the width is applied, never below 25 pixels, and the height is ignored;
            ' ArrangeLayout then shifts the labels and the inches box to match.
            Me.txtFtPart.Width = Math.Max(25, value.Width)
            Me.ArrangeLayout()
        End Set
    End Property

    <Description("The size of the inches box in pixels."), _
     DefaultValue(GetType(System.Drawing.Size), "34,20"), _
     Category("Layout")> _
    Public Property InchesBoxSize() As System.Drawing.Size
        Get
            Return Me.txtInPart.Size
        End Get
        Set(ByVal value As Drawing.Size)
            Me.txtInPart.Width = Math.Max(34, value.Width)
            Me.ArrangeLayout()
        End Set
    End Property

    <Description("Indicates the number of decimal places to display in Inches box."), _
     DefaultValue(2), _
     Category("Data")> _
    Public Property DecimalPlaces() As Integer
        Get
            Return txtInPart.DecimalPlaces
        End Get
        Set(ByVal value As Integer)
            ' GetFormattedTextString also uses this as a power-of-two exponent, so 2 means
            ' quarter-inch fractions there.
            txtInPart.DecimalPlaces = value
        End Set
    End Property

    <Description("The value of the control in inches."), _
     DefaultValue(0.0), _
     Category("Data")> _
    Public Property Value() As Double
        Get
            ' Total length in inches, e.g. 3 in the feet box and 4.5 in the inches box give 40.5.
            Return txtFtPart.Value * 12 + txtInPart.Value
        End Get
        Set(ByVal value As Double)
            ' The feet box is zeroed and the full inch total handed to the inches box; splitting
            ' out whole feet is left to the inches box's range handling below.
            Me.txtFtPart.Value = 0
            Me.txtInPart.Value = value
        End Set
    End Property

    <Browsable(False)> _
    Public ReadOnly Property ftBoxValue() As Double
        Get
            Return txtFtPart.Value
        End Get
    End Property

    <Browsable(False)> _
    Public ReadOnly Property inBoxValue() As Double
        Get
            Return txtInPart.Value
        End Get
    End Property

#End Region

    Private Sub txtFtPart_ValueOutOfRange(ByVal sender As Object, ByVal e As OutOfRangeEventArgs) Handles txtFtPart.ValueOutOfRange

        ' Feet overflow is simply refused: the box keeps its current value.
        e.NewValue = e.CurrentValue
        e.Handled = True
    End Sub


    Private Sub txtInPart_ValueOutOfRange(ByVal sender As Object, ByVal e As OutOfRangeEventArgs) Handles txtInPart.ValueOutOfRange
        Dim ft, [in] As Double
        ' Splits the refused inches into whole feet and remaining inches at 10 decimals, e.g. 27
        ' becomes 2 ft and 3 in.
        Convert(e.NewValue, ft, [in], 10)

        ' The carry is accepted only while the feet box stays strictly below its Maximum;
        ' otherwise the inches entry is refused and the current value kept.
        If txtFtPart.Value + ft < txtFtPart.Maximum Then
            Me.m_SuspendFlag = True
            Me.txtFtPart.Value += ft
            e.NewValue = [in]
            e.Handled = True
        Else
            e.NewValue = e.CurrentValue
            e.Handled = True
        End If
    End Sub


    Private Sub txtFtPart_ValueChanged(ByVal sender As Object, ByVal e As ValueChangedEventArgs) Handles txtFtPart.ValueChanged
        If Me.m_SuspendFlag Then
            Me.m_SuspendFlag = False
            Exit Sub
        End If

        ' Captured before the fractional-feet split below can overwrite the inches box, so the old
        ' total uses the inches as they were.
        Dim oldInValue As Double = Me.txtInPart.Value
        'check if value contains decimal point, if so, move decimal part to in box.
        If e.NewValue - Fix(e.NewValue) Then
            Me.m_SuspendFlag = True
            Me.txtInPart.Value = (e.NewValue - Fix(e.NewValue)) * 12
            e.NewValue = Fix(e.NewValue)
            Me.m_SuspendFlag = False
        End If

        'NOTE: we only bubble this event up if it came from a feet box change. Otherwise, it is a readonly value
        'that is changed because other user has changed the control, and therefore we do no need to raise the event, only to update the 'shadow box's value 
        Dim newValueFT As Double = e.NewValue * 12 + Me.txtInPart.Value
        ' Both totals are in inches, e.g. feet changing from 2 to 3 with 4 in the inches box gives
        ' an old total of 28 and a new one of 40.
        Dim oldValueFT As Double = e.OldValue * 12 + oldInValue
        Dim CEA As New ValueChangedEventArgs(newValueFT, oldValueFT, e.Action)
        RaiseEvent ValueChanged(Me, CEA)

        ' A subscriber changed the total; it is split using the inches box's decimal places and
        ' written back, with the feet part going through e.NewValue.
        If CEA.NewValue <> newValueFT Then
            'time to change the control
            Dim ft, [in] As Double
            Convert(CEA.NewValue, ft, [in], Me.txtInPart.DecimalPlaces)
            Me.m_SuspendFlag = True
            e.NewValue = ft
            Me.txtInPart.Value = [in]
            Me.m_SuspendFlag = False
        End If
    End Sub

    Private Sub txtInPart_ValueChanged(ByVal sender As Object, ByVal e As ValueChangedEventArgs) Handles txtInPart.ValueChanged
        If Me.m_SuspendFlag Then
            Me.m_SuspendFlag = False
            Exit Sub
        End If

        'NOTE: we only bubble this event up if it came from a inches box change. Otherwise, it is a readonly value
        'that is changed because other user has changed the control, and therefore we do no need to raise the event, only to update the 'shadow box's value 
        Dim newValueFT As Double = Me.txtFtPart.Value * 12 + e.NewValue
        Dim oldValueFt As Double = Me.txtFtPart.Value * 12 + e.OldValue
        Dim CEA As New ValueChangedEventArgs(newValueFT, oldValueFt, e.Action)
        RaiseEvent ValueChanged(Me, CEA)

        ' Mirror of the feet handler: feet go straight to the feet box and the inches go back
        ' through e.NewValue.
        If CEA.NewValue <> newValueFT Then
            'time to change the control
            Dim ft, [in] As Double
            Convert(CEA.NewValue, ft, [in], Me.txtInPart.DecimalPlaces)
            Me.m_SuspendFlag = True
            Me.txtFtPart.Value = ft
            e.NewValue = [in]
            Me.m_SuspendFlag = False
        End If
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Public Function GetFormattedTextString() As String
        Dim inValue As Double = Value


        ' Zero is special-cased to the feet-and-inches form; GetFormattedValue alone would give
        ' just 0" for it.
        If inValue = 0 Then
            Return "0'-0"""
        Else
            ' DecimalPlaces is passed as the binary fraction precision, so with 2 a value of 40.25
            ' renders as 3'-4 1/4".
            Return GetFormattedValue(inValue, DecimalPlaces, True)
        End If

    End Function

    Protected Overrides Sub OnResize(ByVal e As System.EventArgs)
        ' Any resize is overridden: the width ends at the inches label and the height matches the
        ' feet box.
        Me.Width = lblInPart.Right
        Me.Height = txtFtPart.Height
        MyBase.OnResize(e)
    End Sub

    ''' <summary>
    ''' Assignments are ignored, so the font always comes from the base control.
    ''' </summary>
    Public Overrides Property Font() As System.Drawing.Font
        Get
            Return MyBase.Font
        End Get
        Set(ByVal value As System.Drawing.Font)
            'do nothing.
        End Set
    End Property

    Private Sub ArrangeLayout()
        ' Left to right: the feet box, the feet label right after it, the inches box 13 pixels
        ' past the label's left edge, then the inches label 2 pixels past the inches box.
        lblFtPart.Left = txtFtPart.Width
        txtInPart.Left = lblFtPart.Left + 13
        lblInPart.Left = txtInPart.Left + txtInPart.Width + 2
        Me.Width = lblInPart.Right
    End Sub

    ''' <summary>
    ''' Designer that exposes the inner feet box's text baseline as a snap line of the whole
    ''' control, so the form designer can align it with other text.
    ''' </summary>
    Friend NotInheritable Class MyCustomDesigner
        Inherits ControlDesigner

        Public Overrides ReadOnly Property SnapLines() As System.Collections.IList
            Get
                Dim lines As IList = MyBase.SnapLines
                Dim compositeControl As ComboNumberBox = TryCast(Control, ComboNumberBox)

                If compositeControl Is Nothing Then
                    Return lines
                End If

                ' A temporary designer for the inner feet box supplies its baseline; Using
                ' disposes it once the lines are read.
                Using designer As IDesigner = TypeDescriptor.CreateDesigner(compositeControl.txtFtPart, GetType(IDesigner))
                    If designer Is Nothing Then
                        Return lines
                    End If
                    designer.Initialize(compositeControl.txtFtPart)

                    Dim childControlDesigner As ControlDesigner = TryCast(designer, ControlDesigner)
                    If childControlDesigner Is Nothing Then
                        Return lines
                    End If

                    For Each childLine As SnapLine In childControlDesigner.SnapLines
                        If childLine.SnapLineType = SnapLineType.Baseline Then
                            ' The child's offset is relative to the feet box, so its Top is added;
                            ' only the first baseline is copied.
                            lines.Add(New SnapLine(SnapLineType.Baseline, childLine.Offset + compositeControl.txtFtPart.Top, childLine.Filter, childLine.Priority))
                            Exit For
                        End If
                    Next
                End Using
                Return lines
            End Get
        End Property


    End Class
End Class
