<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmChooseSubject
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmChooseSubject))
        Me.lblInstructions = New C1.Win.C1Input.C1Label()
        Me.cmdOK = New C1.Win.C1Input.C1Button()
        Me.cboCategory = New C1.Win.C1List.C1Combo()
        Me.cboSubtype = New C1.Win.C1List.C1Combo()
        Me.cboSubject = New C1.Win.C1List.C1Combo()
        Me.cmdCancel = New C1.Win.C1Input.C1Button()
        CType(Me.lblInstructions, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboCategory, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboSubtype, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboSubject, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblInstructions
        '
        Me.lblInstructions.AutoSize = True
        Me.lblInstructions.Location = New System.Drawing.Point(11, 14)
        Me.lblInstructions.Name = "lblInstructions"
        Me.lblInstructions.Size = New System.Drawing.Size(353, 13)
        Me.lblInstructions.TabIndex = 0
        Me.lblInstructions.Tag = Nothing
        Me.lblInstructions.Text = "Choose one of the following subjects and (optionally) one of the subtypes:"
        Me.lblInstructions.TextDetached = True
        '
        'cmdOK
        '
        Me.cmdOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.cmdOK.Location = New System.Drawing.Point(159, 140)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(97, 23)
        Me.cmdOK.TabIndex = 2
        Me.cmdOK.Text = "&OK"
        Me.cmdOK.UseVisualStyleBackColor = True
        Me.cmdOK.VisualStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
        Me.cmdOK.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
        '
        'cboCategory
        '
        Me.cboCategory.AddItemSeparator = Global.Microsoft.VisualBasic.ChrW(59)
        Me.cboCategory.Caption = ""
        Me.cboCategory.CaptionHeight = 17
        Me.cboCategory.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboCategory.ColumnCaptionHeight = 17
        Me.cboCategory.ColumnFooterHeight = 17
        Me.cboCategory.ColumnHeaders = False
        Me.cboCategory.ComboStyle = C1.Win.C1List.ComboStyleEnum.DropdownList
        Me.cboCategory.ContentHeight = 15
        Me.cboCategory.DataMode = C1.Win.C1List.DataModeEnum.AddItem
        Me.cboCategory.DeadAreaBackColor = System.Drawing.Color.Empty
        Me.cboCategory.EditorBackColor = System.Drawing.SystemColors.Window
        Me.cboCategory.EditorFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboCategory.EditorForeColor = System.Drawing.SystemColors.WindowText
        Me.cboCategory.EditorHeight = 15
        Me.cboCategory.Enabled = False
        Me.cboCategory.ExtendRightColumn = True
        Me.cboCategory.Images.Add(CType(resources.GetObject("cboCategory.Images"), System.Drawing.Image))
        Me.cboCategory.ItemHeight = 15
        Me.cboCategory.Location = New System.Drawing.Point(73, 93)
        Me.cboCategory.MatchEntryTimeout = CType(2000, Long)
        Me.cboCategory.MaxDropDownItems = CType(5, Short)
        Me.cboCategory.MaxLength = 32767
        Me.cboCategory.MouseCursor = System.Windows.Forms.Cursors.Default
        Me.cboCategory.Name = "cboCategory"
        Me.cboCategory.RowSubDividerColor = System.Drawing.Color.DarkGray
        Me.cboCategory.Size = New System.Drawing.Size(219, 21)
        Me.cboCategory.TabIndex = 9
        Me.cboCategory.Text = "Choose Category"
        Me.cboCategory.VisualStyle = C1.Win.C1List.VisualStyle.Office2007Blue
        Me.cboCategory.PropBag = resources.GetString("cboCategory.PropBag")
        '
        'cboSubtype
        '
        Me.cboSubtype.AddItemSeparator = Global.Microsoft.VisualBasic.ChrW(59)
        Me.cboSubtype.Caption = ""
        Me.cboSubtype.CaptionHeight = 17
        Me.cboSubtype.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboSubtype.ColumnCaptionHeight = 17
        Me.cboSubtype.ColumnFooterHeight = 17
        Me.cboSubtype.ColumnHeaders = False
        Me.cboSubtype.ComboStyle = C1.Win.C1List.ComboStyleEnum.DropdownList
        Me.cboSubtype.ContentHeight = 15
        Me.cboSubtype.DataMode = C1.Win.C1List.DataModeEnum.AddItem
        Me.cboSubtype.DeadAreaBackColor = System.Drawing.Color.Empty
        Me.cboSubtype.EditorBackColor = System.Drawing.SystemColors.Window
        Me.cboSubtype.EditorFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboSubtype.EditorForeColor = System.Drawing.SystemColors.WindowText
        Me.cboSubtype.EditorHeight = 15
        Me.cboSubtype.Enabled = False
        Me.cboSubtype.ExtendRightColumn = True
        Me.cboSubtype.Images.Add(CType(resources.GetObject("cboSubtype.Images"), System.Drawing.Image))
        Me.cboSubtype.ItemHeight = 15
        Me.cboSubtype.Location = New System.Drawing.Point(55, 66)
        Me.cboSubtype.MatchEntryTimeout = CType(2000, Long)
        Me.cboSubtype.MaxDropDownItems = CType(5, Short)
        Me.cboSubtype.MaxLength = 32767
        Me.cboSubtype.MouseCursor = System.Windows.Forms.Cursors.Default
        Me.cboSubtype.Name = "cboSubtype"
        Me.cboSubtype.RowSubDividerColor = System.Drawing.Color.DarkGray
        Me.cboSubtype.Size = New System.Drawing.Size(219, 21)
        Me.cboSubtype.TabIndex = 8
        Me.cboSubtype.Text = "Choose Subtype"
        Me.cboSubtype.VisualStyle = C1.Win.C1List.VisualStyle.Office2007Blue
        Me.cboSubtype.PropBag = resources.GetString("cboSubtype.PropBag")
        '
        'cboSubject
        '
        Me.cboSubject.AddItemSeparator = Global.Microsoft.VisualBasic.ChrW(59)
        Me.cboSubject.Caption = ""
        Me.cboSubject.CaptionHeight = 17
        Me.cboSubject.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboSubject.ColumnCaptionHeight = 17
        Me.cboSubject.ColumnFooterHeight = 17
        Me.cboSubject.ColumnHeaders = False
        Me.cboSubject.ComboStyle = C1.Win.C1List.ComboStyleEnum.DropdownList
        Me.cboSubject.ContentHeight = 15
        Me.cboSubject.DataMode = C1.Win.C1List.DataModeEnum.AddItem
        Me.cboSubject.DeadAreaBackColor = System.Drawing.Color.Empty
        Me.cboSubject.EditorBackColor = System.Drawing.SystemColors.Window
        Me.cboSubject.EditorFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboSubject.EditorForeColor = System.Drawing.SystemColors.WindowText
        Me.cboSubject.EditorHeight = 15
        Me.cboSubject.ExtendRightColumn = True
        Me.cboSubject.Images.Add(CType(resources.GetObject("cboSubject.Images"), System.Drawing.Image))
        Me.cboSubject.ItemHeight = 15
        Me.cboSubject.Location = New System.Drawing.Point(37, 39)
        Me.cboSubject.MatchEntryTimeout = CType(2000, Long)
        Me.cboSubject.MaxDropDownItems = CType(5, Short)
        Me.cboSubject.MaxLength = 32767
        Me.cboSubject.MouseCursor = System.Windows.Forms.Cursors.Default
        Me.cboSubject.Name = "cboSubject"
        Me.cboSubject.RowSubDividerColor = System.Drawing.Color.DarkGray
        Me.cboSubject.Size = New System.Drawing.Size(219, 21)
        Me.cboSubject.TabIndex = 7
        Me.cboSubject.Text = "Choose Subject"
        Me.cboSubject.VisualStyle = C1.Win.C1List.VisualStyle.Office2007Blue
        Me.cboSubject.PropBag = resources.GetString("cboSubject.PropBag")
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(262, 140)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(97, 23)
        Me.cmdCancel.TabIndex = 10
        Me.cmdCancel.Text = "&Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        Me.cmdCancel.VisualStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
        Me.cmdCancel.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
        '
        'frmChooseSubject
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(380, 179)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cboCategory)
        Me.Controls.Add(Me.cboSubtype)
        Me.Controls.Add(Me.cboSubject)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.lblInstructions)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmChooseSubject"
        Me.Text = "Choose Subject"
        CType(Me.lblInstructions, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboCategory, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboSubtype, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboSubject, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblInstructions As C1.Win.C1Input.C1Label
    Friend WithEvents cmdOK As C1.Win.C1Input.C1Button
    Friend WithEvents cboCategory As C1.Win.C1List.C1Combo
    Friend WithEvents cboSubtype As C1.Win.C1List.C1Combo
    Friend WithEvents cboSubject As C1.Win.C1List.C1Combo
    Friend WithEvents cmdCancel As C1.Win.C1Input.C1Button
End Class
