' Stand-in for Outlook's Application, NameSpace and enums (see OutlookData.vb).
Imports System.Windows.Forms

Public Enum OlDefaultFolders
    olFolderContacts = 10
End Enum

Public Enum OlItemType
    olMailItem = 0
    olContactItem = 2
End Enum

Public Class Application

    Private ReadOnly m_session As New [NameSpace](New OutlookData())

    ''' <summary>
    ''' The type argument is ignored and the one session is returned for any string; Outlook
    ''' supports only "MAPI".
    ''' </summary>
    Public Function GetNamespace(ByVal type As String) As [NameSpace]
        Return m_session
    End Function

End Class

Public Class [NameSpace]

    Friend ReadOnly Data As OutlookData

    Friend Sub New(ByVal data As OutlookData)
        Me.Data = data
    End Sub

    ''' <summary>
    ''' The top folder of each store; the first is the default store's.
    ''' </summary>
    Public ReadOnly Property Folders As IEnumerable(Of MAPIFolder)
        Get
            Return FoldersIn("")
        End Get
    End Property

    Friend Function FoldersIn(ByVal parentEntryId As String) As IEnumerable(Of MAPIFolder)
        Return Data.Records("Folder").Where(Function(record) record(3) = parentEntryId).Select(Function(record) New MAPIFolder(Me, record)).ToList()
    End Function

    ''' <summary>
    ''' The default Contacts folder is the default store's first contacts folder.
    ''' </summary>
    Public Function GetDefaultFolder(ByVal folderType As OlDefaultFolders) As MAPIFolder
        ' folderType is ignored: this stub always returns a contacts folder, whereas Outlook
        ' returns the default folder of the type asked for.
        Dim defaultStoreId As String = Folders.First().StoreID
        Return AllFolders().First(Function(folder) folder.StoreID = defaultStoreId AndAlso folder.DefaultItemType = OlItemType.olContactItem)
    End Function

    Public Function GetFolderFromID(ByVal entryId As String, Optional ByVal storeId As String = "") As MAPIFolder
        For Each folder As MAPIFolder In AllFolders()
            If folder.EntryID = entryId AndAlso (storeId = "" OrElse folder.StoreID = storeId) Then
                Return folder
            End If
        Next
        ' Outlook reports a folder it can't find with a COM error rather than ArgumentException.
        Throw New ArgumentException("The folder " & entryId & " could not be found.")
    End Function

    Public Function GetItemFromID(ByVal entryId As String) As Object
        For Each folder As MAPIFolder In AllFolders()
            For i As Integer = 1 To folder.Items.Count
                If folder.Items.Item(i).EntryID = entryId Then
                    Return folder.Items.Item(i)
                End If
            Next
        Next
        Throw New ArgumentException("The item " & entryId & " could not be found.")
    End Function

    ''' <summary>
    ''' Lists every folder of every store; OK gives the chosen one, Cancel gives Nothing.
    ''' </summary>
    Public Function PickFolder() As MAPIFolder
        Dim theFolders As List(Of MAPIFolder) = AllFolders()
        Dim lstFolders As New ListBox With {.Name = "lstFolders", .Dock = DockStyle.Fill, .IntegralHeight = False}
        Dim cmdOK As New Button With {.Text = "OK", .DialogResult = DialogResult.OK, .Dock = DockStyle.Bottom}
        Dim cmdCancel As New Button With {.Text = "Cancel", .DialogResult = DialogResult.Cancel, .Dock = DockStyle.Bottom}

        lstFolders.Items.AddRange(theFolders.Select(Function(folder) folder.Name).ToArray())
        Using theForm As New Form With {.Text = "Select Folder", .Width = 300, .Height = 360, .AcceptButton = cmdOK, .CancelButton = cmdCancel}
            theForm.Controls.AddRange(New Control() {lstFolders, cmdOK, cmdCancel})
            If theForm.ShowDialog() = DialogResult.OK AndAlso lstFolders.SelectedIndex >= 0 Then
                Return theFolders(lstFolders.SelectedIndex)
            End If
        End Using
        Return Nothing
    End Function

    Private Function AllFolders() As List(Of MAPIFolder)
        Return Data.Records("Folder").Select(Function(record) New MAPIFolder(Me, record)).ToList()
    End Function

End Class
