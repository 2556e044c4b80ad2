' Lets the user pick an Outlook contacts folder, lists each contact in a grid with its journaling
' flag, and writes the flag back to the contact when a grid row is clicked. The chosen folder is
' saved in the application's settings by name, entry ID and store ID. On load it is reopened from
' those IDs, or the folder picker is shown if no entry ID was saved. OutlookApplication must be
' set before the form loads, because loading, picking and filling all go through m_olApp. FillGrid
' keeps each contact's entry ID in hidden column 0, and the click handler reads it back to fetch
' the item through the folder's session.
Option Strict Off
Option Explicit On

Imports Microsoft.Office.Interop
Imports System.Runtime.InteropServices
imports ElnetoShared.CYSUtil

Friend Class frmViewJournaling
	Inherits System.Windows.Forms.Form
	
    ''' <summary>
    ''' Settings section under the application title that holds the three saved folder values.
    ''' </summary>
    Private Const m_section As String = "JournalAllContacts"
    Const m_friendlyName As String = "Journal All Contacts"
    ''' <summary>
    ''' Folder currently shown. While it is Nothing, FillGrid leaves the grid untouched.
    ''' </summary>
    Private m_folder As Outlook.MAPIFolder
    Private m_olApp As Outlook.Application
	Public WriteOnly Property OutlookApplication() As Outlook.Application
		Set(ByVal value As Outlook.Application)
			
			' Only the first non-null assignment is kept. Later sets are ignored until cmdExit
			' clears m_olApp.
			If m_olApp Is Nothing Then
				m_olApp = value
			End If
			
		End Set
	End Property
	Private Sub cmdChooseFolder_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdChooseFolder.Click
		
		Dim olNs As Outlook.NameSpace
		Dim activeFolder As Outlook.MAPIFolder
				
		olNs = m_olApp.GetNamespace("MAPI")
		activeFolder = olNs.PickFolder
        
		' PickFolder returns Nothing when the user cancels, so the label, current folder and saved
		' settings stay as they were.
		If Not activeFolder Is Nothing Then
			lblFolder.Text = activeFolder.Name
            m_folder = activeFolder
            ' FillGrid traps its own errors, so the settings below are still saved even if loading
            ' the contacts fails.
            FillGrid()

            Call SaveSetting(YSUtil_GetAppTitle(), m_section, "ViewJournalFolderName", m_folder.Name)
            ' The entry ID and store ID together let the load event reopen this folder with
            ' GetFolderFromID. The saved name only fills the label.
            Call SaveSetting(YSUtil_GetAppTitle(), m_section, "ViewJournalFolderEntryId", m_folder.EntryID)
            Call SaveSetting(YSUtil_GetAppTitle(), m_section, "ViewJournalFolderStoreId", m_folder.StoreID)
        End If
		
		activeFolder = Nothing
		olNs = Nothing
		
	End Sub

    Private Sub cmdExit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdExit.Click
        m_folder = Nothing
        m_olApp = Nothing
        Me.Close()
    End Sub

	Private Sub frmViewJournaling_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		
		Dim entryId As String
        Dim storeId As String
        Dim folderName As String
		Dim olNs As Outlook.NameSpace
		
        On Error GoTo ErrHandler
        
        entryId = GetSetting(YSUtil_GetAppTitle(), m_section, "ViewJournalFolderEntryId", "Not Found")
        storeId = GetSetting(YSUtil_GetAppTitle(), m_section, "ViewJournalFolderStoreId", "Not Found")
		' Only the entry ID is tested for the "Not Found" default. A missing store ID is passed
		' through as that text.
		If  entryId = "Not Found" Then
			' Runs the picker through the click handler, which already fills the grid when a
			' folder is chosen. FillGrid then runs again below.
			cmdChooseFolder_Click(cmdChooseFolder, New System.EventArgs())
		Else
			folderName = GetSetting(YSUtil_GetAppTitle(), m_section, "ViewJournalFolderName", "Unknown")
			lblFolder.Text = folderName
			olNs = m_olApp.GetNamespace("MAPI")
            ' If the saved folder can no longer be opened, the error jumps to ErrHandler, FillGrid
            ' is skipped and the grid stays empty.
            m_folder = olNs.GetFolderFromID(entryId, storeId)
			
		End If

		FillGrid()
		
        Exit Sub
ErrHandler: 
            Call YSUtil_MsgBox("Error occurred.  Reason: " & Err.Description, _
                                vbOKOnly, "JournalAllContacts.frmViewJournaling.Form_Load")
	End Sub
	
	''' <summary>
	''' Resets the grid to the header row and defines seven columns. Their order must match the
	''' tab-separated rows built in FillGrid and the columns 0 and 1 read by the click handler.
	''' </summary>
	Private Sub InitializeGrid(ByRef rowCount As Integer)
		
		grdContacts.Clear(C1.Win.C1FlexGrid.ClearFlags.UserData)
		grdContacts.Rows = 1
		
		grdContacts.Row = 0 'grid header row
		
		grdContacts.Col = 0
		' Zero width hides the entry ID while keeping it readable through TextMatrix.
		grdContacts.ColWidth(0) = 0
		grdContacts.ColDataType(0) = GetType(String)
		grdContacts.Text = "EntryId"
		
		grdContacts.Col = 1
		grdContacts.ColWidth(1) = 75
		' A Boolean column shows check boxes, so the "True"/"False" text added in FillGrid becomes
		' the checked state that CellChecked reads.
		grdContacts.ColDataType(1) = GetType(Boolean) 'Boolean
		grdContacts.Text = "Journaling On"
		
		grdContacts.Col = 2
		grdContacts.ColWidth(2) = 80
		grdContacts.ColDataType(2) = GetType(String)
		grdContacts.Text = "First Name"
		
		grdContacts.Col = 3
		grdContacts.ColWidth(3) = 100
		grdContacts.ColDataType(3) = GetType(String)
		grdContacts.Text = "Last Name"
		
		
		grdContacts.Col = 4
		grdContacts.ColWidth(4) = 110
		grdContacts.ColDataType(4) = GetType(String)
		grdContacts.Text = "Company"
	
		grdContacts.Col = 5
		grdContacts.ColWidth(5) = 110
		grdContacts.ColDataType(5) = GetType(String)
		grdContacts.Text = "Category"

		grdContacts.Col = 6
		grdContacts.ColWidth(6) = 90
		grdContacts.ColDataType(6) = GetType(String)
		grdContacts.Text = "Email Address"


	End Sub
	
	Private Sub FillGrid()

		Dim objCount As Integer
		Dim obj As Object
		Dim olItems As Outlook.Items
		
		Dim safeContact As Object
        Dim contact As Outlook.ContactItem
		
        On Error GoTo ErrHandler
        
        ' Buttons stay disabled while loading and are re-enabled on both the normal path and the
        ' error path.
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
		lblLoading.Text = "Loading..."
        cmdChooseFolder.Enabled = False
        cmdExit.Enabled = False
        If Not m_folder Is Nothing Then
            ' A folder of another default type only shows a message, and the grid keeps its
            ' previous rows.
            If m_folder.DefaultItemType = Outlook.OlItemType.olContactItem Then
                olItems = m_folder.Items
                grdContacts.Clear()
                InitializeGrid(olItems.Count)
                ProgressBar1.Minimum = 1
                ProgressBar1.Maximum = olItems.Count
                ' Outlook Items collections are 1-based, so a folder of 3 items is read as Item(1)
                ' to Item(3).
                For objCount = 1 To olItems.Count
                    obj = olItems.Item(objCount)
                    ' Items of any other type add no row and do not advance the progress bar.
                    If TypeName(obj) = "ContactItem" Then
                        contact = obj
                        ' Contact fields are read through this late-bound wrapper object rather
                        ' than directly from the ContactItem.
                        safeContact = CreateObject("SSOutlook.SSSafeContactItem")
						
                        safeContact.Item = contact
                        ProgressBar1.Value = objCount
                        ProgressBar1.Refresh()
                        ' DoEvents lets the form repaint and handle input while a large folder is
                        ' loading; Choose Folder and Exit stay disabled until the grid is filled.
                        System.Windows.Forms.Application.DoEvents()
                        
                        ' Journal picks the "True" or "False" text for column 1. For example, a
                        ' contact with journaling on and no Exchange address gives EntryId,
                        ' "True", first name, last name, company, categories and Email1Address,
                        ' split by tabs into columns 0 to 6.
                        If safeContact.Journal = True Then
                            ' For address type "EX" the display name is shown instead of the raw
                            ' address.
                            If safeContact.Email1AddressType = "EX" Then
                                grdContacts.AddItem(safeContact.EntryId & vbTab & "True" & vbTab & _
                                                    safeContact.FirstName & vbTab & _
                                                    safeContact.LastName & vbTab & _
                                                    safeContact.CompanyName & vbTab & _
                                                    safeContact.Categories & vbTab & _
                                                    safeContact.Email1DisplayName & vbTab)
                            Else
                                grdContacts.AddItem(safeContact.EntryId & vbTab & "True" & vbTab & _
                                                    safeContact.FirstName & vbTab & _
                                                    safeContact.LastName & vbTab & _
                                                    safeContact.CompanyName & vbTab & _
                                                    safeContact.Categories & vbTab & _
                                                    safeContact.Email1Address & vbTab)
                            End If
                        Else
                            If safeContact.Email1AddressType = "EX" Then
                                grdContacts.AddItem(safeContact.EntryId & vbTab & "False" & vbTab & _
                                                    safeContact.FirstName & vbTab & _
                                                    safeContact.LastName & vbTab & _
                                                    safeContact.CompanyName & vbTab & _
                                                    safeContact.Categories & vbTab & _
                                                    safeContact.Email1DisplayName)
                            Else
                                grdContacts.AddItem(safeContact.EntryId & vbTab & "False" & vbTab & _
                                                    safeContact.FirstName & vbTab & _
                                                    safeContact.LastName & vbTab & _
                                                    safeContact.CompanyName & vbTab & _
                                                    safeContact.Categories & vbTab & _
                                                    safeContact.Email1Address)
                            End If
                        End If
                        
                        safeContact = Nothing
                    End If
                    obj = Nothing
                Next objCount
            Else
                MsgBox(m_folder.Name & " does not contain contacts", , "Contacts not found")
            End If
        End If
        lblLoading.Text = ""
        ' Returns the progress bar to its start so the next load begins from an empty bar.
        ProgressBar1.Value = ProgressBar1.Minimum
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        cmdChooseFolder.Enabled = True
        cmdExit.Enabled = True
        Exit Sub
ErrHandler: 
        ' Restores the cursor and buttons so the form stays usable after a failed load.
        MsgBox("Error Occurred.  Reason: " & Err.Description)
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        cmdChooseFolder.Enabled = True
        cmdExit.Enabled = True
    End Sub
	
    Private Sub grdContacts_ClickEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles grdContacts.Click
		
		Dim journalSetting As Boolean
        Dim safeContact As Object
		Dim itemEntryId As String
        Dim olNs As Outlook.NameSpace
        Dim contactItem As Outlook.ContactItem
        
        On Error GoTo ErrHandler

        ' Row 0 is the header, so clicking it changes nothing.
        If grdContacts.RowSel > 0 Then
            itemEntryId = grdContacts.TextMatrix(grdContacts.RowSel, 0)
            ' The folder's session resolves the hidden entry ID, so a row only works while
            ' m_folder is the folder the grid was filled from.
            olNs = m_folder.Session
            contactItem = olNs.GetItemFromID(itemEntryId)
            olNs = Nothing
            If Not contactItem Is Nothing Then
                safeContact = CreateObject("SSOutlook.SSSafeContactItem")
                safeContact.Item = contactItem

                ' Pointing Col and Row at the check box cell of the selected row makes CellChecked
                ' read that row's flag whichever column was clicked.
                grdContacts.Col = 1
                grdContacts.Row = grdContacts.RowSel

                journalSetting = False
                If grdContacts.CellChecked() = C1.Win.C1FlexGrid.Classic.CellCheckedSettings.flexChecked Then
                    journalSetting = True
                End If
                ' Saves only on a real change. For example, ticking a box for a contact whose
                ' Journal is False sets it to True and saves, while clicking a name cell leaves
                ' the flag equal and saves nothing.
                If safeContact.Journal <> journalSetting Then
                    safeContact.Journal = journalSetting
                    safeContact.Save()
                End If
                safeContact = Nothing
            End If
            contactItem = Nothing
        End If
        Exit Sub
ErrHandler: 
        Call YSUtil_MsgBox("Error occurred.  Reason: " & Err.Description, _
                           vbOKOnly, "JournalAllContacts.frmViewJournaling.GridClick")
	End Sub
	
End Class
