' Stand-in for the "safe" contact wrapper that the module makes with
' CreateObject("SSOutlook.SSSafeContactItem"). Item takes an Outlook ContactItem; the other members
' read and write through to it.
Imports System.Runtime.InteropServices
Imports Microsoft.Office.Interop

''' <summary>
''' Holds an Outlook ContactItem set through Item and reads and writes through to it; Journal and
''' Save act on that item, so Item must be set before any other member is used.
''' </summary>
<ProgId("SSOutlook.SSSafeContactItem")> Public Class SSSafeContactItem

    Private m_item As Outlook.ContactItem

    Public Property Item As Outlook.ContactItem
        Get
            Return m_item
        End Get
        Set(ByVal value As Outlook.ContactItem)
            m_item = value
        End Set
    End Property

    Public Property Journal As Boolean
        Get
            Return m_item.Journal
        End Get
        Set(ByVal value As Boolean)
            m_item.Journal = value
        End Set
    End Property

    Public Sub Save()
        m_item.Save()
    End Sub

    Public ReadOnly Property FullNameAndCompany As String
        Get
            Return (m_item.FullName & " " & m_item.CompanyName).Trim()
        End Get
    End Property

    Public ReadOnly Property EntryId As String
        Get
            Return m_item.EntryID
        End Get
    End Property

    Public ReadOnly Property FirstName As String
        Get
            Return m_item.FirstName
        End Get
    End Property

    Public ReadOnly Property LastName As String
        Get
            Return m_item.LastName
        End Get
    End Property

    Public ReadOnly Property CompanyName As String
        Get
            Return m_item.CompanyName
        End Get
    End Property

    Public ReadOnly Property Categories As String
        Get
            Return m_item.Categories
        End Get
    End Property

    Public ReadOnly Property Email1AddressType As String
        Get
            Return m_item.Email1AddressType
        End Get
    End Property

    Public ReadOnly Property Email1DisplayName As String
        Get
            Return m_item.Email1DisplayName
        End Get
    End Property

    Public ReadOnly Property Email1Address As String
        Get
            Return m_item.Email1Address
        End Get
    End Property

End Class
