' Stand-in for Redemption, the MAPI helper, which can't be had here. Its address book is a plain
' dialog where the user writes recipients as "Name <address>", separated by ";".
Namespace Redemption

    <System.Runtime.InteropServices.ProgId("SSOutlook.SSMAPIUtils")>
    Public Class MAPIUtils

        ''' <summary>Releases the helper's MAPI resources; this one holds none between calls.</summary>
        Public Sub Cleanup()
        End Sub

        ''' <summary>Asks for recipients in a dialog with the given title and To label; Nothing on Cancel.</summary>
        Public Function AddressBook(Optional ByVal Recipients As Object = Nothing, Optional ByVal Title As String = "", Optional ByVal OneAddress As Boolean = False, Optional ByVal ForceResolution As Boolean = False, Optional ByVal RecipLists As Integer = 1, Optional ByVal ToLabel As String = "") As SafeRecipients
            Using dialog As New Form With {.Text = Title, .Width = 420, .Height = 120}
                Dim entry As New TextBox With {.Name = "txtTo", .Location = New Point(90, 8), .Width = 300}
                Dim ok As New Button With {.Text = "OK", .DialogResult = DialogResult.OK, .Location = New Point(230, 45)}
                Dim cancel As New Button With {.Text = "Cancel", .DialogResult = DialogResult.Cancel, .Location = New Point(315, 45)}
                dialog.Controls.AddRange(New Control() {New Label With {.Text = ToLabel, .Location = New Point(8, 11), .AutoSize = True}, entry, ok, cancel})
                dialog.AcceptButton = ok
                dialog.CancelButton = cancel
                If dialog.ShowDialog() <> DialogResult.OK Then Return Nothing

                Dim chosen As New SafeRecipients
                For Each entered As String In entry.Text.Split(";"c)
                    Dim written As String = entered.Trim()
                    Dim open As Integer = written.IndexOf("<"c)
                    If open >= 0 Then
                        chosen.Items.Add(New SafeRecipient With {.Name = written.Substring(0, open).Trim(), .Address = written.Substring(open + 1).TrimEnd(">"c).Trim()})
                    ElseIf written <> "" Then
                        chosen.Items.Add(New SafeRecipient With {.Address = written})
                    End If
                Next
                Return chosen
            End Using
        End Function

    End Class

    Public Class SafeRecipients
        Friend ReadOnly Items As New List(Of SafeRecipient)

        Public ReadOnly Property Count As Integer
            Get
                Return Items.Count
            End Get
        End Property

        ''' <summary>The recipient at index, counted from 1.</summary>
        Public ReadOnly Property Item(ByVal index As Integer) As SafeRecipient
            Get
                Return Items(index - 1)
            End Get
        End Property
    End Class

    Public Class SafeRecipient
        Public Property Name As String = ""
        Public Property Address As String = ""
    End Class

End Namespace
