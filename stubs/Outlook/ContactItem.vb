' Stand-in for Outlook's ContactItem and DistListItem (see OutlookData.vb). A contact record is:
' Contact, EntryID, the folder's EntryID, Journal (True/False), FirstName, LastName, CompanyName,
' Categories, Email1Address, Email1AddressType, Email1DisplayName. A distribution list record is:
' DistList, EntryID, the folder's EntryID, DLName.
Public Class ContactItem

    Private ReadOnly m_data As OutlookData
    Private ReadOnly m_record As String()
    Private ReadOnly m_fields As String()

    Friend Sub New(ByVal data As OutlookData, ByVal record As String())
        m_data = data
        m_record = record
        m_fields = CType(record.Clone(), String())
    End Sub

    Public ReadOnly Property EntryID As String
        Get
            Return m_fields(1)
        End Get
    End Property

    Public Property Journal As Boolean
        Get
            Return Boolean.Parse(m_fields(3))
        End Get
        Set(ByVal value As Boolean)
            m_fields(3) = value.ToString()
        End Set
    End Property

    Public ReadOnly Property FirstName As String
        Get
            Return m_fields(4)
        End Get
    End Property

    Public ReadOnly Property LastName As String
        Get
            Return m_fields(5)
        End Get
    End Property

    Public ReadOnly Property FullName As String
        Get
            Return (FirstName & " " & LastName).Trim()
        End Get
    End Property

    Public ReadOnly Property CompanyName As String
        Get
            Return m_fields(6)
        End Get
    End Property

    Public ReadOnly Property Categories As String
        Get
            Return m_fields(7)
        End Get
    End Property

    Public ReadOnly Property Email1Address As String
        Get
            Return m_fields(8)
        End Get
    End Property

    Public ReadOnly Property Email1AddressType As String
        Get
            Return m_fields(9)
        End Get
    End Property

    Public ReadOnly Property Email1DisplayName As String
        Get
            Return m_fields(10)
        End Get
    End Property

    ''' <summary>
    ''' Writes this item's changes to the data file.
    ''' </summary>
    Public Sub Save()
        m_fields.CopyTo(m_record, 0)
        m_data.Save()
    End Sub

End Class

Public Class DistListItem

    Private ReadOnly m_record As String()

    Friend Sub New(ByVal record As String())
        m_record = record
    End Sub

    Public ReadOnly Property EntryID As String
        Get
            Return m_record(1)
        End Get
    End Property

End Class
