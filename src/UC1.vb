' Stores a list of Outlook folders in the user's settings and turns the journaling flag on or off
' for every contact in the saved folders. LoadValues reads the list from settings into
' m_autoFolderList and the list box. The two choose-folder buttons replace that list and mark the
' page dirty, and Apply, called by the host, writes it back. The convert and revert buttons read
' the saved settings again, not the in-memory list, so a new pick only takes effect after Apply.
' Mouse-move and Enter events send control names to HandleMouseMove, which pushes localized help
' text to the host. SetHost must run before any handler that uses m_host.
Imports Microsoft.Office.Interop

Imports System.Runtime.InteropServices
Imports ElnetoShared
Imports ElnetoShared.CYSUtil

''' <summary>
''' Registered for COM under the ProgID above and driven by the host through IModulePropAPI.
''' </summary>
<ProgId("UC1_NET.UC1")> Public Class UC1

    Implements ElnetoInterfaceEngine.IModulePropAPI

    ''' <summary>
    ''' Used as the registry section for every setting below, as the language-string section at
    ''' load, and as the prefix of error captions.
    ''' </summary>
    Private Const m_section As String = "JournalAllContacts"
    ''' <summary>
    ''' Title of the plain message boxes shown to the user.
    ''' </summary>
    Private Const m_friendlyName As String = "Journal All Contacts"

    ''' <summary>
    ''' Late-bound host object; the code calls its OutlookApplication, Engine, OnStatusChange and
    ''' SetHotHelp members.
    ''' </summary>
    Private m_host As Object
    ''' <summary>
    ''' Set by SetDirty, cleared by Apply and at the end of load; cmdView_Click refuses to open
    ''' while it is set.
    ''' </summary>
    Private m_isDirty As Boolean
    ''' <summary>
    ''' True only while the Load handler runs, so that filling controls from settings does not count
    ''' as a user edit.
    ''' </summary>
    Private m_initializing As Boolean
    ''' <summary>
    ''' 1-based Collection of CFolder objects (Name, EntryId, StoreId) mirroring the list box; if it
    ''' is Nothing, Apply saves a folder count of 0.
    ''' </summary>
    Private m_autoFolderList As Collection
    ''' <summary>
    ''' Name of the control whose help was last pushed, so repeated mouse-move events over the same
    ''' control do not resend it.
    ''' </summary>
    Private m_lastHotHelp As String
    ''' <summary>
    ''' Sent to the host together with each help text; RefreshErrorState resets it to empty.
    ''' </summary>
    Private m_errorState As String
    ''' <summary>
    ''' Help strings keyed by control Name, built by LoadHelpText.
    ''' </summary>
    Private m_helpTexts As Collection
    ''' <summary>
    ''' Filled by YSUtil_LoadLanguageStrings at load and read by number through
    ''' YSUtil_GetHelpForControl.
    ''' </summary>
    Private m_langStrings As Collection

    ''' <summary>
    ''' During initialization neither the flag is set nor the host notified, but the help and error
    ''' state is refreshed either way.
    ''' </summary>
    Private Sub SetDirty()
        On Error GoTo ErrHandler

        If Not m_initializing Then
            m_isDirty = True
            If Not m_host Is Nothing Then
                m_host.OnStatusChange()
            End If
        End If

        RefreshErrorState()
        Exit Sub

ErrHandler:
        YSUtil_MsgBox("Error occurred.  Reason: " & Err.Description, MsgBoxStyle.OkOnly, m_section & ".SetDirty")
    End Sub

    ''' <summary>
    ''' The picker receives m_autoFolderList, and the list box is then rebuilt from that same
    ''' collection, so the collection holds the chosen folders after a confirmed pick. Language
    ''' string 35 is passed to the picker.
    ''' </summary>
    Private Sub cmdAutoChooseMultiFolder_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAutoChooseMultiFolder.Click
        On Error GoTo ErrHandler
        Dim theEntryId As String

        'Get the folder to be auto journaled
        Dim theMapi As CExtendedMAPIProperties
        theMapi = New CExtendedMAPIProperties
        Dim theFolder As CFolder
        Dim theName As String
        Dim theStoreId As String
        Dim i As Integer

        Dim theApp As Outlook.Application = m_host.OutlookApplication

        If theMapi.PickOutlookFolders(theApp, True, m_autoFolderList, YSUtil_GetHelpForControl(m_langStrings, 35)) Then

            lstAutoFolderList.ClearItems()

            ' Rebuilds the list box in collection order; Collection indexes start at 1.
            For i = 1 To m_autoFolderList.Count

                theEntryId = m_autoFolderList.Item(i).EntryId
                theStoreId = m_autoFolderList.Item(i).StoreId
                theName = m_autoFolderList.Item(i).Name

                lstAutoFolderList.AddItem(theName)

                theFolder = New CFolder
                theFolder.Name = theName
                theFolder.EntryId = theEntryId
                theFolder.StoreId = theStoreId
                theFolder = Nothing
            Next i

            ' Runs only when the picker returns True, so a cancelled pick leaves the list and the
            ' dirty flag unchanged.
            SetDirty()
        End If

        Exit Sub

ErrHandler:

        YSUtil_MsgBox("Error occurred.  Reason: " & Err.Description, MsgBoxStyle.OkOnly, m_section & ".AutoChooseMultiFolderButton")

    End Sub

    ''' <summary>
    ''' Picks a single folder with Outlook's own dialog and replaces the whole list with it.
    ''' </summary>
    Private Sub cmdAutoChooseFolder_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAutoChooseFolder.Click
        Dim theEntryId As String

        On Error GoTo ErrHandler

        'Get the folder to be auto journaled
        Dim theApp As Outlook.Application = m_host.OutlookApplication

        With theApp.GetNamespace("MAPI")

            Dim theFolder As CFolder

            ' PickFolder returns Nothing when the dialog is cancelled; focus then goes back to the
            ' button in either case.
            Dim theOutlookFolder As Outlook.MAPIFolder = .PickFolder()
            cmdAutoChooseFolder.Focus()

            If Not theOutlookFolder Is Nothing Then

                lstAutoFolderList.ClearItems()

                theEntryId = theOutlookFolder.EntryID
                Dim theStoreId As String = theOutlookFolder.StoreID
                Dim theName As String = theOutlookFolder.Name

                lstAutoFolderList.AddItem(theName)

                theFolder = New CFolder
                theFolder.Name = theName
                theFolder.EntryId = theEntryId
                ' An empty store ID is left unassigned on the CFolder; LoadValues treats an empty
                ' stored value the same way.
                If theStoreId <> "" Then
                    theFolder.StoreId = theStoreId
                End If
                ' A fresh collection replaces any earlier multi-folder selection instead of
                ' appending to it.
                m_autoFolderList = Nothing
                m_autoFolderList = New Collection
                m_autoFolderList.Add(theFolder)
                theFolder = Nothing

                SetDirty()

            End If
            theOutlookFolder = Nothing

        End With

        Exit Sub

ErrHandler:

        YSUtil_MsgBox("Error occurred.  Reason: " & Err.Description, MsgBoxStyle.OkOnly, m_section & ".AutoChooseFolderButton")
        ' Clears the error after reporting it, so no error state is left pending when the handler
        ' exits.
        Err.Clear()

    End Sub

    ''' <summary>
    ''' Works from the saved settings, not from m_autoFolderList: for each index i from 1 to
    ''' FolderCount it reads FolderName{i}, FolderEntryId{i} and FolderStoreId{i}. With FolderCount
    ''' "2", it reads FolderName1 and FolderName2 and their matching keys.
    ''' </summary>
    Private Sub cmdConvert_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdConvert.Click
        'Convert to auto journal
        Dim doJournaling As Boolean

        Dim vContact As Object
        Dim safeContact As Object

        Dim convertedCount As Integer
        Dim theUserSelectedFolder As Outlook.MAPIFolder
        Dim theFolder As Outlook.MAPIFolder
        Dim theEngine As ElnetoInterfaceEngine.IEngineAPI
        Dim numberOfFolders As Integer
        Dim i As Integer
        Dim comStore As String
        Dim comFolderName As String
        Dim comEntryId As String
        Dim lastLine As Integer

        On Error GoTo ErrHandler

        ' lastLine is a step marker updated as the work proceeds; the error handler reports it to
        ' show how far the run got.
        lastLine = 2

        Dim theApp As Outlook.Application = m_host.OutlookApplication

        lastLine = 4

        With theApp.GetNamespace("MAPI")

            ' The default Contacts folder is kept so each saved folder's entry ID can be compared
            ' with it.
            theUserSelectedFolder = .GetDefaultFolder(Outlook.OlDefaultFolders.olFolderContacts)

            lastLine = 6

            ' A missing key yields "0": the loop is skipped, but the summary still says 0 folders.
            ' A non-numeric stored value makes CInt raise an error, which goes to ErrHandler.
            numberOfFolders = CInt(GetSetting(YSUtil_GetAppTitle(), m_section, "FolderCount", "0"))

            convertedCount = 0

            For i = 1 To numberOfFolders

                comFolderName = GetSetting(YSUtil_GetAppTitle(), m_section, "FolderName" & CStr(i), "Not Found")
                comEntryId = GetSetting(YSUtil_GetAppTitle(), m_section, "FolderEntryId" & CStr(i), "Not Found")
                comStore = GetSetting(YSUtil_GetAppTitle(), m_section, "FolderStoreId" & CStr(i), "Not Found")

                ' Entries missing a name or an entry ID are skipped without notice; VB's And
                ' evaluates both comparisons.
                If comFolderName <> "Not Found" And comEntryId <> "Not Found" Then
                    ' The "Uninitialized" entry ID is resolved at run time to the current default
                    ' Contacts folder and its store.
                    If comEntryId = "Uninitialized" Then
                        With .GetDefaultFolder(Outlook.OlDefaultFolders.olFolderContacts)
                            comEntryId = .EntryID
                            comStore = .StoreID
                        End With
                    End If

                    lblFolderName.Text = "Folder: " & comFolderName
                    lblFolderName.Visible = True
                    lblFolderName.Refresh()

                    lastLine = 10
                    ' The engine resolves the folder from its entry and store IDs; if it returns
                    ' Nothing, the folder is skipped silently.
                    theEngine = m_host.Engine
                    theFolder = theEngine.YSGetFolder(comEntryId, comStore)
                    theEngine = Nothing
                    If Not theFolder Is Nothing Then
                        'If folder is the default contacts folder
                        If theFolder.EntryID = theUserSelectedFolder.EntryID Then
                            'Do nothing
                        Else
                            ' Choosing No leaves the whole folder loop, so any later folders are
                            ' not processed; the summary still reports numberOfFolders.
                            Select Case MsgBox("Note: By default, journaling only works for contacts in your default Contacts folder." & vbCrLf & "Would you like to continue?", MsgBoxStyle.YesNo, m_friendlyName)
                                Case MsgBoxResult.Yes
                                    'Do nothing
                                Case MsgBoxResult.No
                                    Exit For
                            End Select
                        End If

                        With theFolder.Items
                            ' The bar runs from 1 to the item count, so its value can track the
                            ' 1-based item index j directly.
                            ProgressBar1.Minimum = 1
                            ProgressBar1.Maximum = .Count
                            ProgressBar1.Enabled = True
                            For j As Integer = 1 To .Count

                                ProgressBar1.Value = j
                                ProgressBar1.Refresh()

                                vContact = .Item(j)

                                ' Only contact items are touched; distribution lists and other
                                ' item types in the folder fail this TypeName test and are
                                ' skipped.
                                If TypeName(vContact) = "ContactItem" Then

                                    lastLine = 11

                                    Dim theContact As Outlook.ContactItem
                                    theContact = CType(vContact, Outlook.ContactItem)

                                    ' The contact is wrapped in a COM object created by its
                                    ' ProgID, and the Journal flag is set and saved through that
                                    ' wrapper rather than on the ContactItem directly.
                                    safeContact = CreateObject("SSOutlook.SSSafeContactItem")
                                    safeContact.Item = theContact

                                    doJournaling = True
                                    lastLine = 12

                                    'Please use Interop to grab these next two options so they are safe
                                    safeContact.Journal = True

                                    If doJournaling Then
                                        lastLine = 18
                                        safeContact.Save()
                                        ' convertedCount keeps growing across all folders, so the
                                        ' summary is a grand total of saved contacts.
                                        convertedCount = convertedCount + 1
                                    End If

                                    theContact = Nothing
                                    safeContact = Nothing
                                End If
                                vContact = Nothing
                            Next j
                        End With
                    End If
                    theFolder = Nothing
                End If
            Next i
            ' The progress UI is reset only after normal completion; an error goes straight to
            ' ErrHandler and leaves the bar and label as they were.
            ProgressBar1.Value = ProgressBar1.Minimum
            lblFolderName.Visible = False
            ProgressBar1.Enabled = False
            ' Picks the singular or plural wording, e.g. 1 gives "folder" and 0 or 3 give
            ' "folders".
            If numberOfFolders = 1 Then
                MsgBox("Turned on journaling for " & convertedCount & " contacts in " & numberOfFolders & " folder", MsgBoxStyle.OkOnly, m_friendlyName)
            Else
                MsgBox("Turned on journaling for " & convertedCount & " contacts in " & numberOfFolders & " folders", MsgBoxStyle.OkOnly, m_friendlyName)
            End If
        End With

        Exit Sub

ErrHandler:

        ' The handler has no Resume, so the first error ends the whole run. safeContact is
        ' released after each contact, so a non-Nothing wrapper means the failure happened while
        ' handling that contact, and its name is added to the message; otherwise the folder name
        ' is used if one was read.
        If Not safeContact Is Nothing Then

            YSUtil_MsgBox("Error occurred.  LastLineNumber: " & CStr(lastLine) & "  Folder: " & comFolderName & "  Contact: " & safeContact.FullNameAndCompany & "  Reason: " & Err.Description, MsgBoxStyle.OkOnly, m_section & ".cmdConvert")
        ElseIf comFolderName <> "" Then

            YSUtil_MsgBox("Error occurred.  LastLineNumber: " & CStr(lastLine) & "  Folder: " & comFolderName & "  Reason: " & Err.Description, MsgBoxStyle.OkOnly, m_section & ".cmdConvert")
        Else

            YSUtil_MsgBox("Error occurred.  LastLineNumber: " & CStr(lastLine) & "  Reason: " & Err.Description, MsgBoxStyle.OkOnly, m_section & ".cmdConvert")
        End If

    End Sub

    ''' <summary>
    ''' Follows the same settings-driven loop as cmdConvert_Click but clears the Journal flag, and
    ''' has no default-folder prompt, so every resolved folder is processed.
    ''' </summary>
    Private Sub cmdRevert_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdRevert.Click

        'Toggle off the automatic building of journal logs for contacts
        Dim doJournaling As Boolean
        Dim vContact As Object
        Dim safeContact As Object
        Dim convertedCount As Integer
        Dim numberOfFolders As Integer
        Dim comFolderName As String
        Dim comEntryId As String
        Dim comStore As String
        Dim theFolder As Outlook.MAPIFolder
        Dim theEngine As ElnetoInterfaceEngine.IEngineAPI
        Dim i As Integer
        Dim lastLine As Integer

        On Error GoTo ErrHandler

        lastLine = 2
        Dim theApp As Outlook.Application = m_host.OutlookApplication
        lastLine = 4

        With theApp.GetNamespace("MAPI")
            lastLine = 6
            ' As in convert, a missing FolderCount gives "0" and a non-numeric value raises into
            ' ErrHandler.
            numberOfFolders = CInt(GetSetting(YSUtil_GetAppTitle(), m_section, "FolderCount", "0"))

            convertedCount = 0

            For i = 1 To numberOfFolders

                comFolderName = GetSetting(YSUtil_GetAppTitle(), m_section, "FolderName" & CStr(i), "Not Found")
                comEntryId = GetSetting(YSUtil_GetAppTitle(), m_section, "FolderEntryId" & CStr(i), "Not Found")
                comStore = GetSetting(YSUtil_GetAppTitle(), m_section, "FolderStoreId" & CStr(i), "Not Found")

                If comFolderName <> "Not Found" And comEntryId <> "Not Found" Then
                    ' The same "Uninitialized" entry maps to the default Contacts folder.
                    If comEntryId = "Uninitialized" Then
                        With .GetDefaultFolder(Outlook.OlDefaultFolders.olFolderContacts)
                            comEntryId = .EntryID
                            comStore = .StoreID
                        End With
                    End If

                    lblFolderName.Text = "Folder: " & comFolderName
                    lblFolderName.Visible = True
                    lblFolderName.Refresh()

                    lastLine = 10
                    theEngine = m_host.Engine
                    theFolder = theEngine.YSGetFolder(comEntryId, comStore)
                    theEngine = Nothing

                    If Not theFolder Is Nothing Then
                        With theFolder.Items
                            ProgressBar1.Minimum = 1
                            ProgressBar1.Maximum = .Count
                            ProgressBar1.Enabled = True
                            For j As Integer = 1 To .Count

                                ProgressBar1.Value = j
                                ProgressBar1.Refresh()

                                vContact = .Item(j)
                                ' Non-contact items are skipped and are not counted.
                                If TypeName(vContact) = "ContactItem" Then
                                    lastLine = 11

                                    Dim theContact As Outlook.ContactItem
                                    theContact = CType(vContact, Outlook.ContactItem)

                                    safeContact = CreateObject("SSOutlook.SSSafeContactItem")
                                    safeContact.Item = theContact

                                    doJournaling = True

                                    lastLine = 12
                                    'Please use Interop to grab these next two options so they are safe
                                    safeContact.Journal = False

                                    If doJournaling Then
                                        lastLine = 18
                                        safeContact.Save()
                                        ' Counts saved contacts across all folders for the summary
                                        ' below.
                                        convertedCount = convertedCount + 1
                                    End If
                                    safeContact = Nothing
                                End If
                                vContact = Nothing
                            Next j
                        End With
                    End If
                    theFolder = Nothing
                End If
            Next i
            lblFolderName.Visible = False
            ProgressBar1.Value = ProgressBar1.Minimum
            ProgressBar1.Enabled = False
            If numberOfFolders = 1 Then
                MsgBox("Turned off journaling for " & convertedCount & " contacts in " & numberOfFolders & " folder", MsgBoxStyle.OkOnly, m_friendlyName)
            Else
                MsgBox("Turned off journaling for " & convertedCount & " contacts in " & numberOfFolders & " folders", MsgBoxStyle.OkOnly, m_friendlyName)
            End If

        End With


        Exit Sub

ErrHandler:

        ' Same fallback order as in convert: contact, then folder, then the bare reason.
        If Not safeContact Is Nothing Then
            YSUtil_MsgBox("Error occurred.  LastLineNumber: " & CStr(lastLine) & "  Folder: " & comFolderName & "  Contact: " & safeContact.FullNameAndCompany & "  Reason: " & Err.Description, MsgBoxStyle.OkOnly, m_section & ".cmdRevert")
        ElseIf comFolderName <> "" Then
            YSUtil_MsgBox("Error occurred.  LastLineNumber: " & CStr(lastLine) & "  Folder: " & comFolderName & "  Reason: " & Err.Description, MsgBoxStyle.OkOnly, m_section & ".cmdRevert")
        Else
            YSUtil_MsgBox("Error occurred.  LastLineNumber: " & CStr(lastLine) & "  Reason: " & Err.Description, MsgBoxStyle.OkOnly, m_section & ".cmdRevert")
        End If

    End Sub

    ''' <summary>
    ''' The viewer depends on the applied settings, so it is blocked while unsaved edits exist.
    ''' </summary>
    Private Sub cmdView_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdView.Click

        If m_isDirty Then
            MsgBox("You must click Apply before continuing.", MsgBoxStyle.OkOnly, m_friendlyName)
        Else

            Dim frmViewJournal As frmViewJournaling
            frmViewJournal = New frmViewJournaling

            ' The dialog gets the host's Outlook application, runs modally, and is disposed once
            ' it closes.
            frmViewJournal.OutlookApplication = m_host.OutlookApplication
            frmViewJournal.ShowDialog()
            frmViewJournal.Dispose()
        End If

    End Sub

    ''' <summary>
    ''' Order matters: language strings must be loaded before LoadHelpText reads them. Values load
    ''' while m_initializing is True, so SetDirty stays quiet, and the dirty flag is cleared last.
    ''' </summary>
    Private Sub UserControl_Show() Handles MyBase.Load
        m_initializing = True
        YSUtil_LoadLanguageStrings(m_langStrings, m_section)
        LoadHelpText()
        SetControlsWithLocalStrings()
        LoadValues()
        RefreshErrorState()
        m_isDirty = False
        m_initializing = False
    End Sub

    ''' <summary>
    ''' Releases the help table, the folder list and the host reference.
    ''' </summary>
    Private Sub UserControl_Terminate()
        m_helpTexts = Nothing
        m_autoFolderList = Nothing
        m_host = Nothing
    End Sub

#Region "IModulePropAPI"
    ''' <summary>
    ''' Must be called before the page is used; every Outlook and engine access goes through this
    ''' host.
    ''' </summary>
    Public Sub SetHost(ByRef theHost As Object) Implements ElnetoInterfaceEngine.IModulePropAPI.SetHost
        m_host = theHost
    End Sub

    Public ReadOnly Property Dirty() As Boolean Implements ElnetoInterfaceEngine.IModulePropAPI.Dirty
        Get

            Return m_isDirty

        End Get
    End Property

    ''' <summary>
    ''' Sets Enabled on each direct child in Me.Controls, late-bound; controls inside those
    ''' containers follow their container's state.
    ''' </summary>
    Public WriteOnly Property Enabled() As Boolean Implements ElnetoInterfaceEngine.IModulePropAPI.Enabled
        Set(ByVal Value As Boolean)
            Dim theControl As Object
            For Each theControl In Me.Controls
                theControl.Enabled = Value
            Next
        End Set
    End Property

    ''' <summary>
    ''' Writes FolderCount and then one name, entry ID and store ID per index. Keys from a longer
    ''' earlier list stay in the registry but are never read: going from 3 folders to 1 leaves
    ''' FolderName2 and FolderName3 behind, while FolderCount becomes 1.
    ''' </summary>
    Public Sub Apply() Implements ElnetoInterfaceEngine.IModulePropAPI.Apply

        If Not m_autoFolderList Is Nothing Then

            SaveSetting(YSUtil_GetAppTitle(), m_section, "FolderCount", CStr(m_autoFolderList.Count))
            For i As Integer = 1 To m_autoFolderList.Count
                SaveSetting(YSUtil_GetAppTitle(), m_section, "FolderName" & CStr(i), CStr(m_autoFolderList.Item(i).Name))
                SaveSetting(YSUtil_GetAppTitle(), m_section, "FolderEntryId" & CStr(i), CStr(m_autoFolderList.Item(i).EntryId))
                SaveSetting(YSUtil_GetAppTitle(), m_section, "FolderStoreId" & CStr(i), CStr(m_autoFolderList.Item(i).StoreId))
            Next i
        Else
            SaveSetting(YSUtil_GetAppTitle(), m_section, "FolderCount", "0")
        End If

        m_isDirty = False

    End Sub

    ''' <summary>
    ''' Rebuilds m_autoFolderList and the list box from settings. Entries without a name or an entry
    ''' ID are dropped, so the list can be shorter than FolderCount; a missing store ID defaults to
    ''' "" here and leaves StoreId unset.
    ''' </summary>
    Public Sub LoadValues() Implements ElnetoInterfaceEngine.IModulePropAPI.LoadValues

        On Error GoTo ErrHandler

        Dim lastLine As Integer
        Dim theFolder As CFolder

        lastLine = 4
        lblFolderName.Visible = False
        ProgressBar1.Enabled = False

        lastLine = 8
        ' A missing count gives "0" and an empty list; a non-numeric count raises into ErrHandler
        ' before the old list is replaced.
        Dim numberOfFolders As Integer = CInt(GetSetting(YSUtil_GetAppTitle(), m_section, "FolderCount", "0"))

        lastLine = 10
        Dim comFolderName As String, comEntryId As String, comStore As String
        m_autoFolderList = Nothing

        m_autoFolderList = New Collection

        lstAutoFolderList.ClearItems()

        For i As Integer = 1 To numberOfFolders
            comFolderName = GetSetting(YSUtil_GetAppTitle(), m_section, "FolderName" & CStr(i), "Not Found")
            If comFolderName <> "Not Found" Then
                comEntryId = GetSetting(YSUtil_GetAppTitle(), m_section, "FolderEntryId" & CStr(i), "Not Found")
                comStore = GetSetting(YSUtil_GetAppTitle(), m_section, "FolderStoreId" & CStr(i), "")
                If comEntryId <> "Not Found" Then
                    lstAutoFolderList.AddItem(comFolderName)

                    theFolder = New CFolder
                    theFolder.Name = comFolderName
                    theFolder.EntryId = comEntryId
                    If comStore <> "" Then
                        theFolder.StoreId = comStore
                    End If
                    m_autoFolderList.Add(theFolder)
                    theFolder = Nothing
                End If
            End If
        Next 'i

        Exit Sub

ErrHandler:

        YSUtil_MsgBox("Error occurred.  Reason: " & Err.Description & "  LastLineNumber: " & lastLine, MsgBoxStyle.OkOnly, m_section & ".LoadValues")

    End Sub

    ''' <summary>
    ''' Only "ResetHelpText" is acted on. Clearing m_lastHotHelp makes the next hover resend help
    ''' even for the same control. Every message gets "ok".
    ''' </summary>
    Public Function SendPropMessage(ByRef theMessage As String, ByRef theData As String) As String Implements ElnetoInterfaceEngine.IModulePropAPI.SendPropMessage
        If theMessage = "ResetHelpText" Then
            m_lastHotHelp = ""
        End If

        Return "ok"
    End Function
#End Region

    ''' <summary>
    ''' Clears the error text and pushes empty help to the host through HandleMouseMove.
    ''' </summary>
    Private Sub RefreshErrorState()
        m_errorState = ""
        HandleMouseMove("")
    End Sub

    ''' <summary>
    ''' An empty name clears the host's help. A name equal to m_lastHotHelp is ignored, so
    ''' continuous mouse movement sends help only once per control. With no host set, nothing
    ''' happens and m_lastHotHelp is not changed.
    ''' </summary>
    Private Sub HandleMouseMove(ByRef theControlName As String)

        Dim tmpHelp As String = ""

        If Not m_host Is Nothing Then
            If theControlName = "" Then
                m_lastHotHelp = ""
                m_host.SetHotHelp(tmpHelp, m_errorState)
            Else
                If m_lastHotHelp <> theControlName Then
                    m_lastHotHelp = theControlName
                    tmpHelp = YSUtil_GetHelpForControl(m_helpTexts, theControlName)
                    m_host.SetHotHelp(tmpHelp, m_errorState)
                End If
            End If
        End If

    End Sub

    Private Sub SetControlsWithLocalStrings()


    End Sub

    ''' <summary>
    ''' Maps odd-numbered language strings 1 through 17 to control names. Collection.Add raises an
    ''' error on a duplicate key, so each control name must be distinct, and m_langStrings must
    ''' already be loaded.
    ''' </summary>
    Private Sub LoadHelpText()

        m_helpTexts = New Collection

        m_helpTexts.Add(YSUtil_GetHelpForControl(m_langStrings, 1), frameSettings.Name)
        m_helpTexts.Add(YSUtil_GetHelpForControl(m_langStrings, 3), lstAutoFolderList.Name)
        m_helpTexts.Add(YSUtil_GetHelpForControl(m_langStrings, 5), cmdAutoChooseFolder.Name)
        m_helpTexts.Add(YSUtil_GetHelpForControl(m_langStrings, 7), cmdAutoChooseMultiFolder.Name)
        m_helpTexts.Add(YSUtil_GetHelpForControl(m_langStrings, 9), frameActions.Name)
        m_helpTexts.Add(YSUtil_GetHelpForControl(m_langStrings, 11), cmdConvert.Name)
        m_helpTexts.Add(YSUtil_GetHelpForControl(m_langStrings, 13), cmdRevert.Name)
        m_helpTexts.Add(YSUtil_GetHelpForControl(m_langStrings, 15), frameProgress.Name)
        m_helpTexts.Add(YSUtil_GetHelpForControl(m_langStrings, 17), frameViewJournaling.Name)

    End Sub

    ''' <summary>
    ''' Frames report help on Enter, while the list and buttons report it on MouseMove.
    ''' </summary>
    Private Sub frameSettings_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles frameSettings.Enter
        HandleMouseMove(frameSettings.Name)
    End Sub

    Private Sub lstAutoFolderList_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles lstAutoFolderList.MouseMove
        HandleMouseMove(lstAutoFolderList.Name)
    End Sub

    Private Sub cmdAutoChooseFolder_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles cmdAutoChooseFolder.MouseMove
        HandleMouseMove(cmdAutoChooseFolder.Name)
    End Sub

    Private Sub cmdAutoChooseMultiFolder_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles cmdAutoChooseMultiFolder.MouseMove
        HandleMouseMove(cmdAutoChooseMultiFolder.Name)
    End Sub

    Private Sub frameActions_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles frameActions.Enter
        HandleMouseMove(frameActions.Name)
    End Sub

    Private Sub cmdConvert_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles cmdConvert.MouseMove
        HandleMouseMove(cmdConvert.Name)
    End Sub

    Private Sub cmdRevert_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles cmdRevert.MouseMove
        HandleMouseMove(cmdRevert.Name)
    End Sub

    Private Sub frameProgress_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles frameProgress.Enter
        HandleMouseMove(frameProgress.Name)
    End Sub

    Private Sub frameViewJournaling_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles frameViewJournaling.Enter
        HandleMouseMove(frameViewJournaling.Name)
    End Sub


End Class
