<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
<System.Runtime.InteropServices.ProgId("UC1_NET.UC1")> _
Partial Class UC1
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            UserControl_Terminate()
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub
    Friend WithEvents grpAddInOptions As System.Windows.Forms.GroupBox

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Public ToolTip1 As System.Windows.Forms.ToolTip

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.grpAddInOptions = New System.Windows.Forms.GroupBox()
        Me.txtButtonText = New C1.Win.C1Input.C1TextBox()
        Me.txtTabName = New C1.Win.C1Input.C1TextBox()
        Me.lblButtonText = New C1.Win.C1Input.C1Label()
        Me.lblTabName = New C1.Win.C1Input.C1Label()
        Me.grpEmailOptions = New System.Windows.Forms.GroupBox()
        Me.txtSubjectsXML = New C1.Win.C1Input.C1TextBox()
        Me.cmdChooseXMLFile = New C1.Win.C1Input.C1Button()
        Me.chkAllowEmptyEmail = New System.Windows.Forms.CheckBox()
        Me.cmdTo = New C1.Win.C1Input.C1Button()
        Me.txtEmailTo = New C1.Win.C1Input.C1TextBox()
        Me.lblAvailableSubjects = New C1.Win.C1Input.C1Label()
        Me.lblEmailTo = New C1.Win.C1Input.C1Label()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.grpAddInOptions.SuspendLayout()
        CType(Me.txtButtonText, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTabName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblButtonText, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblTabName, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpEmailOptions.SuspendLayout()
        CType(Me.txtSubjectsXML, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEmailTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblAvailableSubjects, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblEmailTo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grpAddInOptions
        '
        Me.grpAddInOptions.BackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(241, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.grpAddInOptions.Controls.Add(Me.txtButtonText)
        Me.grpAddInOptions.Controls.Add(Me.txtTabName)
        Me.grpAddInOptions.Controls.Add(Me.lblButtonText)
        Me.grpAddInOptions.Controls.Add(Me.lblTabName)
        Me.grpAddInOptions.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpAddInOptions.ForeColor = System.Drawing.SystemColors.ControlText
        Me.grpAddInOptions.Location = New System.Drawing.Point(11, 13)
        Me.grpAddInOptions.Name = "grpAddInOptions"
        Me.grpAddInOptions.Padding = New System.Windows.Forms.Padding(0)
        Me.grpAddInOptions.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.grpAddInOptions.Size = New System.Drawing.Size(458, 82)
        Me.grpAddInOptions.TabIndex = 3
        Me.grpAddInOptions.TabStop = False
        Me.grpAddInOptions.Text = "Add-In Options"
        '
        'txtButtonText
        '
        Me.txtButtonText.Location = New System.Drawing.Point(148, 45)
        Me.txtButtonText.Name = "txtButtonText"
        Me.txtButtonText.Size = New System.Drawing.Size(298, 20)
        Me.txtButtonText.TabIndex = 4
        Me.txtButtonText.Tag = Nothing
        Me.txtButtonText.TextDetached = True
        '
        'txtTabName
        '
        Me.txtTabName.Location = New System.Drawing.Point(148, 19)
        Me.txtTabName.Name = "txtTabName"
        Me.txtTabName.Size = New System.Drawing.Size(298, 20)
        Me.txtTabName.TabIndex = 3
        Me.txtTabName.Tag = Nothing
        Me.txtTabName.TextDetached = True
        '
        'lblButtonText
        '
        Me.lblButtonText.AutoSize = True
        Me.lblButtonText.Location = New System.Drawing.Point(17, 48)
        Me.lblButtonText.Name = "lblButtonText"
        Me.lblButtonText.Size = New System.Drawing.Size(105, 13)
        Me.lblButtonText.TabIndex = 2
        Me.lblButtonText.Tag = Nothing
        Me.lblButtonText.Text = "Outlook Button Text:"
        Me.lblButtonText.TextDetached = True
        '
        'lblTabName
        '
        Me.lblTabName.AutoSize = True
        Me.lblTabName.Location = New System.Drawing.Point(17, 22)
        Me.lblTabName.Name = "lblTabName"
        Me.lblTabName.Size = New System.Drawing.Size(98, 13)
        Me.lblTabName.TabIndex = 1
        Me.lblTabName.Tag = Nothing
        Me.lblTabName.Text = "Outlook Tab Label:"
        Me.lblTabName.TextDetached = True
        '
        'grpEmailOptions
        '
        Me.grpEmailOptions.BackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(241, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.grpEmailOptions.Controls.Add(Me.txtSubjectsXML)
        Me.grpEmailOptions.Controls.Add(Me.cmdChooseXMLFile)
        Me.grpEmailOptions.Controls.Add(Me.chkAllowEmptyEmail)
        Me.grpEmailOptions.Controls.Add(Me.cmdTo)
        Me.grpEmailOptions.Controls.Add(Me.txtEmailTo)
        Me.grpEmailOptions.Controls.Add(Me.lblAvailableSubjects)
        Me.grpEmailOptions.Controls.Add(Me.lblEmailTo)
        Me.grpEmailOptions.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpEmailOptions.ForeColor = System.Drawing.SystemColors.ControlText
        Me.grpEmailOptions.Location = New System.Drawing.Point(11, 101)
        Me.grpEmailOptions.Name = "grpEmailOptions"
        Me.grpEmailOptions.Padding = New System.Windows.Forms.Padding(0)
        Me.grpEmailOptions.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.grpEmailOptions.Size = New System.Drawing.Size(458, 249)
        Me.grpEmailOptions.TabIndex = 4
        Me.grpEmailOptions.TabStop = False
        Me.grpEmailOptions.Text = "Email Options"
        '
        'txtSubjectsXML
        '
        Me.txtSubjectsXML.Location = New System.Drawing.Point(17, 110)
        Me.txtSubjectsXML.Name = "txtSubjectsXML"
        Me.txtSubjectsXML.Size = New System.Drawing.Size(428, 20)
        Me.txtSubjectsXML.TabIndex = 8
        Me.txtSubjectsXML.Tag = Nothing
        Me.txtSubjectsXML.TextDetached = True
        '
        'cmdChooseXMLFile
        '
        Me.cmdChooseXMLFile.AutoSize = True
        Me.cmdChooseXMLFile.Location = New System.Drawing.Point(335, 136)
        Me.cmdChooseXMLFile.Name = "cmdChooseXMLFile"
        Me.cmdChooseXMLFile.Size = New System.Drawing.Size(107, 27)
        Me.cmdChooseXMLFile.TabIndex = 7
        Me.cmdChooseXMLFile.Text = "Choose..."
        Me.cmdChooseXMLFile.UseVisualStyleBackColor = True
        Me.cmdChooseXMLFile.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
        '
        'chkAllowEmptyEmail
        '
        Me.chkAllowEmptyEmail.AutoSize = True
        Me.chkAllowEmptyEmail.Location = New System.Drawing.Point(17, 221)
        Me.chkAllowEmptyEmail.Name = "chkAllowEmptyEmail"
        Me.chkAllowEmptyEmail.Size = New System.Drawing.Size(222, 17)
        Me.chkAllowEmptyEmail.TabIndex = 6
        Me.chkAllowEmptyEmail.Text = "Allow email to be sent with an empty body"
        Me.chkAllowEmptyEmail.UseVisualStyleBackColor = True
        Me.chkAllowEmptyEmail.Visible = False
        '
        'cmdTo
        '
        Me.cmdTo.AutoSize = True
        Me.cmdTo.Location = New System.Drawing.Point(335, 64)
        Me.cmdTo.Name = "cmdTo"
        Me.cmdTo.Size = New System.Drawing.Size(107, 27)
        Me.cmdTo.TabIndex = 5
        Me.cmdTo.Text = "Choose..."
        Me.cmdTo.UseVisualStyleBackColor = True
        Me.cmdTo.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
        '
        'txtEmailTo
        '
        Me.txtEmailTo.Location = New System.Drawing.Point(17, 39)
        Me.txtEmailTo.Name = "txtEmailTo"
        Me.txtEmailTo.Size = New System.Drawing.Size(428, 20)
        Me.txtEmailTo.TabIndex = 4
        Me.txtEmailTo.Tag = Nothing
        Me.txtEmailTo.TextDetached = True
        '
        'lblAvailableSubjects
        '
        Me.lblAvailableSubjects.AutoSize = True
        Me.lblAvailableSubjects.Location = New System.Drawing.Point(17, 93)
        Me.lblAvailableSubjects.Name = "lblAvailableSubjects"
        Me.lblAvailableSubjects.Size = New System.Drawing.Size(141, 13)
        Me.lblAvailableSubjects.TabIndex = 2
        Me.lblAvailableSubjects.Tag = Nothing
        Me.lblAvailableSubjects.Text = "Available Subjects XML File:"
        Me.lblAvailableSubjects.TextDetached = True
        '
        'lblEmailTo
        '
        Me.lblEmailTo.AutoSize = True
        Me.lblEmailTo.Location = New System.Drawing.Point(17, 22)
        Me.lblEmailTo.Name = "lblEmailTo"
        Me.lblEmailTo.Size = New System.Drawing.Size(51, 13)
        Me.lblEmailTo.TabIndex = 1
        Me.lblEmailTo.Tag = Nothing
        Me.lblEmailTo.Text = "Email To:"
        Me.lblEmailTo.TextDetached = True
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'UC1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(241, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.Controls.Add(Me.grpEmailOptions)
        Me.Controls.Add(Me.grpAddInOptions)
        Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "UC1"
        Me.Size = New System.Drawing.Size(480, 375)
        Me.grpAddInOptions.ResumeLayout(False)
        Me.grpAddInOptions.PerformLayout()
        CType(Me.txtButtonText, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTabName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblButtonText, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblTabName, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpEmailOptions.ResumeLayout(False)
        Me.grpEmailOptions.PerformLayout()
        CType(Me.txtSubjectsXML, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEmailTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblAvailableSubjects, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblEmailTo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblButtonText As C1.Win.C1Input.C1Label
    Friend WithEvents lblTabName As C1.Win.C1Input.C1Label
    Friend WithEvents grpEmailOptions As System.Windows.Forms.GroupBox
    Friend WithEvents lblAvailableSubjects As C1.Win.C1Input.C1Label
    Friend WithEvents lblEmailTo As C1.Win.C1Input.C1Label
    Friend WithEvents txtButtonText As C1.Win.C1Input.C1TextBox
    Friend WithEvents txtTabName As C1.Win.C1Input.C1TextBox
    Friend WithEvents txtEmailTo As C1.Win.C1Input.C1TextBox
    Friend WithEvents cmdTo As C1.Win.C1Input.C1Button
    Friend WithEvents chkAllowEmptyEmail As System.Windows.Forms.CheckBox
    Friend WithEvents txtSubjectsXML As C1.Win.C1Input.C1TextBox
    Friend WithEvents cmdChooseXMLFile As C1.Win.C1Input.C1Button
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog

End Class
