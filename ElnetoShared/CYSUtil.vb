Imports System.IO

''' <summary>
''' Helpers that every module of the add-in shares.
''' </summary>
Public NotInheritable Class CYSUtil

    Private Const m_appTitle As String = "Elneto"
    Private Const m_languageFile As String = "LanguageStrings.ini"

    Public Shared Function YSUtil_MsgBox(ByVal prompt As String, ByVal buttons As MsgBoxStyle, ByVal title As String) As MsgBoxResult
        Return MsgBox(prompt, buttons, title)
    End Function

    ''' <summary>
    ''' The application title under which the modules keep their settings.
    ''' </summary>
    Public Shared Function YSUtil_GetAppTitle() As String
        Return m_appTitle
    End Function

    ''' <summary>
    ''' Fills the collection with the strings of one section of the language file that lies beside
    ''' this assembly (where it was loaded from, before any shadow copy), each under its number as the key.
    ''' </summary>
    Public Shared Sub YSUtil_LoadLanguageStrings(ByRef strings As Collection, ByVal section As String)
        Dim inSection As Boolean = False

        strings = New Collection
        For Each line As String In File.ReadAllLines(Path.Combine(Path.GetDirectoryName(New Uri(GetType(CYSUtil).Assembly.CodeBase).LocalPath), m_languageFile))
            line = line.Trim()
            If line.StartsWith("[") Then
                inSection = String.Equals(line.Trim("["c, "]"c), section, StringComparison.OrdinalIgnoreCase)
            ElseIf inSection AndAlso line.Contains("=") Then
                strings.Add(line.Substring(line.IndexOf("="c) + 1), line.Substring(0, line.IndexOf("="c)))
            End If
        Next
    End Sub

    ''' <summary>
    ''' The text kept under a string number or a control name, or "" when there is none.
    ''' </summary>
    Public Shared Function YSUtil_GetHelpForControl(ByVal texts As Collection, ByVal key As Object) As String
        If texts Is Nothing OrElse Not texts.Contains(CStr(key)) Then
            Return ""
        End If
        Return CStr(texts.Item(CStr(key)))
    End Function

End Class
