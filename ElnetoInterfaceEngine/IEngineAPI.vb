Imports Microsoft.Office.Interop

''' <summary>
''' What the add-in's engine offers the modules.
''' </summary>
Public Interface IEngineAPI
    ''' <summary>
    ''' Opens the folder with these IDs, or returns Nothing when it can't be opened.
    ''' </summary>
    Function YSGetFolder(ByVal entryId As String, ByVal storeId As String) As Outlook.MAPIFolder
End Interface
