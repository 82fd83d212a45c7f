''' <summary>
''' Walks the user through a cascading choice of subject, then subtype, then category, filling each
''' combo box from the lists that m_helpDeskTypes returns for the choices above it. ShowIt must run
''' first: it creates and initializes m_helpDeskTypes before ShowDialog, so the Load and Close
''' handlers can query it. OK stays disabled until a choice has no further level below it or a
''' category has been picked. ShowIt returns the subject and writes the subtype and category into
''' its ByRef arguments only when they are not the placeholder text.
''' </summary>
Public Class frmChooseSubject
    
    Const m_section As String = "HelpDeskEmailTemplates"
    Const m_friendlyName As String = "Help Desk Email Templates"
    Private m_helpDeskTypes As CHelpDeskTypes

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Me.Close()

    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    Private Sub frmChooseSubject_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        On Error GoTo Err_handler


        Dim selections As System.Collections.Specialized.StringCollection
        Dim subject As Integer

        ' The user cannot confirm before picking at least a subject.
        cmdOK.Enabled = False

        cboSubject.ClearItems()

        selections = m_helpDeskTypes.GetSubjects()
        ' StringCollection is zero-based, so the loop runs from 1 to Count and reads index subject
        ' - 1; with three subjects it reads 0, 1 and 2, and with none it adds nothing.
        For subject = 1 To selections.Count
            cboSubject.AddItem(selections.Item(subject - 1))

        Next subject


        Exit Sub

Err_handler:
        SperryShared.CYSUtil.YSUtil_MsgBox("Error occurred.  Reason: " & Err.Description, MsgBoxResult.Ok, m_section & "." & "cboSubject_Close")

    End Sub

    Public Function ShowIt(ByRef chosenSubtype As String, ByRef chosenCategory As String) As String

        ' Any result other than OK returns this empty string and leaves both ByRef arguments
        ' unchanged.
        ShowIt = ""

        m_helpDeskTypes = New CHelpDeskTypes
        m_helpDeskTypes.InitializeXML()

        Dim response As System.Windows.Forms.DialogResult = ShowDialog()

        If response = System.Windows.Forms.DialogResult.OK Then
            ShowIt = cboSubject.Text
            If cboSubtype.Text <> "Choose Subtype" Then
                chosenSubtype = cboSubtype.Text
                ' A category is written only when a real subtype was also chosen.
                If cboCategory.Text <> "Choose Category" Then
                    chosenCategory = cboCategory.Text
                End If

            End If

        End If

    End Function

    Private Sub cboSubject_Close(sender As Object, e As EventArgs) Handles cboSubject.Close
        On Error GoTo Err_handler
        
        Dim selections As System.Collections.Specialized.StringCollection
        Dim subtype As Integer

        ' Cleared on every close so subtypes from an earlier subject do not remain.
        cboSubtype.ClearItems()

        If cboSubject.Text <> "Choose Subject" Then

            selections = m_helpDeskTypes.GetSubtypes(cboSubject.Text)

            ' A subject with no subtypes is a complete choice, so OK is enabled and the subtype
            ' box stays as it was.
            If selections.Count = 0 Then
                cmdOK.Enabled = True
                Exit Sub

            End If

            ' Subtypes exist, so the user must go on before confirming.
            cmdOK.Enabled = False
            cboSubtype.Enabled = True

            For subtype = 1 To selections.Count
                cboSubtype.AddItem(selections.Item(subtype - 1))

            Next subtype
        Else
            cmdOK.Enabled = False

        End If

        Exit Sub

Err_handler:
        MsgBox("Error occurred.  Reason: " & Err.Description, MsgBoxStyle.OkCancel, m_section & ".cboSubject_Close")

    End Sub


    Private Sub cboSubtype_Close(sender As Object, e As EventArgs) Handles cboSubtype.Close
        On Error GoTo Err_handler


        Dim selections As System.Collections.Specialized.StringCollection
        Dim category As Integer

        cboCategory.ClearItems()

        If cboSubtype.Text <> "Choose Subtype" Then

            selections = m_helpDeskTypes.GetCategories(cboSubject.Text, cboSubtype.Text)

            ' A subtype with no categories completes the choice.
            If selections.Count = 0 Then
                cmdOK.Enabled = True
                Exit Sub

            End If

            cboCategory.Enabled = True

            For category = 1 To selections.Count
                cboCategory.AddItem(selections.Item(category - 1))

            Next category
        Else
            cmdOK.Enabled = False

        End If

        Exit Sub

Err_handler:
        MsgBox("Error occurred.  Reason: " & Err.Description, MsgBoxStyle.OkCancel, m_section & ".cboSubject_Close")

    End Sub

    Private Sub cboCategory_Close(sender As Object, e As EventArgs) Handles cboCategory.Close
        cmdOK.Enabled = True

    End Sub
End Class
