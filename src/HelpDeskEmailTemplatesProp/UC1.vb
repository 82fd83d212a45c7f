' A property page control that edits the settings of a help desk email feature: tab name, button
' text, default recipients, whether an empty recipient list is allowed, and the path of an XML
' file of subjects. The constructor loads localized strings. The Load event fills the controls
' from saved settings. Edits mark the page dirty and tell the host, and Apply writes every value
' back under one settings section. SetHost should be called before the page loads, because
' loading, dirty notices and hot help all skip the host when it is Nothing.
Imports SperryInterfaceEngine
Imports SperryShared
Imports SperryShared.CYSUtil
Imports Microsoft.Office.Interop

Partial Public Class UC1
    Implements IModulePropAPI

    'local variable(s) to hold property value(s)
    Private Const m_section As String = "HelpDeskEmailTemplates"
    Private Const m_friendlyName As String = "Help Desk Email Templates"

    ''' <summary>
    ''' Late-bound, so OnStatusChange, SetHotHelp and OutlookApplication are resolved only at run
    ''' time; every use first checks that it is not Nothing.
    ''' </summary>
    Private m_host As Object ' could be SpHost or Excel or some borwser

    ''' <summary>
    ''' Set by SetDirty and cleared by Apply and at the end of loading; Dirty exposes it to the
    ''' host.
    ''' </summary>
    Private m_isDirty As Boolean
    ''' <summary>
    ''' True only while the Load handler fills the controls, so the change events those fills raise
    ''' do not mark the page dirty.
    ''' </summary>
    Private m_initializing As Boolean
    ''' <summary>
    ''' Holds the name of the control whose help was last shown, so repeated moves over it do not
    ''' resend help; it is cleared by an empty name or by the ResetHelpText message.
    ''' </summary>
    Private m_lastHotHelp As String
    Private m_errorState As String
    Private m_helpTexts As Collection
    ''' <summary>
    ''' Looked up by number for the address book captions and for the not-configured warning.
    ''' </summary>
    Private m_langStrings As Collection 'localized versions of language-dependent strings

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ' Loading the strings here, before Load fires, makes them available to the address book
        ' button and to the Enabled setter.
        UserControl_Initialize()
    End Sub

    ''' <summary>
    ''' During initialization this skips the flag and the host notice, but it still refreshes the
    ''' error state, which clears any shown hot help.
    ''' </summary>
    Private Sub SetDirty()
        On Error GoTo modErr
        If Not m_initializing Then
            m_isDirty = True
            If Not m_host Is Nothing Then
                m_host.OnStatusChange()
            End If
        End If
        RefreshErrorState()
        Exit Sub
modErr:
        YSUtil_MsgBox("Error occurred.  Reason: " & Err.Description, , "HelpDeskEmailTemplates.SetDirty")
    End Sub

    Private Sub chkAllowEmptyEmail_CheckStateChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAllowEmptyEmail.CheckStateChanged
        SetDirty()
    End Sub

    Private Sub txtButtonText_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtButtonText.TextChanged
        SetDirty()
    End Sub

    Private Sub txtEmailTo_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtEmailTo.TextChanged
        SetDirty()
    End Sub

    Private Sub txtTabName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtTabName.TextChanged
        SetDirty()
    End Sub

    Private Sub lstAvailableSubjects_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        SetDirty()
    End Sub

    ''' <summary>
    ''' Opens an address book through a COM object created by ProgID and adds the chosen recipients
    ''' to the list. For example, Text "A" with Tag "a1" plus a pick named "B" at address "b1" gives
    ''' Text "A; B" and Tag "a1; b1".
    ''' </summary>
    Private Sub cmdTo_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdTo.Click
        Dim i As Integer
        Dim newlyListed As String
        Dim newlyListedAddresses As String
        Dim Recipient As Global.Redemption.SafeRecipient
        Dim newRecipients As Global.Redemption.SafeRecipients
        Dim thisOLMapiUtils As Global.Redemption.MAPIUtils


        newlyListed = ""
        newlyListedAddresses = ""
        thisOLMapiUtils = CreateObject("SSOutlook.SSMAPIUtils")
        With thisOLMapiUtils
            newRecipients = .AddressBook(, YSUtil_GetHelpForControl(m_langStrings, 9), , , 1, YSUtil_GetHelpForControl(m_langStrings, 10))
        End With

        If Not newRecipients Is Nothing Then
            ' Picks are appended to what is already listed, not swapped in. Text holds the shown
            ' names and Tag holds the matching addresses, both split by "; "; Tag's addresses are
            ' dropped once Text has been cleared.
            If newRecipients.Count > 0 Then
                newlyListed = txtEmailTo.Text
                If newlyListed <> "" Then newlyListedAddresses = CStr(txtEmailTo.Tag)
            End If

            ' The recipient collection is 1-based. A separator is added only when something is
            ' already listed, so the list never starts with "; ".
            For i = 1 To newRecipients.Count
                Recipient = newRecipients.Item(i)
                If newlyListed <> "" Then
                    newlyListed = newlyListed & "; "
                    newlyListedAddresses = newlyListedAddresses & "; "
                End If
                ' A recipient with no display name shows its address, so Text and Tag still hold
                ' the same number of entries.
                If Recipient.Name <> "" Then
                    newlyListed = newlyListed & Recipient.Name
                    newlyListedAddresses = newlyListedAddresses & Recipient.Address
                Else
                    newlyListed = newlyListed & Recipient.Address
                    newlyListedAddresses = newlyListedAddresses & Recipient.Address
                End If
                Recipient = Nothing
            Next i

            ' When nothing is picked, Text and Tag stay unchanged, yet SetDirty below still runs
            ' whenever a collection came back.
            If newRecipients.Count > 0 Then
                txtEmailTo.Text = newlyListed
                txtEmailTo.Tag = newlyListedAddresses
            End If

            newRecipients = Nothing
            SetDirty()
        End If

        ' Cleanup runs whether or not any recipients were returned.
        thisOLMapiUtils.Cleanup()
        thisOLMapiUtils = Nothing

    End Sub

    Private Sub UserControl_Initialize()

        YSUtil_LoadLanguageStrings(m_langStrings, m_section)

    End Sub


    ''' <summary>
    ''' The flag is raised before any control is filled and lowered only after the error state is
    ''' refreshed. Dirty is then reset, so a freshly loaded page reports no changes.
    ''' </summary>
    Private Sub UserControl_Show() Handles MyBase.Load
        ' Set local variables from registry
        m_initializing = True
        SetControlsWithLocalStrings()
        LoadHelpText()
        LoadValues()
        RefreshErrorState()
        m_initializing = False
        m_isDirty = False
    End Sub


    ''' <summary>
    ''' Releases the help collection and the host, and calls Cleanup on a newly created instance of
    ''' the same COM object that the address book uses.
    ''' </summary>
    Private Sub UserControl_Terminate()
        ' No local variables are set in this property page to registry
        On Error GoTo modErr

        m_helpTexts = Nothing


        Dim thisOLMapiUtils As Global.Redemption.MAPIUtils
        thisOLMapiUtils = CreateObject("SSOutlook.SSMAPIUtils")
        thisOLMapiUtils.Cleanup()
        thisOLMapiUtils = Nothing

        m_host = Nothing

        Exit Sub
modErr:
        YSUtil_MsgBox("Error occurred.  Reason: " & Err.Description, , "HelpDeskEmailTemplates.Terminate")
    End Sub

    Private Sub SetControlsWithLocalStrings()
    End Sub

    Public Sub SetHost(ByRef theHost As Object) Implements IModulePropAPI.SetHost
        m_host = theHost
    End Sub

    Public ReadOnly Property Dirty() As Boolean Implements IModulePropAPI.Dirty
        Get
            Dirty = m_isDirty
        End Get
    End Property

    ''' <summary>
    ''' Each child control is switched through late binding. On enabling, the check reads the saved
    ''' settings rather than the text box, so an unsaved recipient list still counts as missing.
    ''' </summary>
    Public WriteOnly Property Enabled() As Boolean Implements IModulePropAPI.Enabled
        Set(ByVal Value As Boolean)
            Dim element As Object
            For Each element In Me.Controls

                element.Enabled = Value
            Next element
            ' VB's And does not short-circuit, so SendPropMessage runs even when disabling; only
            ' the warning depends on Value.
            If Value And SendPropMessage("ModuleConfiguredCorrectly") = "no" Then
                MsgBox(YSUtil_GetHelpForControl(m_langStrings, 11) & m_friendlyName & YSUtil_GetHelpForControl(m_langStrings, 12) & vbCrLf & YSUtil_GetHelpForControl(m_langStrings, 13), , YSUtil_GetHelpForControl(m_langStrings, 14))
            End If
        End Set
    End Property

    ''' <summary>
    ''' Recipient text, addresses and the XML path are trimmed before saving, while the tab and
    ''' button names are saved as typed. The check state is stored as its number, and LoadValues
    ''' reads it back with CInt.
    ''' </summary>
    Public Sub Apply() Implements IModulePropAPI.Apply
        Call SaveSetting(YSUtil_GetAppTitle, m_section, "TabName", txtTabName.Text)
        Call SaveSetting(YSUtil_GetAppTitle, m_section, "ButtonName", txtButtonText.Text)
        Call SaveSetting(YSUtil_GetAppTitle, m_section, "EmailTo", Trim(txtEmailTo.Text))
        Call SaveSetting(YSUtil_GetAppTitle, m_section, "EmailToRecips", Trim(CStr(txtEmailTo.Tag)))
        Call SaveSetting(YSUtil_GetAppTitle, m_section, "AllowEmptyEmail", CStr(chkAllowEmptyEmail.CheckState))
        Call SaveSetting(YSUtil_GetAppTitle, m_section, "SubjectsXMLFile", Trim(txtSubjectsXML.Text))

        m_isDirty = False

    End Sub

    ''' <summary>
    ''' Any error jumps to modErr, so controls after the failing step keep whatever they held
    ''' before.
    ''' </summary>
    Public Sub LoadValues()
        On Error GoTo modErr
        Dim line As Integer
        Dim defaultToList As String
        line = 2
        defaultToList = GetSetting(YSUtil_GetAppTitle, m_section, "EmailTo", "Not Found")
        line = 4
        ' On first use, empty recipient settings are written, so both keys exist from then on.
        If defaultToList = "Not Found" Then
            Call SaveSetting(YSUtil_GetAppTitle, m_section, "EmailTo", "")
            Call SaveSetting(YSUtil_GetAppTitle, m_section, "EmailToRecips", "")
        End If
        line = 6
        txtEmailTo.Text = GetSetting(YSUtil_GetAppTitle, m_section, "EmailTo", "")
        line = 8
        txtEmailTo.Tag = GetSetting(YSUtil_GetAppTitle, m_section, "EmailToRecips", "")

        line = 10
        ' The default "1" leaves the box checked when nothing has been saved.
        chkAllowEmptyEmail.CheckState = CInt(GetSetting(YSUtil_GetAppTitle, m_section, "AllowEmptyEmail", "1"))

        line = 12
        txtTabName.Text = GetSetting(YSUtil_GetAppTitle, m_section, "TabName", "Help Desk")
        ' The Outlook check runs only when a host is set. When the host's Outlook version string
        ' begins with "12", the tab name box is disabled.
        If Not m_host Is Nothing Then
            Dim OLapp As Outlook.Application
            Dim verNum As String
            OLapp = m_host.OutlookApplication()
            verNum = OLapp.Version
            If verNum.Substring(0, 2) = "12" Then
                txtTabName.Enabled = False
            End If
            OLapp = Nothing
        End If

        line = 28
        txtButtonText.Text = GetSetting(YSUtil_GetAppTitle, m_section, "ButtonName", "Create Ticket")

        line = 32
        Dim DefaultSubjectsFile As String
        ' The default path appends the file name directly to the returned folder, with no
        ' separator added.
        DefaultSubjectsFile = YSUtil_GetAppDataFolder() & "HelpDeskEmailSubjects.xml"
        txtSubjectsXML.Text = GetSetting(YSUtil_GetAppTitle, m_section, "SubjectsXMLFile", DefaultSubjectsFile)

        Exit Sub
modErr:
        YSUtil_MsgBox("Error occurred.  Reason: " & Err.Description, , "HelpDeskEmailTemplates.LoadValues")
    End Sub

    ''' <summary>
    ''' Every message returns "ok" except ModuleConfiguredCorrectly, which returns "no" when the
    ''' saved recipient text is blank after trimming. Unrecognized messages are ignored.
    ''' </summary>
    Public Function SendPropMessage(ByRef theMessage As String, Optional ByRef theData As String = "") As String Implements IModulePropAPI.SendPropMessage
        SendPropMessage = "ok"

        If theMessage = "ResetHelpText" Then
            m_lastHotHelp = ""
        ElseIf theMessage = "ModuleConfiguredCorrectly" Then
            Dim emailTo As String
            emailTo = GetSetting(YSUtil_GetAppTitle, m_section, "EmailTo", "")
            If Trim(emailTo) = "" Then
                SendPropMessage = "no"
            End If
        End If

    End Function


    ''' <summary>
    ''' Clears the error text, then passes an empty control name so the host's hot help is blanked.
    ''' </summary>
    Private Sub RefreshErrorState()
        m_errorState = ""
        HandleMouseMove("")
    End Sub


    ''' <summary>
    ''' An empty name always clears the help. Any other name sends help only when it differs from
    ''' the last one shown. Help comes from m_helpTexts, which LoadHelpText leaves empty.
    ''' </summary>
    Private Sub HandleMouseMove(ByRef theControlName As String)
        Dim hotHelpText As String
        hotHelpText = ""

        If Not m_host Is Nothing Then
            If theControlName = "" Then
                m_lastHotHelp = ""
                m_host.SetHotHelp(hotHelpText, m_errorState)
            Else
                If m_lastHotHelp <> theControlName Then
                    m_lastHotHelp = theControlName
                    hotHelpText = YSUtil_GetHelpForControl(m_helpTexts, theControlName)
                    m_host.SetHotHelp(hotHelpText, m_errorState)
                End If
            End If
        End If

    End Sub

    Private Sub LoadHelpText()
        m_helpTexts = New Collection

    End Sub


    ''' <summary>
    ''' The dialog accepts only an existing .xml file and starts in the app data folder. Cancelling
    ''' leaves the path and the dirty state unchanged.
    ''' </summary>
    Private Sub cmdChooseXMLFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdChooseXMLFile.Click
        Dim chooserRes As System.Windows.Forms.DialogResult

        On Error GoTo modErr

        OpenFileDialog1.Multiselect = False
        OpenFileDialog1.InitialDirectory = YSUtil_GetAppDataFolder()
        OpenFileDialog1.FileName = "HelpDeskEmailSubjects.xml"

        OpenFileDialog1.Title = "Choose the XML file holding the subject choices:"
        OpenFileDialog1.Filter = "Xml Files (*.xml)|*.xml"
        OpenFileDialog1.CheckFileExists = True
        chooserRes = OpenFileDialog1.ShowDialog
        If chooserRes = System.Windows.Forms.DialogResult.OK Then
            txtSubjectsXML.Text = OpenFileDialog1.FileName
            SetDirty()
        End If

        Exit Sub
modErr:
        YSUtil_MsgBox("Error occurred.  Reason: " & Err.Description, MsgBoxResult.Ok, "HelpDeskEmailTemplates.cmdChooseXMLFile")

    End Sub
End Class
