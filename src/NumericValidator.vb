''' <summary>
''' Holds a number range for each registered text box. Registering a box shows its value; IsValid
''' tells whether the box's text is a number of its type within its range.
''' </summary>
Public NotInheritable Class NumericValidator

    Private ReadOnly _ranges As New Dictionary(Of TextBox, NumberRange)

    ''' <summary>
    ''' The value is shown with the given number of decimals. The two flags say whether min and max
    ''' themselves lie within the range. A box is registered once until RemoveControl forgets it.
    ''' </summary>
    Public Sub AddDoubleControl(ByVal textBox As TextBox, ByVal value As Double, ByVal min As Double, ByVal max As Double, ByVal decimals As Integer, ByVal minInclusive As Boolean, ByVal maxInclusive As Boolean)
        _ranges.Add(textBox, New NumberRange(False, min, max, minInclusive, maxInclusive))
        textBox.Text = value.ToString("F" & decimals)
    End Sub

    Public Sub AddIntegerControl(ByVal textBox As TextBox, ByVal value As Integer, ByVal min As Integer, ByVal max As Integer, ByVal minInclusive As Boolean, ByVal maxInclusive As Boolean)
        _ranges.Add(textBox, New NumberRange(True, min, max, minInclusive, maxInclusive))
        textBox.Text = value.ToString()
    End Sub

    ''' <summary>
    ''' False for a box that is not registered, for text that does not parse as the box's type, and
    ''' for a number outside its range.
    ''' </summary>
    Public Function IsValid(ByVal textBox As TextBox) As Boolean
        Dim range As NumberRange = Nothing
        If Not _ranges.TryGetValue(textBox, range) Then
            Return False
        End If
        Dim number As Double
        If range.IsInteger Then
            Dim whole As Integer
            If Not Integer.TryParse(textBox.Text, whole) Then
                Return False
            End If
            number = whole
        ElseIf Not Double.TryParse(textBox.Text, number) Then
            Return False
        End If
        Return range.Contains(number)
    End Function

    Public Sub RemoveControl(ByVal textBox As TextBox)
        _ranges.Remove(textBox)
    End Sub

    Private NotInheritable Class NumberRange

        Public ReadOnly IsInteger As Boolean
        Private ReadOnly _min As Double
        Private ReadOnly _max As Double
        Private ReadOnly _minInclusive As Boolean
        Private ReadOnly _maxInclusive As Boolean

        Public Sub New(ByVal isInteger As Boolean, ByVal min As Double, ByVal max As Double, ByVal minInclusive As Boolean, ByVal maxInclusive As Boolean)
            Me.IsInteger = isInteger
            _min = min
            _max = max
            _minInclusive = minInclusive
            _maxInclusive = maxInclusive
        End Sub

        Public Function Contains(ByVal number As Double) As Boolean
            Dim aboveMin As Boolean = number > _min OrElse (_minInclusive AndAlso number = _min)
            Dim belowMax As Boolean = number < _max OrElse (_maxInclusive AndAlso number = _max)
            Return aboveMin AndAlso belowMax
        End Function

    End Class

End Class
