' Stand-in for ComponentOne's C1FlexGridClassic, which no registry here serves: a grid drawn on a
' plain control. Row 0 is the header row. A Boolean column shows check boxes holding "True" or
' "False"; a click on one toggles it before Click is raised. A click on a header sorts the rows by
' that column. The properties that only set a look are kept.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms

Namespace C1FlexGrid

    <Flags()> Public Enum ClearFlags
        Content = 1
        Style = 2
        UserData = 4
        All = 7
    End Enum

End Namespace

Namespace C1FlexGrid.Classic

    Public Enum CellCheckedSettings
        flexNoCheckbox = 0
        flexChecked = 1
        flexUnchecked = 2
    End Enum

    Public Enum SelModeSettings
        flexSelectionFree = 0
        flexSelectionListBox = 3
    End Enum

    Public Class C1FlexGridClassic
        Inherits ScrollableControl
        Implements ISupportInitialize

        Private Const m_rowHeight As Integer = 18
        Private Const m_defaultColWidth As Integer = 85
        Private ReadOnly m_cells As New List(Of String()) From {New String() {}}
        Private m_colWidths As Integer() = {}
        Private m_colTypes As Type() = {}
        Private m_row As Integer
        Private m_col As Integer
        Private m_rowSel As Integer

        Public Sub New()
            DoubleBuffered = True
            AutoScroll = True
            BackColor = SystemColors.Window
        End Sub

        Public Property Cols As Integer
            Get
                Return m_colWidths.Length
            End Get
            Set(ByVal value As Integer)
                Dim oldCount As Integer = m_colWidths.Length
                Array.Resize(m_colWidths, value)
                Array.Resize(m_colTypes, value)
                For i As Integer = oldCount To value - 1
                    m_colWidths(i) = m_defaultColWidth
                    m_colTypes(i) = GetType(String)
                Next
                For i As Integer = 0 To m_cells.Count - 1
                    Array.Resize(m_cells(i), value)
                Next
                Invalidate()
            End Set
        End Property

        Public Property Rows As Integer
            Get
                Return m_cells.Count
            End Get
            Set(ByVal value As Integer)
                If value < m_cells.Count Then
                    m_cells.RemoveRange(value, m_cells.Count - value)
                End If
                While m_cells.Count < value
                    m_cells.Add(New String(Cols - 1) {})
                End While
                RowsChanged()
            End Set
        End Property

        ''' <summary>
        ''' Setting the current row also selects it.
        ''' </summary>
        Public Property Row As Integer
            Get
                Return m_row
            End Get
            Set(ByVal value As Integer)
                m_row = value
                m_rowSel = value
                Invalidate()
            End Set
        End Property

        Public Property Col As Integer
            Get
                Return m_col
            End Get
            Set(ByVal value As Integer)
                m_col = value
            End Set
        End Property

        Public Property RowSel As Integer
            Get
                Return m_rowSel
            End Get
            Set(ByVal value As Integer)
                m_rowSel = value
                Invalidate()
            End Set
        End Property

        ''' <summary>
        ''' The text of the current cell (Row, Col).
        ''' </summary>
        Public Overrides Property Text As String
            Get
                Return TextMatrix(m_row, m_col)
            End Get
            Set(ByVal value As String)
                TextMatrix(m_row, m_col) = value
            End Set
        End Property

        Public Property TextMatrix(ByVal rowIndex As Integer, ByVal colIndex As Integer) As String
            Get
                Return If(m_cells(rowIndex)(colIndex), "")
            End Get
            Set(ByVal value As String)
                m_cells(rowIndex)(colIndex) = value
                Invalidate()
            End Set
        End Property

        Public Property ColWidth(ByVal colIndex As Integer) As Integer
            Get
                Return m_colWidths(colIndex)
            End Get
            Set(ByVal value As Integer)
                m_colWidths(colIndex) = value
                Invalidate()
            End Set
        End Property

        Public Property ColDataType(ByVal colIndex As Integer) As Type
            Get
                Return m_colTypes(colIndex)
            End Get
            Set(ByVal value As Type)
                m_colTypes(colIndex) = value
            End Set
        End Property

        ''' <summary>
        ''' The ComponentOne grid acts on these, for example keeping FixedCols columns fixed and
        ''' selecting by SelectionMode; in this stub nothing reads any of them but ExtendLastCol, so
        ''' the rest only hold what is set.
        ''' </summary>
        Public Property ColumnInfo As String
        Public Property ExtendLastCol As Boolean
        Public Property FixedCols As Integer
        Public Property GridColorFixed As Color
        Public Property NodeClosedPicture As Image
        Public Property NodeOpenPicture As Image
        Public Property OutlineCol As Integer
        Public Property ScrollBars As ScrollBars
        Public Property SelectionMode As SelModeSettings
        Public Property TreeColor As Color

        ''' <summary>
        ''' Adds a row whose cells are the tab-separated fields of the item.
        ''' </summary>
        Public Sub AddItem(ByVal item As String)
            Dim theCells As String() = item.Split(ControlChars.Tab)
            Array.Resize(theCells, Cols)
            m_cells.Add(theCells)
            RowsChanged()
        End Sub

        ''' <summary>
        ''' Whether the current cell (Row, Col) holds a checked or an unchecked check box.
        ''' </summary>
        Public Function CellChecked() As CellCheckedSettings
            If m_colTypes(m_col) IsNot GetType(Boolean) Then
                Return CellCheckedSettings.flexNoCheckbox
            ElseIf String.Equals(Text, "True", StringComparison.OrdinalIgnoreCase) Then
                Return CellCheckedSettings.flexChecked
            End If
            Return CellCheckedSettings.flexUnchecked
        End Function

        ''' <summary>
        ''' Empties every cell when the flags hold Content; the rows and columns stay. This grid keeps
        ''' no styles or user data.
        ''' </summary>
        Public Sub Clear(Optional ByVal flags As C1FlexGrid.ClearFlags = C1FlexGrid.ClearFlags.All)
            If (flags And C1FlexGrid.ClearFlags.Content) <> 0 Then
                For Each theRow As String() In m_cells
                    Array.Clear(theRow, 0, theRow.Length)
                Next
            End If
            Invalidate()
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        Private Sub RowsChanged()
            AutoScrollMinSize = New Size(0, m_cells.Count * m_rowHeight)
            Invalidate()
        End Sub

        ''' <summary>
        ''' The left edge and width of each column as drawn; the last one fills the rest when
        ''' ExtendLastCol is set.
        ''' </summary>
        Private Function ColumnBounds(ByVal colIndex As Integer) As Rectangle
            Dim left As Integer = 0
            For i As Integer = 0 To colIndex - 1
                left += m_colWidths(i)
            Next
            Dim width As Integer = m_colWidths(colIndex)
            If ExtendLastCol AndAlso colIndex = Cols - 1 Then
                width = Math.Max(width, ClientSize.Width - left)
            End If
            Return New Rectangle(left, 0, width, m_rowHeight)
        End Function

        Private Function RowTop(ByVal rowIndex As Integer) As Integer
            Return If(rowIndex = 0, 0, rowIndex * m_rowHeight + AutoScrollPosition.Y)
        End Function

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            ' Row 0 is drawn last so that it stays on top of the scrolled rows.
            For rowIndex As Integer = m_cells.Count - 1 To 0 Step -1
                For colIndex As Integer = 0 To Cols - 1
                    Dim cell As Rectangle = ColumnBounds(colIndex)
                    cell.Y = RowTop(rowIndex)
                    If cell.Width > 0 AndAlso cell.Bottom > 0 AndAlso cell.Top < ClientSize.Height Then
                        Dim selected As Boolean = rowIndex > 0 AndAlso rowIndex = m_rowSel
                        e.Graphics.FillRectangle(If(rowIndex = 0, SystemBrushes.Control, If(selected, SystemBrushes.Highlight, SystemBrushes.Window)), cell)
                        e.Graphics.DrawRectangle(SystemPens.ControlDark, cell)
                        If rowIndex > 0 AndAlso m_colTypes(colIndex) Is GetType(Boolean) Then
                            Dim isChecked As Boolean = String.Equals(TextMatrix(rowIndex, colIndex), "True", StringComparison.OrdinalIgnoreCase)
                            ControlPaint.DrawCheckBox(e.Graphics, cell.X + (cell.Width - 13) \ 2, cell.Y + 2, 13, 13, If(isChecked, ButtonState.Checked, ButtonState.Normal))
                        Else
                            TextRenderer.DrawText(e.Graphics, TextMatrix(rowIndex, colIndex), Font, cell, If(selected, SystemColors.HighlightText, ForeColor),
                                                  TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis Or TextFormatFlags.NoPrefix)
                        End If
                    End If
                Next
            Next
            MyBase.OnPaint(e)
        End Sub

        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            Dim rowIndex As Integer = If(e.Y < m_rowHeight, 0, (e.Y - AutoScrollPosition.Y) \ m_rowHeight)
            For colIndex As Integer = 0 To Cols - 1
                Dim bounds As Rectangle = ColumnBounds(colIndex)
                If rowIndex < m_cells.Count AndAlso e.X >= bounds.Left AndAlso e.X < bounds.Right Then
                    If rowIndex = 0 Then
                        SortBy(colIndex)
                    Else
                        m_col = colIndex
                        Row = rowIndex
                        If m_colTypes(colIndex) Is GetType(Boolean) Then
                            Text = (CellChecked() <> CellCheckedSettings.flexChecked).ToString()
                        End If
                    End If
                    Exit For
                End If
            Next
            Focus()
            MyBase.OnMouseDown(e)
        End Sub

        Private Sub SortBy(ByVal colIndex As Integer)
            Dim dataRows As List(Of String()) = m_cells.GetRange(1, m_cells.Count - 1)
            m_cells.RemoveRange(1, dataRows.Count)
            m_cells.AddRange(dataRows.OrderBy(Function(theRow) If(theRow(colIndex), ""), StringComparer.CurrentCultureIgnoreCase))
            Invalidate()
        End Sub

    End Class

End Namespace
