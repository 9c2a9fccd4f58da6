''' <summary>
''' Tests the show answer button. It writes a 40×30 PNG named corans.png into gstrpath1, clicks the
''' button and checks that the opened frmrevcorans displays an image of that size. Closing that form
''' must set blnrevcoransopen back to False.
''' </summary>
Public Class ShowAnswerTests
    <Fact>
    Public Sub ShowAnswerShowsTheQuestionsPictureAndAUsersCloseClearsTheFlag()
        NewQuestion(1, "accwireless", "ssidname")
        Using picture As New Bitmap(40, 30)
            picture.Save(Path.Combine(gstrpath1, "corans.png"), Imaging.ImageFormat.Png)
        End Using
        Using frm As frmaccesspoint = OpenAccessPoint()
            frm.butshowans.PerformClick()
            Assert.True(blnrevcoransopen)
            Dim corans As frmrevcorans = OpenForm(Of frmrevcorans)()
            Assert.Equal(New Size(40, 30), corans.piccorans.Image.Size)
            corans.butclose.PerformClick()
            Assert.False(blnrevcoransopen)
        End Using
    End Sub
End Class
