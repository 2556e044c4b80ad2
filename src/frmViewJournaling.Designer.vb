<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmViewJournaling
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		Try
			If Disposing Then
				If Not components Is Nothing Then
					components.Dispose()
				End If
			End If
		Finally
			MyBase.Dispose(Disposing)
		End Try
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Friend WithEvents Label1 As C1.Win.C1SuperTooltip.C1SuperLabel
	Friend WithEvents lblFolder As C1.Win.C1SuperTooltip.C1SuperLabel
	Friend WithEvents cmdChooseFolder As C1.Win.C1Input.C1Button
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	Friend WithEvents Label2 As C1.Win.C1SuperTooltip.C1SuperLabel
	Friend WithEvents grdContacts As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
	Friend WithEvents cmdExit As C1.Win.C1Input.C1Button
	Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
	Friend WithEvents lblLoading As C1.Win.C1SuperTooltip.C1SuperLabel
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmViewJournaling))
        Me.Label1 = New C1.Win.C1SuperTooltip.C1SuperLabel
        Me.lblFolder = New C1.Win.C1SuperTooltip.C1SuperLabel
        Me.cmdChooseFolder = New C1.Win.C1Input.C1Button
        Me.Label2 = New C1.Win.C1SuperTooltip.C1SuperLabel
        Me.grdContacts = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
        Me.cmdExit = New C1.Win.C1Input.C1Button
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.lblLoading = New C1.Win.C1SuperTooltip.C1SuperLabel
        CType(Me.grdContacts, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(10, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(82, 18)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Current Folder:"
        Me.Label1.UseMnemonic = True
        '
        'lblFolder
        '
        Me.lblFolder.Location = New System.Drawing.Point(92, 12)
        Me.lblFolder.Name = "lblFolder"
        Me.lblFolder.Size = New System.Drawing.Size(140, 20)
        Me.lblFolder.TabIndex = 1
        Me.lblFolder.UseMnemonic = True
        '
        'cmdChooseFolder
        '
        Me.cmdChooseFolder.Location = New System.Drawing.Point(236, 12)
        Me.cmdChooseFolder.Name = "cmdChooseFolder"
        Me.cmdChooseFolder.Size = New System.Drawing.Size(114, 22)
        Me.cmdChooseFolder.TabIndex = 2
        Me.cmdChooseFolder.Text = "Choose Folder"
        Me.cmdChooseFolder.UseVisualStyleBackColor = True
        Me.cmdChooseFolder.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(408, 12)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(316, 18)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Note: Click on a column header to sort by that column"
        Me.Label2.UseMnemonic = True
        '
        'grdContacts
        '
        Me.grdContacts.Cols = 7
        Me.grdContacts.ColumnInfo = "7,0,0,0,0,85,Columns:"
        Me.grdContacts.ExtendLastCol = True
        Me.grdContacts.FixedCols = 0
        Me.grdContacts.GridColorFixed = System.Drawing.SystemColors.ControlDark
        Me.grdContacts.Location = New System.Drawing.Point(8, 40)
        Me.grdContacts.Name = "grdContacts"
        Me.grdContacts.NodeClosedPicture = Nothing
        Me.grdContacts.NodeOpenPicture = Nothing
        Me.grdContacts.OutlineCol = -1
        Me.grdContacts.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.grdContacts.SelectionMode = C1.Win.C1FlexGrid.Classic.SelModeSettings.flexSelectionListBox
        Me.grdContacts.Size = New System.Drawing.Size(712, 344)
        Me.grdContacts.TabIndex = 4
        Me.grdContacts.TreeColor = System.Drawing.Color.DarkGray
        '
        'cmdExit
        '
        Me.cmdExit.Location = New System.Drawing.Point(619, 394)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.Size = New System.Drawing.Size(90, 24)
        Me.cmdExit.TabIndex = 5
        Me.cmdExit.Text = "&Exit"
        Me.cmdExit.UseVisualStyleBackColor = True
        Me.cmdExit.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(12, 406)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(592, 14)
        Me.ProgressBar1.TabIndex = 6
        '
        'lblLoading
        '
        Me.lblLoading.Location = New System.Drawing.Point(12, 386)
        Me.lblLoading.Name = "lblLoading"
        Me.lblLoading.Size = New System.Drawing.Size(344, 18)
        Me.lblLoading.TabIndex = 7
        Me.lblLoading.Text = "Loading"
        Me.lblLoading.UseMnemonic = True
        '
        'frmViewJournaling
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(241, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(730, 426)
        Me.Controls.Add(Me.lblLoading)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.cmdExit)
        Me.Controls.Add(Me.grdContacts)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cmdChooseFolder)
        Me.Controls.Add(Me.lblFolder)
        Me.Controls.Add(Me.Label1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmViewJournaling"
        Me.Text = "View Journaling"
        CType(Me.grdContacts, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
#End Region
End Class
