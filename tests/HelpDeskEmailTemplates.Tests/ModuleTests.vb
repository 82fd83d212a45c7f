Imports System.IO
Imports HelpDeskEmailTemplates
Imports SperryEngine

''' <summary>The module as the engine stand-in starts and drives it.</summary>
Public Class ModuleTests
    Inherits JobTest

    <Fact>
    Public Sub StartupSavesTheAddInIdAndAnswersTheEngine()
        ' Constructing the Engine creates the module by its ProgId and calls YSStartup, so startup
        ' has already run before the asserts. The test expects the same key in TheModule.Key and
        ' in the section's AddInId setting.
        Dim engine As New Engine()

        Assert.Equal("46", engine.TheModule.Key)
        Assert.Equal("46", GetSetting(Title, Section, "AddInId"))
        Assert.Equal("HelpDeskEmailTemplates", engine.TheModule.RegistryName)
    End Sub

    <Fact>
    Public Sub ExplorerOpenCopiesTheSubjectsOnlyWhenMissingAndAddsTheNamedButton()
        ' JobTest's constructor deletes the subjects copy, so this first open must copy the
        ' HelpDeskEmailSubjects.xml beside the test run into the app-data folder, unchanged.
        OpenExplorer(New Engine())
        Assert.Equal(File.ReadAllText("HelpDeskEmailSubjects.xml"), File.ReadAllText(SubjectsCopy))

        ' A copy with different content proves that the second open leaves an existing copy alone.
        Dim kept As String = "<AvailableSubjectsList><Subject>Kept</Subject></AvailableSubjectsList>"
        File.WriteAllText(SubjectsCopy, kept)
        ' The ButtonName setting becomes the caption handed to YSAddButtonExplorer. ButtonOn's
        ' Single fails if no button, or more than one, carries it.
        SaveSetting(Title, Section, "ButtonName", "Ask for help")
        Dim explorer As Form = OpenExplorer(New Engine())
        Assert.Equal(kept, File.ReadAllText(SubjectsCopy))
        Assert.NotNull(ButtonOn(explorer, "Ask for help"))
    End Sub

    <Fact>
    Public Sub ExplorerOpenReportsASubjectsFileThatDoesNotParse()
        File.WriteAllText(SubjectsCopy, "<AvailableSubjectsList><Subject>")
        ' Arm the answers before the open: the message boxes are modal and block OpenExplorer
        ' until they are closed.
        Dim titles As List(Of String) = TitlesOfNext(2)

        OpenExplorer(New Engine())

        ' Two boxes are expected, in this order: one titled with the module's friendly name, then
        ' one titled with the failing function's name.
        Assert.Equal({"Help Desk Email Templates", "HelpDeskEmailTemplates.EnsureDefaultSettings"}, titles)
    End Sub

    <Fact>
    Public Sub CreateTicketDisplaysAMailToEmailToWithTheChosenSubject()
        SaveSetting(Title, Section, "EmailTo", "helpdesk@example.org")
        Dim explorer As Form = OpenExplorer(New Engine())
        Dim okAfterCategory As Boolean
        ' This runs during the Create Ticket click, while the subject chooser is modal. It fills
        ' Subject, Subtype and Category in turn.
        Answer(Sub(dialog)
                   Choose(dialog, "cboSubject", "Software")
                   Choose(dialog, "cboSubtype", "Email")
                   Dim ok As Button = CType(dialog.Controls("cmdOK"), Button)
                   Dim okBeforeCategory As Boolean = ok.Enabled
                   Choose(dialog, "cboCategory", "Can't send")
                   ' True only if OK was off before the category choice and on after it.
                   okAfterCategory = ok.Enabled And Not okBeforeCategory
                   ok.PerformClick()
               End Sub)

        ' The trailing Environment.NewLine in the expected text comes from the Console.WriteLine
        ' in MailItem.Display.
        Dim mail As String = MailsDisplayedBy(Sub() ButtonOn(explorer, "Create Ticket").PerformClick())

        Assert.True(okAfterCategory)
        ' Display writes the To and Subject lines and then Body, so the body is the subtype and
        ' category lines followed by an empty line.
        Assert.Equal("To: helpdesk@example.org" & vbCrLf & "Subject: Software" & vbCrLf & "Subtype: Email" & vbCrLf & "Category: Can't send" & vbCrLf & vbCrLf & Environment.NewLine, mail)
    End Sub

    <Fact>
    Public Sub CreateTicketCancelledDisplaysNoMail()
        ' Cancelling the chooser must stop before any mail is displayed, so nothing reaches
        ' standard output.
        Dim explorer As Form = OpenExplorer(New Engine())
        Answer(Sub(dialog)
                   Choose(dialog, "cboSubject", "Password reset")
                   CType(dialog.Controls("cmdCancel"), Button).PerformClick()
               End Sub)

        Assert.Equal("", MailsDisplayedBy(Sub() ButtonOn(explorer, "Create Ticket").PerformClick()))
    End Sub

    <Fact>
    Public Sub OkWaitsForASubtypeWhereTheChosenSubjectHasSubtypes()
        Dim explorer As Form = OpenExplorer(New Engine())
        Dim okStates As New List(Of Boolean)
        Answer(Sub(dialog)
                   Dim ok As Button = CType(dialog.Controls("cmdOK"), Button)
                   Choose(dialog, "cboSubject", "Password reset")
                   okStates.Add(ok.Enabled)
                   Choose(dialog, "cboSubject", "Software")
                   okStates.Add(ok.Enabled)
                   Choose(dialog, "cboSubtype", Nothing)
                   ' Or joins the two states, so a single false proves that OK and cboCategory
                   ' both stayed disabled.
                   okStates.Add(ok.Enabled Or dialog.Controls("cboCategory").Enabled)
                   CType(dialog.Controls("cmdCancel"), Button).PerformClick()
               End Sub)

        ButtonOn(explorer, "Create Ticket").PerformClick()

        ' A subject with no subtypes enables OK at once. A subject with subtypes disables it.
        ' Closing the subtype list without a row leaves it disabled.
        Assert.Equal({True, False, False}, okStates)
    End Sub

    <Fact>
    Public Sub SubjectListsFollowTheFileOrderOfTheSubjectsFileSetting()
        Dim file As String = Path.GetTempFileName()
        ' The file is flat: the expected lists put each Subtype under the nearest Subject before
        ' it, and each Category under the nearest Subtype. The CDATA[ ] wrapper is expected to be
        ' stripped from the name.
        IO.File.WriteAllText(file, "<AvailableSubjectsList><Subject>A</Subject><Subtype>S1</Subtype><Category>C1</Category>" &
                             "<Category>C2</Category><Subtype>S2</Subtype><Category>C3</Category>" &
                             "<Subject>CDATA[B?]</Subject><Subtype>T1</Subtype></AvailableSubjectsList>")
        SaveSetting(Title, Section, "SubjectsXMLFile", file)
        Dim types As New CHelpDeskTypes

        Assert.True(types.InitializeXML())
        ' The file is gone before the lists are read, so they must come from what InitializeXML
        ' already loaded.
        IO.File.Delete(file)
        Assert.Equal({"A", "B?"}, types.GetSubjects().Cast(Of String))
        Assert.Equal({"S1", "S2"}, types.GetSubtypes("A").Cast(Of String))
        Assert.Equal({"T1"}, types.GetSubtypes("B?").Cast(Of String))
        Assert.Equal({"C1", "C2"}, types.GetCategories("A", "S1").Cast(Of String))
        ' An unknown subject gives an empty collection, not an error.
        Assert.Empty(types.GetSubtypes("Z"))
    End Sub

    <Fact>
    Public Sub MessagesFromOtherModulesAreAnsweredNoError()
        Assert.Equal("noerror", New Engine().TheModule.YSSendMessage("anything"))
    End Sub

    <Fact>
    Public Sub ClosingTheExplorerShutsTheModuleDownAndLogsTheStop()
        ' Close raises FormClosed. Engine's handler for it calls YSExplorerClose and then
        ' YSShutdown, so the stop message should be the last line of the log.
        OpenExplorer(New Engine()).Close()

        Dim last As String = File.ReadAllLines(SperryShared.CYSUtil.YSUtil_GetAppDataFolder() & Title & ".log").Last()
        ' CLog writes the timestamp, section, function and message separated by tabs, so EndsWith
        ' skips only the timestamp.
        Assert.EndsWith(Section & vbTab & "Shutdown" & vbTab & "HelpDeskEmailTemplates is stopping", last)
    End Sub

End Class
