' Stand-in for Outlook's MAPIFolder and Items (see OutlookData.vb). A folder record is:
' Folder, EntryID, StoreID, the parent folder's EntryID ("" for a store's top folder), Name,
' DefaultItemType (an OlItemType name).
Public Class MAPIFolder

    Private ReadOnly m_session As [NameSpace]
    Private ReadOnly m_record As String()

    Friend Sub New(ByVal session As [NameSpace], ByVal record As String())
        m_session = session
        m_record = record
    End Sub

    Public ReadOnly Property EntryID As String
        Get
            Return m_record(1)
        End Get
    End Property

    Public ReadOnly Property StoreID As String
        Get
            Return m_record(2)
        End Get
    End Property

    Public ReadOnly Property Name As String
        Get
            Return m_record(4)
        End Get
    End Property

    Public ReadOnly Property DefaultItemType As OlItemType
        Get
            Return CType([Enum].Parse(GetType(OlItemType), m_record(5)), OlItemType)
        End Get
    End Property

    Public ReadOnly Property Session As [NameSpace]
        Get
            Return m_session
        End Get
    End Property

    Public ReadOnly Property Folders As IEnumerable(Of MAPIFolder)
        Get
            Return m_session.FoldersIn(EntryID)
        End Get
    End Property

    Public ReadOnly Property Items As Items
        Get
            Return New Items(m_session.Data, EntryID)
        End Get
    End Property

End Class

Public Class Items

    Private ReadOnly m_items As New List(Of Object)

    Friend Sub New(ByVal data As OutlookData, ByVal folderEntryId As String)
        For Each record As String() In data.Records("Contact", "DistList").Where(Function(r) r(2) = folderEntryId)
            If record(0) = "Contact" Then
                m_items.Add(New ContactItem(data, record))
            Else
                m_items.Add(New DistListItem(record))
            End If
        Next
    End Sub

    Public ReadOnly Property Count As Integer
        Get
            Return m_items.Count
        End Get
    End Property

    ''' <summary>
    ''' 1-based, as in Outlook.
    ''' </summary>
    Public Function Item(ByVal index As Integer) As Object
        ' Takes only a 1-based number; Outlook's Items.Item also accepts a string matched against
        ' the items' default property.
        Return m_items(index - 1)
    End Function

End Class
