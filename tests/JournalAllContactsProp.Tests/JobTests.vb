Imports System.IO
Imports System.Windows.Forms
Imports Xunit

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' One test a job of shared/JOBS.md, then one a group of the rules that the jobs rest on.
''' </summary>
Public Class JobTests
    Inherits PageHarness

    ''' <summary>
    ''' Grid columns of the view-journaling dialog, joined with "|" as GridRows joins cells; Carl's
    ''' address type is EX, so his e-mail cell shows his display name, while Anna's SMTP address is
    ''' shown as it is.
    ''' </summary>
    Private Const m_header As String = "EntryId|Journaling On|First Name|Last Name|Company|Category|Email Address"
    Private Const m_carl As String = "C-1|False|Carl|Dunn|Northwind|Clients|Carl Dunn"
    Private Const m_anna As String = "C-2|True|Anna|Berg|Berg Ltd|VIP|anna@berg.example"

    ''' <summary>
    ''' Saves a one-entry folder list for F-2 (Contacts in store S-1), which holds contacts C-1 and
    ''' C-2 and the distribution list D-1.
    ''' </summary>
    Private Shared Sub SaveContactsFolder()
        SaveSettings("FolderCount", "1", "FolderName1", "Contacts", "FolderEntryId1", "F-2", "FolderStoreId1", "S-1")
    End Sub

    ''' <summary>
    ''' Saves F-2 as the folder the view-journaling dialog loads when it opens.
    ''' </summary>
    Private Shared Sub SaveViewFolder()
        SaveSettings("ViewJournalFolderName", "Contacts", "ViewJournalFolderEntryId", "F-2", "ViewJournalFolderStoreId", "S-1")
    End Sub

    <Fact>
    Public Sub OpenPage_ListsTheSavedFoldersAndIsNotDirty()
        ' Two saved entries should come back in index order, and loading them with no dialog shown
        ' leaves the page clean.
        SaveSettings("FolderCount", "2", "FolderName1", "Contacts", "FolderEntryId1", "F-2", "FolderStoreId1", "S-1",
                     "FolderName2", "Old Contacts", "FolderEntryId2", "F-10", "FolderStoreId2", "S-2")
        Open()

        Assert.Equal({"Contacts", "Old Contacts"}, FolderList())
        Assert.False(Page.Dirty)
        Assert.Empty(Messages)
    End Sub

    <Fact>
    Public Sub ChooseFolder_ReplacesTheListAndTellsTheHost_CancelChangesNothing()
        SaveContactsFolder()
        Open()

        ' Answers are queued before the press; the timer gives this one to the folder picker,
        ' which selects Other Contacts and presses OK.
        Answer("OK", "Other Contacts")
        Press("cmdAutoChooseFolder")
        Assert.Equal({"Other Contacts"}, FolderList())
        Assert.True(Control("cmdApply").Enabled)

        ' Inbox is selected but the picker is cancelled, so the list keeps its last folder.
        Answer("Cancel", "Inbox")
        Press("cmdAutoChooseFolder")
        Assert.Equal({"Other Contacts"}, FolderList())
    End Sub

    <Fact>
    Public Sub ChooseMultiFolders_PromptsWithString35AndRebuildsTheList_CancelChangesNothing()
        Dim prompt As String = ""
        Open()

        ' This answer keeps the dialog's label text before it checks two folders and presses OK.
        Answer(Sub(dialog As Form)
                   prompt = String.Join("", dialog.Controls.OfType(Of Label)().Select(Function(label) label.Text))
                   Choose(dialog, "Contacts", "Old Contacts")
                   PressLater(dialog, "OK")
               End Sub)
        Press("cmdAutoChooseMultiFolder")
        Assert.Equal("Choose the folders whose contacts are journaled:", prompt)
        Assert.Equal({"Contacts", "Old Contacts"}, FolderList())
        Assert.True(Page.Dirty)

        Answer("Cancel", "Inbox")
        Press("cmdAutoChooseMultiFolder")
        Assert.Equal({"Contacts", "Old Contacts"}, FolderList())
    End Sub

    <Fact>
    Public Sub Apply_WritesTheFoldersToTheSettings()
        Open()
        ' Apply should write indexes 1 and 2 with the entry and store IDs of the chosen folders:
        ' F-2/S-1 and F-10/S-2.
        Answer("OK", "Contacts", "Old Contacts")
        Press("cmdAutoChooseMultiFolder")

        Press("cmdApply")

        Assert.Equal({"2", "Contacts", "F-2", "S-1", "Old Contacts", "F-10", "S-2"},
                     {Setting("FolderCount"), Setting("FolderName1"), Setting("FolderEntryId1"), Setting("FolderStoreId1"),
                      Setting("FolderName2"), Setting("FolderEntryId2"), Setting("FolderStoreId2")})
    End Sub

    <Fact>
    Public Sub LoadValues_RebuildsTheListFromTheSettings()
        Open()
        ' The settings are saved after Open, so only LoadValues can bring Contacts into the list.
        SaveContactsFolder()

        Page.LoadValues()

        Assert.Equal({"Contacts"}, FolderList())
    End Sub

    <Fact>
    Public Sub JournalOn_TurnsJournalingOnForEveryContactOfTheSavedFolder()
        SaveContactsFolder()
        Open()

        Answer("OK")
        Press("cmdConvert")

        ' D-1 is in the same folder but is not a contact, so the count is 2.
        Assert.Equal({"Turned on journaling for 2 contacts in 1 folder"}, Messages)
        Assert.Equal({"True", "True"}, {Journal("C-1"), Journal("C-2")})
    End Sub

    <Fact>
    Public Sub JournalOff_TurnsJournalingOffForEveryContactOfTheSavedFolder()
        SaveContactsFolder()
        Open()

        Answer("OK")
        ' C-1 starts False and C-2 True, so only C-2 must change.
        Press("cmdRevert")

        Assert.Equal({"Turned off journaling for 2 contacts in 1 folder"}, Messages)
        Assert.Equal({"False", "False"}, {Journal("C-1"), Journal("C-2")})
    End Sub

    <Fact>
    Public Sub ViewJournaling_WithUnappliedChanges_AsksForApply()
        Open()
        ' Choosing a folder without Apply leaves the page dirty, and cmdView then shows a message
        ' box instead of the dialog.
        Answer("OK", "Contacts")
        Press("cmdAutoChooseFolder")

        Answer("OK")
        Press("cmdView")

        Assert.Equal({"You must click Apply before continuing."}, Messages)
    End Sub

    <Fact>
    Public Sub ViewJournalingDialog_ListsTheSavedFoldersContacts_WithNoneSavedAsksForAFolder()
        Dim rows As String() = {}
        Dim shown As Form = Nothing
        SaveViewFolder()
        Open()

        Answer(Sub(dialog As Form)
                   shown = dialog
                   rows = GridRows(dialog)
                   PressLater(dialog, "Exit")
               End Sub)
        Press("cmdView")
        ' An Exchange address shows its display name.
        Assert.Equal({m_header, m_carl, m_anna}, rows)
        ' Pressing Exit must dispose of the dialog, not just hide it.
        Assert.True(shown.IsDisposed)

        ' Deleting the whole section removes the saved view folder; the Cancel answer goes to the
        ' folder prompt that cmdView then shows, and the dialog opens with only its header row.
        DeleteSetting(ElnetoShared.CYSUtil.YSUtil_GetAppTitle(), "JournalAllContacts")
        Answer("Cancel")
        Answer(Sub(dialog As Form)
                   rows = GridRows(dialog)
                   PressLater(dialog, "Exit")
               End Sub)
        Press("cmdView")
        Assert.Empty(Messages)
        Assert.Single(rows)
    End Sub

    <Fact>
    Public Sub ViewJournalingDialog_ChooseFolder_FillsTheGridAndSavesTheFolder()
        Dim rows As String() = {}
        Open()

        ' No view folder is saved, so cmdView first asks for one (Contacts); in the dialog, Choose
        ' Folder opens a second picker (Other Contacts), and the grid is read once the dialog can
        ' be answered again.
        Answer("OK", "Contacts")
        Answer(Sub(dialog As Form) PressLater(dialog, "Choose Folder"))
        Answer("OK", "Other Contacts")
        Answer(Sub(dialog As Form)
                   rows = GridRows(dialog)
                   PressLater(dialog, "Exit")
               End Sub)
        Press("cmdView")

        Assert.Equal({m_header, "C-3|False|Gus|Hale|Hale Supplies||gus@hale.example"}, rows)
        ' The folder chosen inside the dialog replaces the saved view folder: F-3 in store S-1.
        Assert.Equal({"Other Contacts", "F-3", "S-1"},
                     {Setting("ViewJournalFolderName"), Setting("ViewJournalFolderEntryId"), Setting("ViewJournalFolderStoreId")})

        ' Choose Folder pressed while the saved folder is loading opens no folder picker.
        rows = {}
        ' The click is queued for the newest form when messages are next pumped, while Other
        ' Contacts is still loading, and the grid answer is queued only then; a picker opened by
        ' the click would take that answer, and the rows would not be read.
        Host.BeginInvoke(New MethodInvoker(Sub()
                                               CType(Application.OpenForms.Cast(Of Form)().Last().Controls("cmdChooseFolder"), Button).PerformClick()
                                               Answer(Sub(dialog As Form)
                                                          rows = GridRows(dialog)
                                                          PressLater(dialog, "Exit")
                                                      End Sub)
                                           End Sub))
        Press("cmdView")
        Assert.Equal({m_header, "C-3|False|Gus|Hale|Hale Supplies||gus@hale.example"}, rows)
        ' An unanswered dialog would have added a note to Messages.
        Assert.Empty(Messages)
    End Sub

    <Fact>
    Public Sub ViewJournalingDialog_ClickingACheckBox_SavesTheJournalFlagOnlyWhenItChanged()
        Dim unchangedFileTime As Date
        SaveViewFolder()
        Open()

        Answer(Sub(dialog As Form)
                   ' With rows 18 pixels high, y = 18 + 9 aims at the middle of Carl's row; the
                   ' write time is set between the clicks, so a save caused by the second click on
                   ' Anna's row would change it.
                   ClickGrid(dialog, 40, 18 + 9)
                   File.SetLastWriteTimeUtc(DataFile, New Date(2000, 1, 1))
                   ClickGrid(dialog, 120, 2 * 18 + 9)
                   unchangedFileTime = File.GetLastWriteTimeUtc(DataFile)
                   PressLater(dialog, "Exit")
               End Sub)
        Press("cmdView")

        ' Carl's flag changed to True; Anna's stayed True and was not written.
        Assert.Equal({"True", "True"}, {Journal("C-1"), Journal("C-2")})
        Assert.Equal(New Date(2000, 1, 1), unchangedFileTime)
        Assert.Empty(Messages)
    End Sub

    <Fact>
    Public Sub ViewJournalingDialog_ClickingAColumnHeader_SortsByThatColumn()
        Dim rows As String() = {}
        SaveViewFolder()
        Open()

        Answer(Sub(dialog As Form)
                   ' y = 9 falls in the header row; the expected order puts Anna before Carl.
                   ClickGrid(dialog, 100, 9)
                   rows = GridRows(dialog)
                   PressLater(dialog, "Exit")
               End Sub)
        Press("cmdView")

        Assert.Equal({m_header, m_anna, m_carl}, rows)
    End Sub

    <Fact>
    Public Sub HotHelp_SendsAControlsHelpOnce_UntilTheHostResetsIt()
        Open()
        Dim help As Control = Control("lblHelp")

        ' Raise calls the protected OnMouseMove through reflection, as a real mouse move would.
        Raise(Control("cmdConvert"), "OnMouseMove", New MouseEventArgs(MouseButtons.None, 0, 5, 5, 0))
        Assert.Equal("Turn on journaling for every contact in the saved folders.", help.Text)

        help.Text = ""
        ' The control's help was already sent, so a second move leaves the cleared label empty.
        Raise(Control("cmdConvert"), "OnMouseMove", New MouseEventArgs(MouseButtons.None, 0, 6, 6, 0))
        Assert.Equal("", help.Text)

        ' Leaving the page resets the sent state, so the next move sends the same help again.
        Raise(CType(Page, Control), "OnMouseLeave", EventArgs.Empty)
        Raise(Control("cmdConvert"), "OnMouseMove", New MouseEventArgs(MouseButtons.None, 0, 5, 5, 0))
        Assert.Equal("Turn on journaling for every contact in the saved folders.", help.Text)
        Assert.Equal("ok", Page.SendPropMessage("ResetHelpText", ""))
    End Sub

    <Fact>
    Public Sub Enabled_EnablesOrDisablesTheGroupBoxes()
        Open()

        ' Setting Checked raises the change event at once, so no Run is needed.
        CType(Control("chkEnabled"), CheckBox).Checked = False
        Assert.False(Control("frameSettings").Enabled OrElse Control("frameViewJournaling").Enabled)

        CType(Control("chkEnabled"), CheckBox).Checked = True
        Assert.True(Control("frameSettings").Enabled AndAlso Control("frameViewJournaling").Enabled)
    End Sub

    <Fact>
    Public Sub Dirty_IsSetByAFolderChangeAndClearedByApply()
        Open()
        Answer("OK", "Contacts")
        Press("cmdAutoChooseFolder")
        Assert.True(Page.Dirty)

        ' Apply clears the dirty flag and disables the Apply button itself.
        Press("cmdApply")
        Assert.False(Page.Dirty)
        Assert.False(Control("cmdApply").Enabled)
    End Sub

    <Fact>
    Public Sub Settings_IncompleteIndexesAreSkipped_ABadCountIsReported_OldEntriesStayUnread()
        ' 1 lacks its name, 2 is complete, 3 lacks its entry ID, 4 lacks its store ID.
        SaveSettings("FolderCount", "4", "FolderEntryId1", "F-2", "FolderStoreId1", "S-1",
                     "FolderName2", "Other Contacts", "FolderEntryId2", "F-3", "FolderStoreId2", "S-1",
                     "FolderName3", "Ghost", "FolderStoreId3", "S-1",
                     "FolderName4", "Old Contacts", "FolderEntryId4", "F-10")
        Open()
        ' Entries 2 and 4 are listed: an entry needs a name and an entry ID, but a missing store
        ' ID does not drop it.
        Assert.Equal({"Other Contacts", "Old Contacts"}, FolderList())

        ' Journal On and Off skip 1 and 3 but count them in the summary; 4 reads its store ID as
        ' "Not Found" and can't be opened.
        Answer("Yes")
        Answer("OK")
        Press("cmdConvert")
        Answer("OK")
        Press("cmdRevert")
        Assert.Equal("Turned on journaling for 1 contacts in 4 folders", Messages(1))
        Assert.Equal("Turned off journaling for 1 contacts in 4 folders", Messages(2))
        ' Only F-3, with C-3, is processed, so C-1 and C-2 keep their starting flags.
        Assert.Equal({"False", "True"}, {Journal("C-1"), Journal("C-2")})

        ' Apply renumbers from 1; the store ID left unset is saved empty; entries 3 and 4 stay unread.
        Page.Apply()
        Page.LoadValues()
        ' Apply writes only indexes 1 and 2, so FolderName3 keeps Ghost from before.
        Assert.Equal({"2", "", "Ghost"}, {Setting("FolderCount"), Setting("FolderStoreId2"), Setting("FolderName3")})
        Assert.Equal({"Other Contacts", "Old Contacts"}, FolderList())

        ' A count that is not a number makes LoadValues report an error box, which Run lets the
        ' queued OK answer.
        SaveSettings("FolderCount", "two")
        Answer("OK")
        Run(AddressOf Page.LoadValues)
        Assert.StartsWith("Error occurred.  Reason: ", Messages.Last())
    End Sub

    <Fact>
    Public Sub Journaling_UninitializedIsTheDefaultFolder_UnopenableFoldersAreSkipped_NoStops()
        ' Entry 1 names the default folder through Uninitialized with no store ID; F-99 does not
        ' exist.
        SaveSettings("FolderCount", "4", "FolderName1", "Default", "FolderEntryId1", "Uninitialized", "FolderStoreId1", "",
                     "FolderName2", "Gone", "FolderEntryId2", "F-99", "FolderStoreId2", "S-1",
                     "FolderName3", "Other Contacts", "FolderEntryId3", "F-3", "FolderStoreId3", "S-1",
                     "FolderName4", "Old Contacts", "FolderEntryId4", "F-10", "FolderStoreId4", "S-2")
        Open()

        ' Answering No to the Yes/No box shown during Journal On stops the run: C-3 and C-4 stay
        ' False, though the summary still counts all 4 folders.
        Answer("No")
        Answer("OK")
        Press("cmdConvert")

        ' The distribution list in the default folder is neither changed nor counted.
        Assert.Equal("Turned on journaling for 2 contacts in 4 folders", Messages(1))
        Assert.Equal({"True", "True", "False", "False"}, {Journal("C-1"), Journal("C-2"), Journal("C-3"), Journal("C-4")})
    End Sub

    <Fact>
    Public Sub ViewJournalingDialog_ReportsAFolderItCantOpenAndOneWithoutContacts()
        Dim buttons As String() = {}
        ' F-99 does not exist, so opening the dialog first raises an error box, which must offer
        ' only OK.
        SaveSettings("ViewJournalFolderName", "Gone", "ViewJournalFolderEntryId", "F-99", "ViewJournalFolderStoreId", "S-1")
        Open()

        Answer(Sub(box As Form)
                   buttons = box.Controls.OfType(Of Button)().Select(Function(b) b.Text).ToArray()
                   PressLater(box, "OK")
               End Sub)
        Answer(Sub(dialog As Form) PressLater(dialog, "Choose Folder"))
        ' Inbox holds mail, so choosing it raises a second box, answered by the next OK, before
        ' the dialog is closed with Exit.
        Answer("OK", "Inbox")
        Answer("OK")
        Answer(Sub(dialog As Form) PressLater(dialog, "Exit"))
        Press("cmdView")

        Assert.StartsWith("Error occurred.  Reason: ", Messages(0))
        Assert.Equal({"OK"}, buttons)
        Assert.Equal("Inbox does not contain contacts", Messages(1))
        Assert.Equal(2, Messages.Count)
    End Sub

End Class
