' Stand-in for the add-in engine, which can't be had here. It does the engine's part and no more:
' starts the module by its ProgId, gives it an explorer window for its button, logs for it, and hosts
' its property page in an options dialog.
Imports Microsoft.Office.Interop
Imports SperryInterfaceEngine
Imports SperryShared

Public Class Engine
    Implements IEngineAPI

    Public ReadOnly TheModule As IModuleAPI

    Public Shared Sub Main()
        Application.Run(New Engine().OpenExplorer())
    End Sub

    Public Sub New()
        TheModule = CType(CreateObject("CHelpDeskEmailTemplates_NET.CHelpDeskEmailTemplates"), IModuleAPI)
        TheModule.YSStartup(Me)
    End Sub

    Public ReadOnly Property olApp As Outlook.Application = New Outlook.Application Implements IEngineAPI.olApp

    ''' <summary>Opens an explorer window for the module; closing it shuts the module down.</summary>
    Public Function OpenExplorer() As Outlook.Explorer
        Dim explorer As New Outlook.Explorer With {.Text = TheModule.FriendlyName & " " & TheModule.Version, .Width = 480, .Height = 200}
        explorer.Controls.Add(New FlowLayoutPanel With {.Dock = DockStyle.Fill, .FlowDirection = FlowDirection.TopDown})
        TheModule.YSExplorerOpen(explorer)
        Dim options As New Button With {.Text = "Options...", .AutoSize = True}
        AddHandler options.Click, Sub() Call New OptionsDialog(Me).ShowDialog()
        explorer.Controls(0).Controls.Add(options)
        AddHandler explorer.FormClosed, Sub()
                                            TheModule.YSExplorerClose(explorer)
                                            TheModule.YSShutdown()
                                        End Sub
        Return explorer
    End Function

    ''' <summary>Puts the button, under a label with the section's TabName setting, on the explorer.</summary>
    Public Sub YSAddButtonExplorer(ByVal theModule As IModuleAPI, ByVal buttonId As Integer, ByVal faceId As Integer, ByVal toolTip As String, ByVal beginGroup As Boolean, ByVal explorer As Outlook.Explorer, ByVal section As String, ByVal caption As String) Implements IEngineAPI.YSAddButtonExplorer
        Dim bar As Control = explorer.Controls(0)
        bar.Controls.Add(New Label With {.Text = GetSetting(CYSUtil.YSUtil_GetAppTitle, section, "TabName", "Help Desk"), .AutoSize = True})
        Dim button As New Button With {.Text = caption, .AutoSize = True}
        AddHandler button.Click, Sub() theModule.YSButtonAction(buttonId, False)
        bar.Controls.Add(button)
    End Sub

    Public Sub WriteToLog(ByVal theModule As IModuleAPI, ByVal functionName As String, ByVal msg As String) Implements IEngineAPI.WriteToLog
        Dim log As New CLog
        log.SaveMessage(theModule.RegistryName, functionName, msg)
    End Sub

End Class
