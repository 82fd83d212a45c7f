Imports SperryEngine

''' <summary>The property page as the engine stand-in's options dialog hosts it.</summary>
Public Class PageTests
    Inherits JobTest

    ''' <summary>
    ''' xUnit builds a new class instance for each test, so each test gets its own engine, shared by
    ''' every dialog the test opens.
    ''' </summary>
    Private ReadOnly m_engine As New Engine()

    ''' <summary>
    ''' Show keeps the dialog modeless, so the test goes on and can use its controls. Answer only
    ''' picks modal forms, so it never answers this dialog.
    ''' </summary>
    Private Function OpenOptions() As OptionsDialog
        Dim dialog As New OptionsDialog(m_engine)
        dialog.Show()
        Return dialog
    End Function

    ''' <summary>
    ''' The search is recursive because the page's text boxes sit inside the page control and the
    ''' buttons sit on the dialog's bar. Single fails on a missing or repeated name.
    ''' </summary>
    Private Shared Function Find(ByVal dialog As OptionsDialog, ByVal name As String) As Control
        Return dialog.Controls.Find(name, True).Single()
    End Function

    <Fact>
    Public Sub LoadingCreatesEmptyRecipientsOnFirstUseThenShowsTheSavedValues()
        ' Loading with no settings is expected to save EmailTo and EmailToRecips as empty strings.
        ' The "missing" default tells a saved empty value apart from an absent one.
        Assert.True(Find(OpenOptions(), "txtTabName").Enabled)
        Assert.Equal("", GetSetting(Title, Section, "EmailTo", "missing"))
        Assert.Equal("", GetSetting(Title, Section, "EmailToRecips", "missing"))

        SaveSetting(Title, Section, "EmailTo", "Ann")
        SaveSetting(Title, Section, "ButtonName", "Ask for help")
        SaveSetting(Title, Section, "SubjectsXMLFile", "/srv/subjects.xml")
        m_engine.olApp.Version = "12.0.0.6680"
        Dim dialog As OptionsDialog = OpenOptions()

        Assert.Equal("Ann", Find(dialog, "txtEmailTo").Text)
        Assert.Equal("Ask for help", Find(dialog, "txtButtonText").Text)
        Assert.Equal("/srv/subjects.xml", Find(dialog, "txtSubjectsXML").Text)
        Assert.False(Find(dialog, "txtTabName").Enabled)
        ' Filling the controls from the settings must not count as an edit.
        Assert.False(dialog.Page.Dirty)
    End Sub

    <Fact>
    Public Sub AnEditMakesThePageDirtyAndEnablesTheHostsApply()
        Dim dialog As OptionsDialog = OpenOptions()
        ' Apply starts disabled. Only OnStatusChange, called by the page through its host, turns
        ' it on.
        Assert.False(Find(dialog, "cmdApply").Enabled)

        Find(dialog, "txtTabName").Text = "Desk"

        Assert.True(dialog.Page.Dirty)
        Assert.True(Find(dialog, "cmdApply").Enabled)
    End Sub

    <Fact>
    Public Sub ChosenRecipientsAreAppendedAndCancelChangesNothing()
        SaveSetting(Title, Section, "EmailTo", "Ann")
        SaveSetting(Title, Section, "EmailToRecips", "ann@example.org")
        Dim dialog As OptionsDialog = OpenOptions()
        Dim emailTo As Control = Find(dialog, "txtEmailTo")
        Dim choose As Button = CType(Find(dialog, "cmdTo"), Button)
        Dim titles As New List(Of String)
        ' Closing the address book without OK makes AddressBook return Nothing, and the test
        ' expects the text, Tag and Dirty to stay as they were.
        Answer(Sub(book) book.Close())
        choose.PerformClick()
        Assert.Equal("Ann", emailTo.Text)
        Assert.False(dialog.Page.Dirty)

        Answer(Sub(book)
                   titles.Add(book.Text)
                   ' The address book splits on ";" and takes the part before "<" as the name. An
                   ' entry without a name shows its address as its text.
                   book.Controls("txtTo").Text = "Bob <bob@example.org>; carol@example.org"
                   book.AcceptButton.PerformClick()
               End Sub)
        choose.PerformClick()

        Assert.Equal({"Choose the help desk recipients"}, titles)
        ' New recipients are appended after the saved ones, joined by "; ": names go into Text and
        ' addresses into Tag, with Tag seeded from EmailToRecips.
        Assert.Equal("Ann; Bob; carol@example.org", emailTo.Text)
        Assert.Equal("ann@example.org; bob@example.org; carol@example.org", emailTo.Tag)
        Assert.True(dialog.Page.Dirty)

        ' Emptying only Text is enough: afterwards both Text and Tag hold just the new recipient,
        ' with no leading separator.
        emailTo.Text = ""
        Answer(Sub(book)
                   book.Controls("txtTo").Text = "Dan <dan@example.org>"
                   book.AcceptButton.PerformClick()
               End Sub)
        choose.PerformClick()
        Assert.Equal("Dan", emailTo.Text)
        Assert.Equal("dan@example.org", emailTo.Tag)
    End Sub

    <Fact>
    Public Sub ApplySavesTheSettingsTrimmingRecipientsAndFileAndClearsDirty()
        Dim dialog As OptionsDialog = OpenOptions()
        ' The spaces show what Apply trims. EmailTo, its recipients (the Tag) and the file path
        ' are trimmed, while TabName and ButtonName are saved as typed.
        Find(dialog, "txtTabName").Text = " Desk "
        Find(dialog, "txtButtonText").Text = " Ask "
        Find(dialog, "txtEmailTo").Text = " Bob "
        Find(dialog, "txtEmailTo").Tag = " bob@example.org "
        Find(dialog, "txtSubjectsXML").Text = " /srv/subjects.xml "
        CType(Find(dialog, "chkAllowEmptyEmail"), CheckBox).Checked = False

        CType(Find(dialog, "cmdApply"), Button).PerformClick()

        Assert.Equal(" Desk ", GetSetting(Title, Section, "TabName"))
        Assert.Equal(" Ask ", GetSetting(Title, Section, "ButtonName"))
        Assert.Equal("Bob", GetSetting(Title, Section, "EmailTo"))
        Assert.Equal("bob@example.org", GetSetting(Title, Section, "EmailToRecips"))
        Assert.Equal("0", GetSetting(Title, Section, "AllowEmptyEmail"))
        Assert.Equal("/srv/subjects.xml", GetSetting(Title, Section, "SubjectsXMLFile"))
        Assert.False(dialog.Page.Dirty)
        ' The host's Apply calls Page.Apply and then OnStatusChange, so the Apply button turns
        ' itself off once Dirty clears.
        Assert.False(Find(dialog, "cmdApply").Enabled)
    End Sub

    <Fact>
    Public Sub DisablingDisablesTheControlsAndEnablingWarnsOnlyWithoutASavedEmailTo()
        Dim dialog As OptionsDialog = OpenOptions()
        Dim enabled As CheckBox = CType(Find(dialog, "chkEnabled"), CheckBox)

        ' chkEnabled's handler sets Page.Enabled, which is expected to disable the page's
        ' controls.
        enabled.Checked = False
        Assert.False(Find(dialog, "txtEmailTo").Enabled)
        ' Arm before re-enabling, since the warning is modal. With no EmailTo saved, one box is
        ' expected. The second round saves EmailTo first and expects none.
        Dim warnings As List(Of String) = TitlesOfNext(1)
        enabled.Checked = True
        Assert.Equal({"Module not configured"}, warnings)
        Assert.True(Find(dialog, "txtEmailTo").Enabled)

        SaveSetting(Title, Section, "EmailTo", "Bob")
        enabled.Checked = False
        warnings = TitlesOfNext(1)
        enabled.Checked = True
        Assert.Empty(warnings)
    End Sub

    <Fact>
    Public Sub PropMessagesResetHelpAndTellWhetherEmailToIsSaved()
        Dim page As SperryInterfaceEngine.IModulePropAPI = OpenOptions().Page

        ' ModuleConfiguredCorrectly is judged on the saved EmailTo setting, read at each call, not
        ' on the page's text box. It answers "no" until that setting exists.
        Assert.Equal("ok", page.SendPropMessage("ResetHelpText"))
        Assert.Equal("no", page.SendPropMessage("ModuleConfiguredCorrectly"))
        SaveSetting(Title, Section, "EmailTo", "Bob")
        Assert.Equal("ok", page.SendPropMessage("ModuleConfiguredCorrectly"))
    End Sub

    <Fact>
    Public Sub ClosingTheDialogDisposesThePageWithoutError()
        Dim dialog As OptionsDialog = OpenOptions()
        ' Catches any box raised while the page is disposed; the list must stay empty.
        Dim titles As List(Of String) = TitlesOfNext(1)

        dialog.Close()

        ' OptionsDialog's FormClosed handler disposes the page control.
        Assert.True(CType(dialog.Page, Control).IsDisposed)
        Assert.Empty(titles)
    End Sub

    <Fact>
    Public Sub TheEmailToAppliedOnThePageAddressesTheNextTicket()
        Dim dialog As OptionsDialog = OpenOptions()
        Find(dialog, "txtEmailTo").Text = "helpdesk@example.org"
        ' OK applies and then closes the dialog, so the next ticket from the same engine reads the
        ' saved EmailTo.
        CType(Find(dialog, "cmdOK"), Button).PerformClick()
        Dim explorer As Form = OpenExplorer(m_engine)
        Answer(Sub(choice)
                   Choose(choice, "cboSubject", "Password reset")
                   ' OK is pressed right after the subject because this subject has no subtypes.
                   CType(choice.Controls("cmdOK"), Button).PerformClick()
               End Sub)

        Dim mail As String = MailsDisplayedBy(Sub() ButtonOn(explorer, "Create Ticket").PerformClick())

        ' StartsWith because the body is not checked here.
        Assert.StartsWith("To: helpdesk@example.org" & vbCrLf & "Subject: Password reset", mail)
    End Sub

End Class
