''' <summary>
''' Checks that setting ReadPower clamps to MinReadPower and MaxReadPower on either side, and keeps
''' a value between them unchanged.
''' </summary>
Public Class TagReaderTests

    <Fact>
    Public Sub ReadPower_IsClampedToTheReadersRange()
        Dim reader As New TagReader()
        reader.ReadPower = reader.MaxReadPower + 10
        Assert.Equal(reader.MaxReadPower, reader.ReadPower)
        reader.ReadPower = reader.MinReadPower - 10
        Assert.Equal(reader.MinReadPower, reader.ReadPower)
        Dim middle As Double = (reader.MinReadPower + reader.MaxReadPower) / 2
        reader.ReadPower = middle
        Assert.Equal(middle, reader.ReadPower)
    End Sub

End Class
