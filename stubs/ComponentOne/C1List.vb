' Stand-in for ComponentOne's C1List, which no registry here serves: a caption above a plain list
' that is filled item by item (AddItem mode). The properties that only set a look are kept.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms

Namespace C1List

    Public Enum DataModeEnum
        Normal
        AddItem
    End Enum

    Public Class C1List
        Inherits UserControl
        Implements ISupportInitialize

        Private ReadOnly m_caption As New Label With {.Dock = DockStyle.Top, .TextAlign = ContentAlignment.MiddleCenter, .BackColor = SystemColors.ControlDark}
        Private ReadOnly m_items As New ListBox With {.Dock = DockStyle.Fill, .IntegralHeight = False}

        Public Sub New()
            Controls.Add(m_items)
            Controls.Add(m_caption)
            ' The pointer is over the children, so their moves are raised as the list's own.
            AddHandler m_items.MouseMove, Sub(sender As Object, e As MouseEventArgs) OnMouseMove(e)
            AddHandler m_caption.MouseMove, Sub(sender As Object, e As MouseEventArgs) OnMouseMove(e)
        End Sub

        Public Property Caption As String
            Get
                Return m_caption.Text
            End Get
            Set(ByVal value As String)
                m_caption.Text = value
            End Set
        End Property

        Public Property CaptionHeight As Integer
            Get
                Return m_caption.Height
            End Get
            Set(ByVal value As Integer)
                m_caption.Height = value
            End Set
        End Property

        Public Property ItemHeight As Integer
            Get
                Return m_items.ItemHeight
            End Get
            Set(ByVal value As Integer)
                m_items.ItemHeight = value
            End Set
        End Property

        Public ReadOnly Property Images As New List(Of Image)
        Public Property PropBag As String
        Public Property AddItemSeparator As Char
        Public Property ColumnCaptionHeight As Integer
        Public Property ColumnFooterHeight As Integer
        Public Property ColumnHeaders As Boolean
        Public Property DataMode As DataModeEnum
        Public Property DeadAreaBackColor As Color
        Public Property ExtendRightColumn As Boolean
        Public Property MatchEntryTimeout As Long
        Public Property RowSubDividerColor As Color

        ''' <summary>
        ''' The whole string becomes one list entry and AddItemSeparator is not read, whereas C1List
        ''' in AddItem mode splits the item at that separator into columns.
        ''' </summary>
        Public Sub AddItem(ByVal item As String)
            m_items.Items.Add(item)
        End Sub

        Public Sub ClearItems()
            m_items.Items.Clear()
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

    End Class

End Namespace
