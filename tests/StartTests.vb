''' <summary>
''' Checks that an unknown user's session is refused with a message, while admin's starts and loads
''' its flags.
''' </summary>
Public Class StartTests
    Inherits SessionTest

    <Fact>
    Public Sub UnknownUserIsRefused()
        Assert.False(NewSession("nobody"))
        Assert.Contains("is not known", LastMessage())
        ' NewSession removes the previous data file and makes a fresh one, so this session starts
        ' clean.
        Assert.True(NewSession("admin"))
        Assert.Equal("Yes", f_report)
        Assert.Equal("My Office", Pridatro_POS_Client)
    End Sub

End Class
