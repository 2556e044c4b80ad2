''' <summary>
''' An Outlook folder as the modules keep it in their settings.
''' </summary>
Public Class CFolder
    Public Property Name As String = ""
    Public Property EntryId As String = ""
    Public Property StoreId As String = ""
End Class
