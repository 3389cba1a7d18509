''' <summary>
''' Shows the default MianForm so that Load starts the card and Timer1, then sets positions on axes
''' 1, 2 and 4 and checks that a tick copies them into the labels, mode 0 into the command column
''' and mode 1 into the actual column.
''' </summary>
Public Class MianFormTests
    <Fact>
    Public Sub LoadStartsTheCardAndEachTickShowsTheAxes()
        Dim form As MianForm = Demo.My.MyProject.Forms.MianForm
        form.Show()
        Try
            Assert.True(form.Timer1.Enabled)
            CtrlCard.Setup_Pos(1, 120, 0)
            CtrlCard.Setup_Pos(2, -45, 1)
            CtrlCard.Setup_Pos(4, 300, 0)
            Dim deadline As Date = Now.AddSeconds(5)
            ' Timer ticks run only while messages are pumped; once LogPosX reads "120", at least
            ' one tick has run after the positions were set.
            Do While form.LogPosX.Text <> "120" AndAlso Now < deadline
                Application.DoEvents()
                Threading.Thread.Sleep(10)
            Loop
            Assert.Equal({"120", "0", "0", "300"}, {form.LogPosX.Text, form.LogPosY.Text, form.LogPosZ.Text, form.LogPosA.Text})
            Assert.Equal({"0", "-45", "0", "0"}, {form.ActPosX.Text, form.ActPosY.Text, form.ActPosZ.Text, form.ActPosA.Text})
            Assert.Equal({"0", "0", "0", "0"}, {form.RunSpeedX.Text, form.RunSpeedY.Text, form.RunSpeedZ.Text, form.RunSpeedA.Text})
        Finally
            form.Close()
        End Try
    End Sub
End Class
