' Does the part of the exam program that hosts the library, and no more: sets modcon's globals,
' opens the question database and shows frmaccesspoint for one practice question.
' Arguments: the folder holding CCST-Security.mdb, question.txt and the answer pictures; the
' question id; optionally the flash card text.
Module Program
    Sub Main(ByVal args As String())
        gstrpath = args(0)
        gstrpath1 = args(0)
        CurrentQuestionId = CInt(args(1))
        gstrflashcard = If(args.Length > 2, args(2), "")
        gblnusercorans = True
        gblnuserres = False
        procto_accdatabase()
        Application.Run(New frmaccesspoint)
    End Sub
End Module
