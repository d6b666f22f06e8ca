Imports WeltaRex

''' <summary>J19: clsTools' code formatting and file helpers.</summary>
Public Class ToolsTests

    <Fact>
    Public Sub NexusFormatCode_PadsNumbersLeftAndTrimsText()
        Dim t As New clsTools()
        Assert.Equal("   12", t.NexusFormatCode("12", 5))
        Assert.Equal("AB", t.NexusFormatCode(" AB ", 5))
        Assert.Equal("", t.NexusFormatCode(Nothing, 3))
    End Sub

End Class
