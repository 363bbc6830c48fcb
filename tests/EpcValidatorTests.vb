''' <summary>
''' Checks EpcValidator against one mixed-case hexadecimal string that must pass and four that must
''' fail: null, empty, an inner space and a non-hex letter.
''' </summary>
Public Class EpcValidatorTests

    <Fact>
    Public Sub IsValid_TakesOnlyNonEmptyHexadecimalText()
        Assert.True(EpcValidator.IsValid("E2003412ab01"))
        Assert.False(EpcValidator.IsValid(Nothing))
        Assert.False(EpcValidator.IsValid(""))
        Assert.False(EpcValidator.IsValid("E200 3412"))
        Assert.False(EpcValidator.IsValid("E20G"))
    End Sub

End Class
