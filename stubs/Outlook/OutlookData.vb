' Stand-in for Outlook, which can't run here, and for its interop assembly, which no registry here
' serves. The mail data are a plain text file: the one that OUTLOOK_STUB_DATA names, else
' SampleData.txt beside this assembly. Each line is a record of tab-separated fields (see
' SampleData.txt); Save writes every record back to that file.
Imports System.IO

Friend Class OutlookData

    Private ReadOnly m_path As String
    Private ReadOnly m_records As New List(Of String())

    Public Sub New()
        m_path = Environment.GetEnvironmentVariable("OUTLOOK_STUB_DATA")
        If String.IsNullOrEmpty(m_path) Then
            m_path = Path.Combine(Path.GetDirectoryName(GetType(OutlookData).Assembly.Location), "SampleData.txt")
        End If
        For Each line As String In File.ReadAllLines(m_path)
            m_records.Add(line.Split(ControlChars.Tab))
        Next
    End Sub

    ''' <summary>
    ''' The records of the kinds given ("Folder", "Contact", "DistList") in the file's order.
    ''' </summary>
    Public Function Records(ByVal ParamArray kinds As String()) As IEnumerable(Of String())
        Return m_records.Where(Function(record) kinds.Contains(record(0)))
    End Function

    Public Sub Save()
        File.WriteAllLines(m_path, m_records.Select(Function(record) String.Join(ControlChars.Tab, record)))
    End Sub

End Class
