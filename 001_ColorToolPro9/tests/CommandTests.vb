''' <summary>The command as the host creates it.</summary>
Public Class CommandTests

    <Fact>
    Public Sub IsEnabledOnlyAfterOnCreateWithAnArcMapApplicationAndHasItsBitmap()
        Dim command As New ColorTool9
        Assert.False(command.Enabled)
        ' A plain object is not an application, so the command stays disabled. Only the built
        ' ArcMap application enables it.
        command.OnCreate(New Object)
        Assert.False(command.Enabled)
        command.OnCreate(ArcMap.Program.Build())
        Assert.True(command.Enabled)
        Assert.NotEqual(0, command.Bitmap)
    End Sub

End Class
