<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UC1
    Inherits System.Windows.Forms.UserControl

    'UserControl1 overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(UC1))
        Me.frameViewJournaling = New System.Windows.Forms.GroupBox
        Me.cmdView = New C1.Win.C1Input.C1Button
        Me.Label4 = New System.Windows.Forms.Label
        Me.frameSettings = New System.Windows.Forms.GroupBox
        Me.frameProgress = New System.Windows.Forms.GroupBox
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.lblFolderName = New System.Windows.Forms.Label
        Me.frameActions = New System.Windows.Forms.GroupBox
        Me.cmdRevert = New C1.Win.C1Input.C1Button
        Me.cmdConvert = New C1.Win.C1Input.C1Button
        Me.cmdAutoChooseMultiFolder = New C1.Win.C1Input.C1Button
        Me.cmdAutoChooseFolder = New C1.Win.C1Input.C1Button
        Me.lstAutoFolderList = New C1.Win.C1List.C1List
        Me.frameViewJournaling.SuspendLayout()
        Me.frameSettings.SuspendLayout()
        Me.frameProgress.SuspendLayout()
        Me.frameActions.SuspendLayout()
        CType(Me.lstAutoFolderList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frameViewJournaling
        '
        Me.frameViewJournaling.BackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(241, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.frameViewJournaling.Controls.Add(Me.cmdView)
        Me.frameViewJournaling.Controls.Add(Me.Label4)
        Me.frameViewJournaling.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.frameViewJournaling.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frameViewJournaling.Location = New System.Drawing.Point(6, 303)
        Me.frameViewJournaling.Name = "frameViewJournaling"
        Me.frameViewJournaling.Padding = New System.Windows.Forms.Padding(0)
        Me.frameViewJournaling.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frameViewJournaling.Size = New System.Drawing.Size(468, 64)
        Me.frameViewJournaling.TabIndex = 4
        Me.frameViewJournaling.TabStop = False
        Me.frameViewJournaling.Text = "View Journaling"
        '
        'cmdView
        '
        Me.cmdView.Location = New System.Drawing.Point(276, 20)
        Me.cmdView.Name = "cmdView"
        Me.cmdView.Size = New System.Drawing.Size(110, 26)
        Me.cmdView.TabIndex = 4
        Me.cmdView.Text = "View Journaling"
        Me.cmdView.UseVisualStyleBackColor = True
        Me.cmdView.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2010Blue
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(241, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(14, 20)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(212, 38)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "To view or set the contacts journaling options individually, press this button:"
        '
        'frameSettings
        '
        Me.frameSettings.BackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(241, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.frameSettings.Controls.Add(Me.frameProgress)
        Me.frameSettings.Controls.Add(Me.frameActions)
        Me.frameSettings.Controls.Add(Me.cmdAutoChooseMultiFolder)
        Me.frameSettings.Controls.Add(Me.cmdAutoChooseFolder)
        Me.frameSettings.Controls.Add(Me.lstAutoFolderList)
        Me.frameSettings.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.frameSettings.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frameSettings.Location = New System.Drawing.Point(6, 8)
        Me.frameSettings.Name = "frameSettings"
        Me.frameSettings.Padding = New System.Windows.Forms.Padding(0)
        Me.frameSettings.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frameSettings.Size = New System.Drawing.Size(468, 288)
        Me.frameSettings.TabIndex = 3
        Me.frameSettings.TabStop = False
        Me.frameSettings.Text = "Settings"
        '
        'frameProgress
        '
        Me.frameProgress.BackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(241, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.frameProgress.Controls.Add(Me.ProgressBar1)
        Me.frameProgress.Controls.Add(Me.lblFolderName)
        Me.frameProgress.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.frameProgress.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frameProgress.Location = New System.Drawing.Point(9, 206)
        Me.frameProgress.Name = "frameProgress"
        Me.frameProgress.Padding = New System.Windows.Forms.Padding(0)
        Me.frameProgress.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frameProgress.Size = New System.Drawing.Size(445, 66)
        Me.frameProgress.TabIndex = 16
        Me.frameProgress.TabStop = False
        Me.frameProgress.Text = "Progress"
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(9, 39)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(428, 17)
        Me.ProgressBar1.TabIndex = 15
        '
        'lblFolderName
        '
        Me.lblFolderName.BackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(241, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.lblFolderName.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFolderName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFolderName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFolderName.Location = New System.Drawing.Point(9, 18)
        Me.lblFolderName.Name = "lblFolderName"
        Me.lblFolderName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblFolderName.Size = New System.Drawing.Size(428, 15)
        Me.lblFolderName.TabIndex = 16
        Me.lblFolderName.Text = "Folder Name"
        '
        'frameActions
        '
        Me.frameActions.BackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(241, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.frameActions.Controls.Add(Me.cmdRevert)
        Me.frameActions.Controls.Add(Me.cmdConvert)
        Me.frameActions.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.frameActions.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frameActions.Location = New System.Drawing.Point(9, 132)
        Me.frameActions.Name = "frameActions"
        Me.frameActions.Padding = New System.Windows.Forms.Padding(0)
        Me.frameActions.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frameActions.Size = New System.Drawing.Size(445, 66)
        Me.frameActions.TabIndex = 15
        Me.frameActions.TabStop = False
        Me.frameActions.Text = "Actions"
        '
        'cmdRevert
        '
        Me.cmdRevert.Image = Global.JournalAllContactsProp.My.Resources.Resources.JournalAllContacts
        Me.cmdRevert.Location = New System.Drawing.Point(265, 21)
        Me.cmdRevert.Name = "cmdRevert"
        Me.cmdRevert.Size = New System.Drawing.Size(100, 24)
        Me.cmdRevert.TabIndex = 3
        Me.cmdRevert.Text = "Journal Off"
        Me.cmdRevert.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdRevert.UseVisualStyleBackColor = True
        Me.cmdRevert.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2010Blue
        '
        'cmdConvert
        '
        Me.cmdConvert.Image = Global.JournalAllContactsProp.My.Resources.Resources.JournalAllContacts
        Me.cmdConvert.Location = New System.Drawing.Point(79, 21)
        Me.cmdConvert.Name = "cmdConvert"
        Me.cmdConvert.Size = New System.Drawing.Size(100, 24)
        Me.cmdConvert.TabIndex = 2
        Me.cmdConvert.Text = "Journal On"
        Me.cmdConvert.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdConvert.UseVisualStyleBackColor = True
        Me.cmdConvert.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2010Blue
        '
        'cmdAutoChooseMultiFolder
        '
        Me.cmdAutoChooseMultiFolder.Location = New System.Drawing.Point(324, 48)
        Me.cmdAutoChooseMultiFolder.Name = "cmdAutoChooseMultiFolder"
        Me.cmdAutoChooseMultiFolder.Size = New System.Drawing.Size(135, 22)
        Me.cmdAutoChooseMultiFolder.TabIndex = 1
        Me.cmdAutoChooseMultiFolder.Text = "Choose Multi Folders..."
        Me.cmdAutoChooseMultiFolder.UseVisualStyleBackColor = True
        Me.cmdAutoChooseMultiFolder.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2010Blue
        '
        'cmdAutoChooseFolder
        '
        Me.cmdAutoChooseFolder.Location = New System.Drawing.Point(324, 20)
        Me.cmdAutoChooseFolder.Name = "cmdAutoChooseFolder"
        Me.cmdAutoChooseFolder.Size = New System.Drawing.Size(135, 22)
        Me.cmdAutoChooseFolder.TabIndex = 0
        Me.cmdAutoChooseFolder.Text = "Choose Folder..."
        Me.cmdAutoChooseFolder.UseVisualStyleBackColor = True
        Me.cmdAutoChooseFolder.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2010Blue
        '
        'lstAutoFolderList
        '
        Me.lstAutoFolderList.AddItemSeparator = Global.Microsoft.VisualBasic.ChrW(59)
        Me.lstAutoFolderList.Caption = "Outlook Folders"
        Me.lstAutoFolderList.CaptionHeight = 17
        Me.lstAutoFolderList.ColumnCaptionHeight = 17
        Me.lstAutoFolderList.ColumnFooterHeight = 17
        Me.lstAutoFolderList.ColumnHeaders = False
        Me.lstAutoFolderList.DataMode = C1.Win.C1List.DataModeEnum.AddItem
        Me.lstAutoFolderList.DeadAreaBackColor = System.Drawing.SystemColors.ControlDark
        Me.lstAutoFolderList.ExtendRightColumn = True
        Me.lstAutoFolderList.Images.Add(CType(resources.GetObject("lstAutoFolderList.Images"), System.Drawing.Image))
        Me.lstAutoFolderList.ItemHeight = 15
        Me.lstAutoFolderList.Location = New System.Drawing.Point(7, 16)
        Me.lstAutoFolderList.MatchEntryTimeout = CType(2000, Long)
        Me.lstAutoFolderList.Name = "lstAutoFolderList"
        Me.lstAutoFolderList.RowSubDividerColor = System.Drawing.Color.DarkGray
        Me.lstAutoFolderList.Size = New System.Drawing.Size(311, 104)
        Me.lstAutoFolderList.TabIndex = 10
        Me.lstAutoFolderList.Text = "C1List1"
        Me.lstAutoFolderList.PropBag = resources.GetString("lstAutoFolderList.PropBag")
        '
        'UC1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(241, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.Controls.Add(Me.frameViewJournaling)
        Me.Controls.Add(Me.frameSettings)
        Me.Name = "UC1"
        Me.Size = New System.Drawing.Size(480, 375)
        Me.frameViewJournaling.ResumeLayout(False)
        Me.frameSettings.ResumeLayout(False)
        Me.frameProgress.ResumeLayout(False)
        Me.frameActions.ResumeLayout(False)
        CType(Me.lstAutoFolderList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents frameViewJournaling As System.Windows.Forms.GroupBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents frameSettings As System.Windows.Forms.GroupBox
    Friend WithEvents cmdAutoChooseMultiFolder As C1.Win.C1Input.C1Button
    Friend WithEvents cmdAutoChooseFolder As C1.Win.C1Input.C1Button
    Friend WithEvents lstAutoFolderList As C1.Win.C1List.C1List
    Friend WithEvents cmdView As C1.Win.C1Input.C1Button
    Friend WithEvents frameProgress As System.Windows.Forms.GroupBox
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents lblFolderName As System.Windows.Forms.Label
    Friend WithEvents frameActions As System.Windows.Forms.GroupBox
    Friend WithEvents cmdRevert As C1.Win.C1Input.C1Button
    Friend WithEvents cmdConvert As C1.Win.C1Input.C1Button

End Class
