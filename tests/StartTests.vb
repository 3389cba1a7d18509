Public Class StartTests
    ' The program as it starts: My.MyApplication's own OnCreateMainForm picks the main window,
    ' which this test closes once it is shown.
    Private Class Program
        Inherits Demo.My.MyApplication
        Public Shown As Boolean
        Public Window As Form
        Protected Overrides Sub OnCreateMainForm()
            MyBase.OnCreateMainForm()
            Window = MainForm
            AddHandler MainForm.Shown, Sub()
                                           Shown = True
                                           MainForm.Close()
                                       End Sub
        End Sub
    End Class

    <Fact>
    Public Sub MainFormIsMianFormAndClosingItEndsTheProgram()
        Dim app As New Program()
        app.Run(New String() {})
        Assert.IsType(Of MianForm)(app.Window)
        Assert.True(app.Shown)
        Assert.True(app.Window.IsDisposed)
    End Sub
End Class
