''' <summary>
''' Drives NumericValidator on real TextBox controls: a double range with inclusive bounds, an
''' integer range with exclusive bounds, and a box registered again after RemoveControl.
''' </summary>
Public Class NumericValidatorTests

    <Fact>
    Public Sub AddDoubleControl_ShowsTheValueAndTakesOnlyNumbersInItsRange()
        Using box As New TextBox()
            Dim validator As New NumericValidator()
            validator.AddDoubleControl(box, 21, 5, 27, 1, True, True)
            ' The expected text is built with the current culture's F1 format, as the validator
            ' builds it, so the check holds whatever the decimal separator is.
            Assert.Equal((21.0).ToString("F1"), box.Text)
            Assert.True(validator.IsValid(box))
            ' 27 equals the inclusive maximum, so Contains accepts it through the equality branch.
            ' 27.5, just above it, fails.
            box.Text = (27.0).ToString()
            Assert.True(validator.IsValid(box))
            box.Text = (27.5).ToString()
            Assert.False(validator.IsValid(box))
            box.Text = "twenty"
            Assert.False(validator.IsValid(box))
        End Using
    End Sub

    <Fact>
    Public Sub AddIntegerControl_WithExclusiveBounds_RejectsTheBoundsAndFractions()
        Using box As New TextBox()
            Dim validator As New NumericValidator()
            validator.AddIntegerControl(box, 15, 1, 60, False, False)
            Assert.Equal("15", box.Text)
            Assert.True(validator.IsValid(box))
            box.Text = "1"
            Assert.False(validator.IsValid(box))
            box.Text = "60"
            Assert.False(validator.IsValid(box))
            ' Integer.TryParse rejects 2.5, so the fraction fails before any range check, even
            ' though it lies between 1 and 60.
            box.Text = (2.5).ToString()
            Assert.False(validator.IsValid(box))
        End Using
    End Sub

    <Fact>
    Public Sub RemoveControl_LetsTheBoxBeRegisteredAgainWithANewRange()
        Using box As New TextBox()
            Dim validator As New NumericValidator()
            validator.AddDoubleControl(box, 10, 0, 20, 0, True, True)
            validator.RemoveControl(box)
            ' Once removed, the box has no range, so IsValid is false even though its text still
            ' reads 10.
            Assert.False(validator.IsValid(box))
            ' Dictionary.Add would throw for a box that is still registered, so this second add
            ' works only because RemoveControl forgot the box.
            validator.AddDoubleControl(box, 25, 20, 30, 0, True, True)
            Assert.True(validator.IsValid(box))
            ' The new range is 20 to 30, so the old value of 10 now falls below its minimum.
            box.Text = "10"
            Assert.False(validator.IsValid(box))
        End Using
    End Sub

End Class
