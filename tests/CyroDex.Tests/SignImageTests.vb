''' <summary>
''' Tests for the signature-image page of the wizard. The first test presses Next until GroupBox5
''' shows, then checks that the stored 150 by 50 image is displayed and that Remove clears the
''' picture, hides the button and nulls the deductor row's path. The second blanks the stored image
''' through the data hook, and DisplayImageAtPanel then reports False.
''' </summary>
Public Class SignImageTests
    <Fact>
    Public Sub TheStoredSignatureShowsOnTheScannedSignaturePage()
        Dim Form16 = ShowControl()
        Do Until Form16.GroupBox5.Visible
            Form16.ButtonNext.PerformClick()
        Loop
        Assert.Equal(New Size(150, 50), Form16.PictureBox2.Image.Size)
        Assert.Equal("Showing From Database", Form16.txtSignImagePath.Text)
        Assert.True(Form16.btnRemoveImage.Visible)
        Form16.btnRemoveImage.PerformClick()
        Assert.Null(Form16.PictureBox2.Image)
        Assert.False(Form16.btnRemoveImage.Visible)
        ' Removal writes a database null into the row, not an empty string, so a comparison with
        ' "" would fail.
        Assert.Equal(DBNull.Value, Form16.Dallalin_Deductor.Rows(0)("SignImagePath"))
        Form16.ParentForm.Close()
    End Sub

    <Fact>
    Public Sub WithoutAStoredImageThePathStaysEmpty()
        Dim Form16 = ShowControl(Change:=Sub(Data) Data.Tables("Deductor").Rows(0)("SignImage") = DBNull.Value)
        ' Called directly rather than by paging, so its return value can be checked.
        Assert.False(Form16.DisplayImageAtPanel())
        Assert.Equal("", Form16.txtSignImagePath.Text)
        Assert.Null(Form16.PictureBox2.Image)
        Form16.ParentForm.Close()
    End Sub
End Class
