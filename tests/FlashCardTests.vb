''' <summary>
''' Opens the flash card from the access point form's button and checks the page files it writes
''' into the question folder, then opens a plain card directly to check its text and its close
''' button. ClickFlashCard is the shared click step, run after NewQuestion has made a fresh folder
''' for each page test.
''' </summary>
Public Class FlashCardTests
    ''' <summary>Clicks Flash Card; an exception in the flash card's Load fails the test.</summary>
    Private Shared Sub ClickFlashCard()
        gstrflashcard = "Card"
        Dim thrown As Exception = Nothing
        ' Exceptions raised while the click runs are routed to Application.ThreadException, so
        ' they are captured here and asserted once the form is disposed.
        Dim record As Threading.ThreadExceptionEventHandler = Sub(sender, e) thrown = e.Exception
        AddHandler Application.ThreadException, record
        Using frm As frmaccesspoint = OpenAccessPoint()
            frm.butflashcard.PerformClick()
        End Using
        RemoveHandler Application.ThreadException, record
        Assert.Null(thrown)
        Assert.True(blnflashcardopen)
    End Sub

    ' The page is shown in a WebBrowser, which has no engine under Mono: these test what runs
    ' before it, the page file that the flash card writes.
    <Theory>
    <InlineData("The SSID names the network.")>
    <InlineData(Nothing)>
    Public Sub FlashCardPutsTheExplanationIntoTheQuestionPage(ByVal expln As String)
        NewQuestion(1, "accwireless", "ssidname")
        ' Nothing is stored as DBNull, giving the question a null explanation.
        Exec("insert into Questions values (1, ?)", If(expln, DBNull.Value))
        ClickFlashCard()
        Dim template As String = File.ReadAllText(Path.Combine(gstrpath1, "question.txt"))
        ' Without the marker, Replace would change nothing, and an untouched page would pass.
        Assert.Contains("<expln></expln>", template)
        ' With Nothing, String.Replace removes the marker, so the expected page is the template
        ' minus "<expln></expln>".
        Assert.Equal(template.Replace("<expln></expln>", expln), File.ReadAllText(Path.Combine(gstrpath1, "testexpln.html")))
    End Sub

    <Fact>
    Public Sub FlashCardShowsThePageSavedForTheQuestion()
        NewQuestion(1, "accwireless", "ssidname")
        Exec("insert into Questions values (1, 'Not this one.')")
        Exec("insert into tblhtmlfilepath (Qid, expln) values (1, '<html><body>Saved <span>highlight</span></body></html>')")
        ClickFlashCard()
        Assert.Equal("<html><body>Saved <span>highlight</span></body></html>", File.ReadAllText(Path.Combine(gstrpath1, "tempexpln.html")))
        ' The saved page wins, so the Questions text never reaches testexpln.html.
        Assert.DoesNotContain("Not this one.", File.ReadAllText(Path.Combine(gstrpath1, "testexpln.html")))
    End Sub

    <Fact>
    Public Sub PlainFlashCardShowsTheCardTextAndItsCloseClearsTheFlag()
        gstrflashcard = "Card text"
        ' It is set beforehand so that the last assert shows the close button cleared it.
        blnflashcardopen = True
        Dim card As New frmflashcard
        card.Show()
        Assert.Equal("Card text", card.txtexpln.Text)
        card.butclose.PerformClick()
        Assert.True(card.IsDisposed)
        Assert.False(blnflashcardopen)
    End Sub
End Class
