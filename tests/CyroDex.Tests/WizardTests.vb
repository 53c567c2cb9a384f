Public Class WizardTests
    <Fact>
    Public Sub OpensOnTheFirstPageWithTheVersion()
        Dim Form16 = ShowControl()
        Assert.True(Form16.GroupBox1.Visible)
        Assert.False(Form16.GroupBox6.Visible)
        Assert.False(Form16.ButtonBack.Enabled)
        Assert.Equal("Version: 1.0.0.0", Form16.lblVersion.Text)
        Assert.Empty(Messages)
        Form16.ParentForm.Close()
    End Sub
End Class
