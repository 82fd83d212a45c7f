' Part of the engine stand-in (see Engine.vb): the engine's options dialog, here hosting the one
' property page of the module. It answers the page's late-bound calls to its host.
Imports Microsoft.Office.Interop
Imports SperryInterfaceEngine

Public Class OptionsDialog
    Inherits Form

    Public ReadOnly Page As IModulePropAPI
    Private ReadOnly m_engine As Engine
    Private ReadOnly m_apply As New Button With {.Name = "cmdApply", .Text = "Apply", .Enabled = False}
    Private ReadOnly m_hotHelp As New Label With {.AutoSize = True}

    Public Sub New(ByVal engine As Engine)
        m_engine = engine
        Text = engine.TheModule.FriendlyName
        Page = CType(CreateObject("UC1_NET.UC1"), IModulePropAPI)
        Dim pageControl As Control = CType(Page, Control)
        Dim enable As New CheckBox With {.Name = "chkEnabled", .Text = "Enabled", .Checked = True, .AutoSize = True}
        Dim ok As New Button With {.Name = "cmdOK", .Text = "OK"}
        AddHandler enable.CheckedChanged, Sub() Page.Enabled = enable.Checked
        AddHandler m_apply.Click, Sub() Apply()
        AddHandler ok.Click, Sub()
                                 Apply()
                                 Close()
                             End Sub
        AddHandler FormClosed, Sub() pageControl.Dispose()
        Dim bar As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .Height = 60}
        bar.Controls.AddRange(New Control() {enable, ok, m_apply, m_hotHelp})
        Controls.Add(pageControl)
        Controls.Add(bar)
        ClientSize = New Size(pageControl.Width, pageControl.Height + bar.Height)
        Page.SetHost(Me)
    End Sub

    Private Sub Apply()
        Page.Apply()
        OnStatusChange()
    End Sub

    ''' <summary>The page's Dirty flag changed: Apply is enabled while it is set.</summary>
    Public Sub OnStatusChange()
        m_apply.Enabled = Page.Dirty
    End Sub

    Public Sub SetHotHelp(ByVal text As String, ByVal errorState As String)
        m_hotHelp.Text = Trim(text & " " & errorState)
    End Sub

    Public Function OutlookApplication() As Outlook.Application
        Return m_engine.olApp
    End Function

End Class
