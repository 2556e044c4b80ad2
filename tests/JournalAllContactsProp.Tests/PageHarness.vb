Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports C1.Win.C1FlexGrid.Classic
Imports ElnetoInterfaceEngine
Imports ElnetoShared
Imports PropPageHost

''' <summary>
''' Runs the page in the example host on the stand-in Outlook's data in a temporary file, with its
''' own settings. The dialogs that come up are answered in turn from the queue, through their
''' buttons and lists; what the message boxes said is kept in Messages.
''' </summary>
Public MustInherit Class PageHarness
    Implements IDisposable

    Private Const m_section As String = "JournalAllContacts"
    Private Const m_testData As String =
        "Folder|F-1|S-1||Personal Folders|olMailItem" & vbLf &
        "Folder|F-2|S-1|F-1|Contacts|olContactItem" & vbLf &
        "Folder|F-3|S-1|F-1|Other Contacts|olContactItem" & vbLf &
        "Folder|F-4|S-1|F-1|Inbox|olMailItem" & vbLf &
        "Folder|F-9|S-2||Archive|olMailItem" & vbLf &
        "Folder|F-10|S-2|F-9|Old Contacts|olContactItem" & vbLf &
        "Contact|C-1|F-2|False|Carl|Dunn|Northwind|Clients|/o=Northwind/cn=cdunn|EX|Carl Dunn" & vbLf &
        "DistList|D-1|F-2|Team" & vbLf &
        "Contact|C-2|F-2|True|Anna|Berg|Berg Ltd|VIP|anna@berg.example|SMTP|Anna Berg" & vbLf &
        "Contact|C-3|F-3|False|Gus|Hale|Hale Supplies||gus@hale.example|SMTP|Gus Hale" & vbLf &
        "Contact|C-4|F-10|False|Ida|Jones|||ida@jones.example|SMTP|Ida Jones"

    Protected ReadOnly DataFile As String = Path.GetTempFileName()
    Protected ReadOnly Messages As New List(Of String)
    Protected Host As HostForm
    Protected Page As IModulePropAPI
    Private ReadOnly m_answers As New Queue(Of Action(Of Form))
    Private ReadOnly m_timer As New Timer With {.Interval = 50}
    Private m_answered As Form

    Protected Sub New()
        Try
            DeleteSetting(CYSUtil.YSUtil_GetAppTitle(), m_section)
        Catch
        End Try
        File.WriteAllText(DataFile, m_testData.Replace("|", vbTab))
        Environment.SetEnvironmentVariable("OUTLOOK_STUB_DATA", DataFile)
        AddHandler m_timer.Tick, AddressOf AnswerDialog
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        m_timer.Dispose()
        If Host IsNot Nothing Then
            Host.Dispose()
        End If
        File.Delete(DataFile)
    End Sub

    Protected Sub Open()
        Host = New HostForm()
        Page = Descendants(Host).OfType(Of IModulePropAPI)().First()
        Run(AddressOf Host.Show)
    End Sub

    Protected Shared Sub SaveSettings(ByVal ParamArray keysAndValues As String())
        For i As Integer = 0 To keysAndValues.Length - 1 Step 2
            SaveSetting(CYSUtil.YSUtil_GetAppTitle(), m_section, keysAndValues(i), keysAndValues(i + 1))
        Next
    End Sub

    Protected Shared Function Setting(ByVal key As String) As String
        Return GetSetting(CYSUtil.YSUtil_GetAppTitle(), m_section, key, "Not Found")
    End Function

    ''' <summary>
    ''' Runs an action while the queued answers are given to the dialogs that it opens.
    ''' </summary>
    Protected Sub Run(ByVal action As Action)
        m_timer.Start()
        action()
        Application.DoEvents()
        m_timer.Stop()
    End Sub

    Protected Sub Press(ByVal controlName As String)
        Run(AddressOf CType(Control(controlName), Button).PerformClick)
    End Sub

    Protected Function Control(ByVal name As String) As Control
        Return Host.Controls.Find(name, True).First()
    End Function

    Protected Function FolderList() As String()
        Return Descendants(Control("lstAutoFolderList")).OfType(Of ListBox)().First().Items.Cast(Of String)().ToArray()
    End Function

    Protected Function Journal(ByVal entryId As String) As String
        Return File.ReadAllLines(DataFile).Select(Function(line) line.Split(ControlChars.Tab)).First(Function(fields) fields(1) = entryId)(3)
    End Function

    ''' <summary>
    ''' The next dialog: the items named are chosen in its list, then the button is pressed.
    ''' </summary>
    Protected Sub Answer(ByVal button As String, ByVal ParamArray items As String())
        Answer(Sub(dialog As Form)
                   Choose(dialog, items)
                   PressLater(dialog, button)
               End Sub)
    End Sub

    ''' <summary>
    ''' Checks the items named in a dialog's checked list, or selects the one named in its list.
    ''' </summary>
    Protected Shared Sub Choose(ByVal dialog As Form, ByVal ParamArray items As String())
        For Each list As ListBox In Descendants(dialog).OfType(Of ListBox)()
            For i As Integer = 0 To list.Items.Count - 1
                If items.Contains(list.Items(i).ToString().Trim()) AndAlso TypeOf list Is CheckedListBox Then
                    CType(list, CheckedListBox).SetItemChecked(i, True)
                ElseIf items.Contains(list.Items(i).ToString().Trim()) Then
                    list.SelectedIndex = i
                End If
            Next
        Next
    End Sub

    Protected Sub Answer(ByVal action As Action(Of Form))
        m_answers.Enqueue(action)
    End Sub

    ''' <summary>
    ''' Presses the button once the timer's tick is over, so that a dialog it opens is answered too.
    ''' </summary>
    Protected Shared Sub PressLater(ByVal dialog As Form, ByVal button As String)
        Dim theButton As Button = Descendants(dialog).OfType(Of Button)().First(Function(b) b.Text.Replace("&", "") = button)
        dialog.BeginInvoke(New MethodInvoker(AddressOf theButton.PerformClick))
    End Sub

    Protected Shared Function GridRows(ByVal dialog As Form) As String()
        Dim grid As C1FlexGridClassic = Descendants(dialog).OfType(Of C1FlexGridClassic)().First()
        Return Enumerable.Range(0, grid.Rows).Select(Function(r) String.Join("|", Enumerable.Range(0, grid.Cols).Select(Function(c) grid.TextMatrix(r, c)))).ToArray()
    End Function

    ''' <summary>
    ''' A mouse click on the grid at a point: the button goes down, then Click is raised.
    ''' </summary>
    Protected Shared Sub ClickGrid(ByVal dialog As Form, ByVal x As Integer, ByVal y As Integer)
        Dim grid As Control = Descendants(dialog).OfType(Of C1FlexGridClassic)().First()
        Raise(grid, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, x, y, 0))
        Raise(grid, "OnClick", EventArgs.Empty)
    End Sub

    Protected Shared Sub Raise(ByVal target As Control, ByVal onEvent As String, ByVal e As EventArgs)
        GetType(Control).GetMethod(onEvent, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, {e})
    End Sub

    Private Shared Function Descendants(ByVal parent As Control) As IEnumerable(Of Control)
        Return parent.Controls.Cast(Of Control)().SelectMany(Function(c) {c}.Concat(Descendants(c))).ToList()
    End Function

    ''' <summary>
    ''' Gives the newest open dialog the next answer, once none of its buttons is disabled (still
    ''' loading), and keeps a message box's text. A dialog with no answer left is closed and noted.
    ''' </summary>
    Private Sub AnswerDialog(ByVal sender As Object, ByVal e As EventArgs)
        Dim dialog As Form = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(f) f.Modal AndAlso f.Visible)
        If dialog Is Nothing OrElse dialog Is m_answered OrElse Descendants(dialog).OfType(Of Button)().Any(Function(b) Not b.Enabled) Then
            Return
        End If
        m_answered = dialog
        Dim text As FieldInfo = dialog.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
        If text IsNot Nothing Then
            Messages.Add(CStr(text.GetValue(dialog)))
        End If
        If m_answers.Count = 0 Then
            Messages.Add("unanswered: " & dialog.Text)
            dialog.Close()
        Else
            m_answers.Dequeue()(dialog)
        End If
    End Sub

End Class
