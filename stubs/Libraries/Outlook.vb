' Stand-in for Microsoft.Office.Interop.Outlook: Outlook can't run here. Nothing is sent: a mail's
' Display writes it to standard output and shows it in a plain window.
Namespace Microsoft.Office.Interop.Outlook

    Public Enum OlItemType
        olMailItem = 0
    End Enum

    Public Class Application
        ''' <summary>Outlook's version string; a current version unless set.</summary>
        Public Property Version As String = "16.0.0.0"

        Public Function CreateItem(ByVal itemType As OlItemType) As Object
            Return New MailItem
        End Function
    End Class

    Public Class MailItem
        Public ReadOnly Property Recipients As New Recipients
        Public Property Subject As String = ""
        Public Property Body As String = ""

        ''' <summary>Shows the mail without waiting for its window to close.</summary>
        Public Sub Display()
            Dim text As String = "To: " & Recipients.ToString() & vbCrLf & "Subject: " & Subject & vbCrLf & Body
            Console.WriteLine(text)
            Dim window As New Form With {.Text = Subject, .Width = 420, .Height = 240}
            window.Controls.Add(New TextBox With {.Text = text, .Multiline = True, .ReadOnly = True, .Dock = DockStyle.Fill})
            window.Show()
        End Sub
    End Class

    Public Class Recipients
        Private ReadOnly m_names As New List(Of String)

        Public Sub Add(ByVal name As String)
            m_names.Add(name)
        End Sub

        Public Overrides Function ToString() As String
            Return String.Join("; ", m_names)
        End Function
    End Class

    ''' <summary>An Outlook main window.</summary>
    Public Class Explorer
        Inherits Form
    End Class

    Public Class Inspector
    End Class

End Namespace
