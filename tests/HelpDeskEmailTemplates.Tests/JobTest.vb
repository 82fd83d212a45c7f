Imports System.IO
Imports System.Reflection
Imports SperryShared

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' What the tests share: each starts with no settings of the module's section and no copy of the
''' subjects file, and ends with its windows closed; the dialogs that a job opens are answered from
''' the test.
''' </summary>
Public MustInherit Class JobTest
    Implements IDisposable

    Protected Const Section As String = "HelpDeskEmailTemplates"
    Protected Shared ReadOnly Title As String = CYSUtil.YSUtil_GetAppTitle()
    Protected Shared ReadOnly SubjectsCopy As String = CYSUtil.YSUtil_GetAppDataFolder() & "HelpDeskEmailSubjects.xml"
    Private ReadOnly m_timers As New List(Of Timer)

    Protected Sub New()
        ClearSettings()
        File.Delete(SubjectsCopy)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        m_timers.ForEach(Sub(timer) timer.Dispose())
        For Each open As Form In Application.OpenForms.Cast(Of Form).Reverse().ToList()
            open.Close()
        Next
        ClearSettings()
    End Sub

    Private Shared Sub ClearSettings()
        If GetAllSettings(Title, Section) IsNot Nothing Then DeleteSetting(Title, Section)
    End Sub

    ''' <summary>Answers the modal dialogs that open next, in turn.</summary>
    Protected Sub Answer(ParamArray answers() As Action(Of Form))
        Dim pending As New Queue(Of Action(Of Form))(answers)
        Dim answered As New HashSet(Of Form)
        Dim timer As New Timer With {.Interval = 100}
        m_timers.Add(timer)
        AddHandler timer.Tick, Sub()
                                   Dim dialog As Form = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(open) open.Modal AndAlso Not answered.Contains(open))
                                   If dialog Is Nothing Then Return
                                   answered.Add(dialog)
                                   If pending.Count = 1 Then timer.Stop()
                                   pending.Dequeue()(dialog)
                               End Sub
        timer.Start()
    End Sub

    ''' <summary>Answers each of the next dialogs by closing it; the list gets their titles.</summary>
    Protected Function TitlesOfNext(ByVal count As Integer) As List(Of String)
        Dim titles As New List(Of String)
        Dim noteTitle As Action(Of Form) = Sub(box)
                                               titles.Add(box.Text)
                                               box.Close()
                                           End Sub
        Answer(Enumerable.Repeat(noteTitle, count).ToArray())
        Return titles
    End Function

    ''' <summary>
    ''' Chooses a row of a frmChooseSubject list as its user does: the list closes on it. With no row,
    ''' the list is opened and closed without a choice.
    ''' </summary>
    Protected Shared Sub Choose(ByVal dialog As Form, ByVal comboName As String, ByVal row As String)
        Dim combo As ComboBox = CType(dialog.Controls(comboName), ComboBox)
        If row IsNot Nothing Then combo.SelectedIndex = combo.Items.IndexOf(row)
        GetType(ComboBox).GetMethod("OnDropDownClosed", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(combo, {EventArgs.Empty})
    End Sub

    ''' <summary>What the mails that the action displays write to standard output.</summary>
    Protected Shared Function MailsDisplayedBy(ByVal action As Action) As String
        Dim out As TextWriter = Console.Out
        Dim written As New StringWriter
        Console.SetOut(written)
        Try
            action()
        Finally
            Console.SetOut(out)
        End Try
        Return written.ToString()
    End Function

    ''' <summary>Opens an explorer window of the engine and shows it, so that its buttons can be clicked.</summary>
    Protected Shared Function OpenExplorer(ByVal engine As SperryEngine.Engine) As Form
        Dim explorer As Form = engine.OpenExplorer()
        explorer.Show()
        Return explorer
    End Function

    Protected Shared Function ButtonOn(ByVal window As Control, ByVal caption As String) As Button
        Return window.Controls(0).Controls.OfType(Of Button).Single(Function(button) button.Text = caption)
    End Function

End Class
