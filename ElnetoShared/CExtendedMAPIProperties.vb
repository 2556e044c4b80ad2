Imports System.Windows.Forms
Imports Microsoft.Office.Interop

''' <summary>
''' Outlook folder operations beyond what the Outlook object model offers directly.
''' </summary>
Public Class CExtendedMAPIProperties

    ''' <summary>
    ''' Shows every folder of the Outlook session with the folders already in the collection checked.
    ''' OK replaces the collection with a CFolder for each checked folder and returns True; Cancel
    ''' returns False and leaves the collection as it was.
    ''' </summary>
    Public Function PickOutlookFolders(ByVal theApp As Outlook.Application, ByVal multi As Boolean, ByRef folders As Collection, ByVal prompt As String) As Boolean
        ' Kept in step with lstFolders.Items: AddFolders appends to both at once, so the folder at
        ' index i here is the one shown at row i, which the loop after OK relies on.
        Dim theFolders As New List(Of Outlook.MAPIFolder)
        Dim lstFolders As New CheckedListBox With {.Name = "lstFolders", .Dock = DockStyle.Fill, .CheckOnClick = True, .IntegralHeight = False}
        Dim cmdOK As New Button With {.Text = "OK", .DialogResult = DialogResult.OK}
        Dim cmdCancel As New Button With {.Text = "Cancel", .DialogResult = DialogResult.Cancel}
        Dim pnlButtons As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .FlowDirection = FlowDirection.RightToLeft, .Height = 34}

        pnlButtons.Controls.AddRange(New Control() {cmdCancel, cmdOK})
        ' Fills the list depth-first from the session's top folders, checking each folder whose
        ' EntryID matches an entry already in the collection.
        AddFolders(theApp.GetNamespace("MAPI").Folders, 0, folders, theFolders, lstFolders)
        If Not multi Then
            ' This handler allows only one checked folder. ItemCheck is raised before the new
            ' state is applied, so the item being checked is not yet among CheckedIndices and only
            ' the others are cleared. The indices are copied first because each SetItemChecked
            ' changes CheckedIndices and raises ItemCheck again, this time with Unchecked, which
            ' does nothing.
            AddHandler lstFolders.ItemCheck, Sub(sender As Object, e As ItemCheckEventArgs)
                                                 If e.NewValue = CheckState.Checked Then
                                                     For Each i As Integer In lstFolders.CheckedIndices.Cast(Of Integer)().ToList()
                                                         lstFolders.SetItemChecked(i, False)
                                                     Next
                                                 End If
                                             End Sub
        End If

        Using theForm As New Form With {.Text = "Choose Folders", .Width = 360, .Height = 420, .StartPosition = FormStartPosition.CenterScreen,
                                        .AcceptButton = cmdOK, .CancelButton = cmdCancel, .MinimizeBox = False, .MaximizeBox = False}
            theForm.Controls.Add(lstFolders)
            theForm.Controls.Add(New Label With {.Text = prompt, .Dock = DockStyle.Top, .Height = 32})
            theForm.Controls.Add(pnlButtons)
            ' Any result other than OK leaves the ByRef collection as it was.
            If theForm.ShowDialog() <> DialogResult.OK Then
                Return False
            End If
        End Using

        ' The caller's collection is replaced, not added to; with nothing checked it comes back
        ' empty while the function still returns True.
        folders = New Collection
        For Each i As Integer In lstFolders.CheckedIndices
            folders.Add(New CFolder With {.Name = theFolders(i).Name, .EntryId = theFolders(i).EntryID, .StoreId = theFolders(i).StoreID})
        Next
        Return True
    End Function

    Private Sub AddFolders(ByVal outlookFolders As IEnumerable(Of Outlook.MAPIFolder), ByVal depth As Integer, ByVal chosen As Collection,
                           ByVal theFolders As List(Of Outlook.MAPIFolder), ByVal lstFolders As CheckedListBox)
        For Each theFolder As Outlook.MAPIFolder In outlookFolders
            Dim isChosen As Boolean = False
            If Not chosen Is Nothing Then
                For Each theChosen As Object In chosen
                    ' Matched by EntryId alone and read late-bound, so any object with an EntryId
                    ' member counts; the loop does not stop at the first match.
                    isChosen = isChosen OrElse theChosen.EntryId = theFolder.EntryID
                Next
            End If
            theFolders.Add(theFolder)
            ' Indented four spaces per level, so a folder two levels below a store's top folder
            ' gets eight spaces.
            lstFolders.Items.Add(New String(" "c, depth * 4) & theFolder.Name, isChosen)
            ' Each folder's subfolders are added right after it, so the list reads as a tree in
            ' pre-order.
            AddFolders(theFolder.Folders, depth + 1, chosen, theFolders, lstFolders)
        Next
    End Sub

End Class
