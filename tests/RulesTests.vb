''' <summary>The rules in Module1 that resolve and save rest on.</summary>
Public Class RulesTests
    <Fact>
    Public Sub ValidateIP_TakesFourByteParts()
        Assert.True(validateIP("192.168.0.255"))
        Assert.False(validateIP("1.2.3"))
        ' 256 is one past a byte, so each of the four parts must be 0 to 255.
        Assert.False(validateIP("1.2.3.256"))
        Assert.False(validateIP("1.2.x.4"))
        Assert.False(validateIP(""))
    End Sub

    <Fact>
    Public Sub DropChar_DropsTheLastCharacterOfTheTrimmedText()
        ' The text is trimmed first, so the comma is dropped rather than the trailing space.
        Assert.Equal("""a"",""b""", DropChar("  ""a"",""b"", "))
        Assert.Equal("", DropChar(""))
    End Sub
End Class
