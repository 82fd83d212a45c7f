' Stand-in for C1.Win.C1List, ComponentOne's list controls, which can't be had here: a plain
' Windows Forms ComboBox with the properties that the designer file sets.
Imports System.ComponentModel

Namespace C1.Win.C1List

    Public Enum ComboStyleEnum
        DropdownCombo
        DropdownList
    End Enum

    Public Enum DataModeEnum
        Normal
        AddItem
    End Enum

    Public Enum VisualStyle
        Office2007Blue
    End Enum

    ''' <summary>
    ''' Keeps the ComboBox's DropDown style whatever ComboStyle says, so the designer's Text shows
    ''' until a row is chosen.
    ''' </summary>
    Public Class C1Combo
        Inherits ComboBox
        Implements ISupportInitialize

        ''' <summary>Raised when the list closes, once the chosen row is in Text.</summary>
        Public Event Close As EventHandler

        Public Property AddItemSeparator As Char
        Public Property Caption As String
        Public Property CaptionHeight As Integer
        Public Property CharacterCasing As CharacterCasing
        Public Property ColumnCaptionHeight As Integer
        Public Property ColumnFooterHeight As Integer
        Public Property ColumnHeaders As Boolean
        Public Property ComboStyle As ComboStyleEnum
        Public Property ContentHeight As Integer
        Public Property DataMode As DataModeEnum
        Public Property DeadAreaBackColor As Color
        Public Property EditorBackColor As Color
        Public Property EditorFont As Font
        Public Property EditorForeColor As Color
        Public Property EditorHeight As Integer
        Public Property ExtendRightColumn As Boolean
        Public ReadOnly Property Images As New List(Of Image)
        Public Property MatchEntryTimeout As Long
        Public Property MouseCursor As Cursor
        Public Property PropBag As String
        Public Property RowSubDividerColor As Color
        Public Property VisualStyle As VisualStyle

        Public Sub AddItem(ByVal item As String)
            Items.Add(item)
        End Sub

        Public Sub ClearItems()
            Items.Clear()
        End Sub

        Protected Overrides Sub OnDropDownClosed(ByVal e As EventArgs)
            MyBase.OnDropDownClosed(e)
            RaiseEvent Close(Me, e)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace
