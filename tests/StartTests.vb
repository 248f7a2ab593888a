''' <summary>
''' Checks through the shared program fixture that the first start opens Form1 and that the
''' fixture's four first-run values are the defaults.
''' </summary>
<Collection("Program")>
Public Class StartTests
    Private ReadOnly p As ProgramFixture

    Public Sub New(ByVal p As ProgramFixture)
        Me.p = p
    End Sub

    <Fact>
    Public Sub FirstRunShowsForm1WithTheDefaults()
        Assert.IsType(Of Form1)(ProgramFixture.MainForm())
        Assert.Equal(New Object() {"*.tmp;", "*.c;*.h;*.sce;*.hi;*.ho;", True, True}, p.FirstRun)
    End Sub
End Class
