' Acts as a module loaded by a host engine through IModuleAPI: the engine calls the YS* methods,
' and the class reports its id, registry section and name. On startup it keeps the engine
' reference and records its id in the registry. Each time an Outlook explorer window opens, it
' reloads the subject list from an XML file in the app-data folder and asks the engine to add one
' button. Clicking that button opens a form to choose a subject, subtype and category, then builds
' and shows a new mail addressed to the EmailTo registry value. YSStartup must run first, because
' logging, the button and the mail code all go through m_engine.
Option Strict Off
Option Explicit On

Imports SperryInterfaceEngine
Imports SperryShared
Imports System.Xml

<System.Runtime.InteropServices.ProgIdAttribute("CHelpDeskEmailTemplates_NET.CHelpDeskEmailTemplates")> _
Public Class CHelpDeskEmailTemplates
    Implements IModuleAPI

    ''' <summary>
    ''' Key returns this Integer as a String through implicit conversion under Option Strict Off, so
    ''' the host sees "46".
    ''' </summary>
    Private Const m_addInId As Integer = 46 'to store in registry file
    'CHANGE THE BELOW STRING WHEN MOVING FROM TEST TO PRODUCTION
    '"HelpDeskEmailTemplates" for PRODUCTION
    '"HelpDeskEmailTemplatesTEST" for TEST
    Private Const m_section As String = "HelpDeskEmailTemplates" 'saves the add-ins settings (including position) in this section of the registry
    Private Const m_friendlyName As String = "Help Desk Email Templates"
    Private Const m_btnIdExplorerCreateTicket As Integer = 1
    Private m_engine As IEngineAPI

    ''' <summary>
    ''' Rebuilt from scratch on each EnsureDefaultSettings call, holding subject texts in document
    ''' order.
    ''' </summary>
    Private m_availableSubjects As Collection
    Private Sub Class_Terminate()
        m_engine = Nothing
    End Sub

    Private ReadOnly Property IModuleAPI_Key() As String Implements SperryInterfaceEngine.IModuleAPI.Key
        Get
            IModuleAPI_Key = m_addInId
        End Get
    End Property
    Private ReadOnly Property IModuleAPI_RegistryName() As String Implements SperryInterfaceEngine.IModuleAPI.RegistryName
        Get
            IModuleAPI_RegistryName = m_section
        End Get
    End Property
    Private ReadOnly Property IModuleAPI_FriendlyName() As String Implements SperryInterfaceEngine.IModuleAPI.FriendlyName
        Get
            IModuleAPI_FriendlyName = m_friendlyName
        End Get
    End Property
    Private ReadOnly Property IModuleAPI_User() As String Implements SperryInterfaceEngine.IModuleAPI.User
        Get
            ' Read from the registry under the app title and this section; empty when the value
            ' was never saved.
            IModuleAPI_User = GetSetting(CYSUtil.YSUtil_GetAppTitle, m_section, "UserName", "")
        End Get
    End Property
    Private ReadOnly Property IModuleAPI_Version() As String Implements SperryInterfaceEngine.IModuleAPI.Version
        Get
            IModuleAPI_Version = My.Application.Info.Version.ToString()
        End Get
    End Property
    Private Function IModuleAPI_YSStartup(ByRef Engine As Object) As Integer Implements SperryInterfaceEngine.IModuleAPI.YSStartup

        'code
        On Error GoTo modErr
        ' Only the first engine passed in is kept; later startup calls reuse it.
        If m_engine Is Nothing Then
            m_engine = CType(Engine, IEngineAPI)
        End If

        'create a key in the registry that tells the Startup program (and maybe others) that the add-in is running
        SaveSetting(CYSUtil.YSUtil_GetAppTitle, m_section, "AddInId", m_addInId)

        ' The error path leaves the Integer result at its default, so it also returns 0; failures
        ' show up only in the message box.
        IModuleAPI_YSStartup = 0
        Exit Function
modErr:
        CYSUtil.YSUtil_MsgBox("Error occurred.  Reason: " & Err.Description, , "HelpDeskEmailTemplates.Startup")
        Err.Clear()
    End Function
    Private Function IModuleAPI_YSShutdown() As Integer Implements SperryInterfaceEngine.IModuleAPI.YSShutdown

        'clean up so Outlook can shut down gracefully

        ' cleanup
        On Error GoTo modErr
        Dim u As Redemption.MAPIUtils
        ' Late-bound COM creation by ProgID; Cleanup is called before the log entry so the mail
        ' helpers are released during shutdown.
        u = CreateObject("SSOutlook.SSMAPIUtils")
        u.Cleanup()
        u = Nothing

        Dim log As New CLog
        log.SaveMessage(m_section, "Shutdown", "HelpDeskEmailTemplates is stopping")
        log = Nothing


        ' If an earlier step fails, the jump to modErr skips this line and the engine reference is
        ' kept.
        m_engine = Nothing
        Exit Function
modErr:
        CYSUtil.YSUtil_MsgBox("Error ocurred during shutdown.  Reason: " & Err.Description, , "HelpDeskEmailTemplates.YSShutdown")
        Exit Function
    End Function

    Private Sub EnsureDefaultSettings()
        On Error GoTo modErr
        'this sub ensures that the XML has been set up enough in XML that I can start parsing it
        Dim line As Integer = 2
        Dim childText As String
        Dim child As XmlNode
        Dim subjectToAdd As String


        ' On first run, the default XML shipped beside the program is copied into the app-data
        ' folder, and that copy is read from then on.
        If My.Computer.FileSystem.FileExists(CYSUtil.YSUtil_GetAppDataFolder & "HelpDeskEmailSubjects.xml") = False Then
            WriteToLog("EnsureDefaultSettings", "Did not find the file; copying it...")
            FileSystem.FileCopy(My.Application.Info.DirectoryPath & "\HelpDeskEmailSubjects.xml", _
                                CYSUtil.YSUtil_GetAppDataFolder & "HelpDeskEmailSubjects.xml")
        End If

        m_availableSubjects = New Collection

        Dim location As String
        location = CYSUtil.YSUtil_GetAppDataFolder & "HelpDeskEmailSubjects.xml"


        WriteToLog("EnsureDefaultSettings", "Loading " & location)
        Dim xdoc As New XmlDocument
        ' With no resolver, external DTDs and entities in the file are not fetched.
        xdoc.XmlResolver = Nothing
        line = 4
        xdoc.Load(location)
        line = 6
        ' Only the first AvailableSubjectsList element is read; if none exists the collection
        ' stays empty and no error is raised.
        Dim found As XmlNodeList = xdoc.GetElementsByTagName("AvailableSubjectsList")
        If found.Count > 0 Then
            Dim element As XmlNode = found(0)
            ' Walks direct children only; Subtype, Category, comment and whitespace nodes are
            ' skipped by the LocalName test.
            child = element.FirstChild

            Do Until child Is Nothing
                line = 8
                childText = child.InnerText
                If child.LocalName = "Subject" Then

                    'if it starts with CDATA or cdata, strip it off
                    If childText.StartsWith("CDATA") Or childText.StartsWith("cdata") Then
                        subjectToAdd = childText.Remove(0, 6)
                        subjectToAdd = subjectToAdd.Remove(Len(subjectToAdd) - 1, 1)
                    Else
                        subjectToAdd = childText

                    End If


                    m_availableSubjects.Add(subjectToAdd)


                End If

                child = child.NextSibling
            Loop

        End If
        Exit Sub

modErr:
        ' Only a failure inside xdoc.Load leaves line at 4, so malformed XML gets this extra
        ' prompt before the general message.
        If line = 4 Then
            MsgBox("Error occurred parsing XML file.  Please correct it and restart Outlook.", , m_friendlyName)

        End If
        CYSUtil.YSUtil_MsgBox("Error occurred at line " & line & ".  Reason:" & Err.Description, , "HelpDeskEmailTemplates.EnsureDefaultSettings")
        Err.Clear()
    End Sub


    Private Function IModuleAPI_YSSendMessage(ByRef theMessage As String) As String Implements SperryInterfaceEngine.IModuleAPI.YSSendMessage

        'ACTION: This module uses this function to receive commands.  It is called from other modules
        'if this module sends messages

        On Error GoTo modErr

        ' The incoming message is ignored and the reply is always "noerror".
        IModuleAPI_YSSendMessage = "noerror"
        Exit Function
modErr:
        'always put in
        CYSUtil.YSUtil_MsgBox("Error occurred.  Reason: " & Err.Description, , "HelpDeskEmailTemplates.SendMessage")
    End Function
    ''' <summary>
    ''' Runs for every explorer window, so edits to the XML file take effect in the next window
    ''' opened.
    ''' </summary>
    Private Function IModuleAPI_YSExplorerOpen(ByVal explorer As Microsoft.Office.Interop.Outlook.Explorer) As Integer Implements SperryInterfaceEngine.IModuleAPI.YSExplorerOpen

        'to add the buttons to every Outlook application window

        EnsureDefaultSettings()

        ' The caption can be overridden through the ButtonName registry value and defaults to
        ' "Create Ticket".
        Dim btnName As String = GetSetting(CYSUtil.YSUtil_GetAppTitle, m_section, "ButtonName", "Create Ticket")
        ' The engine sends clicks back to YSButtonAction, which does not check the button id.
        m_engine.YSAddButtonExplorer(Me, m_btnIdExplorerCreateTicket, 0, m_friendlyName, False, explorer, m_section, btnName)


    End Function
    ''' <summary>
    ''' These window and inspector handlers do nothing and return 0.
    ''' </summary>
    Private Function IModuleAPI_YSExplorerClose(ByVal explorer As Microsoft.Office.Interop.Outlook.Explorer) As Integer Implements SperryInterfaceEngine.IModuleAPI.YSExplorerClose


    End Function
    Private Function IModuleAPI_YSExplorerActivate(ByVal explorer As Microsoft.Office.Interop.Outlook.Explorer) As Integer Implements SperryInterfaceEngine.IModuleAPI.YSExplorerActivate


    End Function

    Private Function IModuleAPI_YSExplorerDeactivate(ByVal explorer As Microsoft.Office.Interop.Outlook.Explorer) As Integer Implements SperryInterfaceEngine.IModuleAPI.YSExplorerDeactivate


    End Function

    Private Function YSInspectorDeactivate(ByVal inspector As Microsoft.Office.Interop.Outlook.Inspector) As Integer
    End Function

    Private Function IModuleAPI_YSInspectorOpen(ByVal inspector As Microsoft.Office.Interop.Outlook.Inspector) As Integer Implements SperryInterfaceEngine.IModuleAPI.YSInspectorOpen


    End Function

    Private Function IModuleAPI_YSInspectorClose(ByVal inspector As Microsoft.Office.Interop.Outlook.Inspector) As Integer Implements SperryInterfaceEngine.IModuleAPI.YSInspectorClose


    End Function

    Private Function IModuleAPI_YSInspectorActivate(ByVal inspector As Microsoft.Office.Interop.Outlook.Inspector) As Integer Implements SperryInterfaceEngine.IModuleAPI.YSInspectorActivate


    End Function


    Private Function IModuleAPI_YSInspectorDeactivate(ByVal inspector As Microsoft.Office.Interop.Outlook.Inspector) As Integer Implements SperryInterfaceEngine.IModuleAPI.YSInspectorDeactivate


    End Function
    Private Function IModuleAPI_YSButtonAction(ByRef buttonId As Integer, ByRef CancelDefault As Boolean) As Integer Implements SperryInterfaceEngine.IModuleAPI.YSButtonAction
        'ACTION: if Sperry calls this module with a buttonid, then it was clicked by the user.  In this sub the developer places the code for what you want to have happen
        'when the user clicks the button.  The button can be on the main menu or on the Outlook Explorer and/or Inspector windows

        On Error GoTo modErr
        Dim chooseSubjectForm As New frmChooseSubject
        Dim theSubject As String = ""
        Dim theType As String = ""
        Dim theCategory As String = ""

        ' theType and theCategory are read after this call, so ShowIt is expected to fill them. An
        ' empty subject means the user made no choice, and no mail is created.
        theSubject = chooseSubjectForm.ShowIt(theType, theCategory)
        chooseSubjectForm = Nothing

        Dim emailTo As String
        If theSubject <> "" Then
            'boilerplate code to create a new message in Outlook

            Dim itm As Microsoft.Office.Interop.Outlook.MailItem
            itm = m_engine.olApp.CreateItem(Microsoft.Office.Interop.Outlook.OlItemType.olMailItem)
            ' The recipient comes from the EmailTo registry value, which defaults to empty.
            emailTo = GetSetting(CYSUtil.YSUtil_GetAppTitle, m_section, "EmailTo", "")
            itm.Recipients.Add(emailTo)
            itm.Subject = theSubject
            ' Example: type "Hardware" with category "Laptop" gives "Subtype: Hardware", CRLF,
            ' "Category: Laptop", then two CRLFs. A category given without a type is dropped, and
            ' with no type the body stays empty.
            If theType <> "" Then
                If theCategory <> "" Then
                    itm.Body = "Subtype: " & theType & vbCrLf & "Category: " & theCategory & vbCrLf & vbCrLf
                Else
                    itm.Body = "Subtype: " & theType & vbCrLf & vbCrLf
                End If

            End If
            ' The mail is only shown, not sent, so the user can edit it first.
            itm.Display()
            itm = Nothing


        End If
        Exit Function

modErr:
        'always put in below line
        CYSUtil.YSUtil_MsgBox("Error occurred at line " & Erl() & ".  Reason: " & Err.Description, , "HelpDeskEmailTemplates.YSButtonAction")
        Exit Function
    End Function

    ''' <summary>
    ''' The menu, hotkey and item event hooks are accepted but do nothing.
    ''' </summary>
    Private Function IModuleAPI_YSMenuAction(ByRef menuId As Integer, ByRef CancelDefault As Boolean) As Integer Implements SperryInterfaceEngine.IModuleAPI.YSMenuAction


    End Function
    Private Function IModuleAPI_YSHotkeyAction(ByRef theHotkey As HookLibrary.KeyStroke) As Integer Implements SperryInterfaceEngine.IModuleAPI.YSHotkeyAction


    End Function

    Private Function IModuleAPI_YSItemEvent(ByRef EventSelector As EventSelectors.EventSelectorType, ByRef item As Object, ByRef Cancel As Boolean, ByRef folderEntryId As String, ByRef folderStoreId As String) As Integer Implements SperryInterfaceEngine.IModuleAPI.YSItemEvent

        'ACTION: if Sperry calls this function then code chould be written here

    End Function

    ''' <summary>
    ''' Forwards to the engine, so it fails if YSStartup has not set m_engine; callers' error
    ''' handlers catch that.
    ''' </summary>
    Private Sub WriteToLog(ByRef functionName As String, ByRef msg As String)
        m_engine.WriteToLog(Me, functionName, msg)
    End Sub

End Class
