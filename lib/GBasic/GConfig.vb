Option Strict Off
Option Explicit On
Imports System.IO

Namespace GBasic

    ''' <summary>Reads and writes one ini file: [Section] lines and Key=Value lines.</summary>
    Public Class GConfig
        ''' <summary>
        ''' Full path after LocalPath conversion; kept even when the file is missing, so that
        ''' WriteString can create the file there.
        ''' </summary>
        Private mPath As String
        ''' <summary>
        ''' Every line of the file as read, including blank lines; writes change this list and then
        ''' rewrite the whole file from it.
        ''' </summary>
        Private ReadOnly mLines As New List(Of String)

        ''' <summary>Turns the code's backslash paths into this system's paths.</summary>
        Public Shared Function LocalPath(ByVal path As String) As String
            ' Backslashes become the system separator, then each pair of separators becomes one,
            ' so "dir\\LocalINI\G7.ini" on a slash system gives "dir/LocalINI/G7.ini".
            Return path.Replace("\"c, IO.Path.DirectorySeparatorChar).Replace(IO.Path.DirectorySeparatorChar & IO.Path.DirectorySeparatorChar, IO.Path.DirectorySeparatorChar)
        End Function

        Public Function Init(ByVal path As String) As Boolean
            mPath = LocalPath(path)
            ' Cleared before the existence check, so a failed Init leaves no lines from an earlier
            ' file and every read then misses.
            mLines.Clear()
            If Not File.Exists(mPath) Then Return False
            mLines.AddRange(File.ReadAllLines(mPath))
            Return True
        End Function

        ''' <summary>
        ''' Returns the index of the first matching key line in the section, or -1; sectionEnd is
        ''' set to the index after the section's last non-blank line, which is where WriteString
        ''' inserts a new key.
        ''' </summary>
        Private Function FindKey(ByVal section As String, ByVal key As String, ByRef sectionEnd As Integer) As Integer
            Dim inSection As Boolean = False
            sectionEnd = -1
            For i As Integer = 0 To mLines.Count - 1
                Dim line As String = mLines(i).Trim()
                If line.StartsWith("[") Then
                    ' Section names match without regard to case; a later header with the same
                    ' name restarts sectionEnd there.
                    inSection = String.Equals(line.Trim("["c, "]"c), section, StringComparison.OrdinalIgnoreCase)
                    If inSection Then sectionEnd = i + 1
                ElseIf inSection Then
                    ' Blank lines do not move sectionEnd, so with lines "[A]", "x=1", "" a new key
                    ' in A goes at index 2, before the blank line.
                    If line <> "" Then sectionEnd = i + 1
                    Dim eq As Integer = line.IndexOf("="c)
                    ' A line starting with "=" has no key and is skipped.
                    If eq > 0 AndAlso String.Equals(line.Substring(0, eq).Trim(), key, StringComparison.OrdinalIgnoreCase) Then Return i
                End If
            Next
            Return -1
        End Function

        Private Function Read(ByVal section As String, ByVal key As String, ByRef value As String) As Boolean
            ' The literal 0 only fills the ByRef argument; the section end is not needed for
            ' reading.
            Dim i As Integer = FindKey(section, key, 0)
            If i < 0 Then Return False
            ' Only the first "=" splits, so "k = a=b" reads as "a=b".
            value = mLines(i).Substring(mLines(i).IndexOf("="c) + 1).Trim()
            Return True
        End Function

        Public Function ReadString(ByVal section As String, ByVal key As String, ByVal [default] As String, ByRef value As String, ByVal flag As Boolean) As Boolean
            If Read(section, key, value) Then Return True
            ' A missing key gives the default and False; a key present with an empty value returns
            ' "" and True.
            value = [default]
            Return False
        End Function

        Public Function ReadInteger(ByVal section As String, ByVal key As String, ByVal [default] As Integer, ByRef value As Short) As Boolean
            Dim text As String = ""
            ' A missing or non-numeric value falls back to the default, so this always returns
            ' True; a number outside the Short range makes CShort raise an overflow.
            If Read(section, key, text) AndAlso IsNumeric(text) Then
                value = CShort(text)
            Else
                value = CShort([default])
            End If
            Return True
        End Function

        Public Function ReadDate(ByVal section As String, ByVal key As String, ByRef value As Date) As Boolean
            Dim text As String = ""
            If Not Read(section, key, text) Then Return False
            ' Only the yyyy-MM-dd form written by WriteDate is accepted; any other text returns
            ' False.
            Return Date.TryParseExact(text, "yyyy-MM-dd", Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, value)
        End Function

        Public Function WriteString(ByVal section As String, ByVal key As String, ByVal value As String) As Boolean
            Dim sectionEnd As Integer
            Dim i As Integer = FindKey(section, key, sectionEnd)
            If i >= 0 Then
                ' An existing line is rewritten as key=value, taking the key's casing from the
                ' caller.
                mLines(i) = key & "=" & value
            ElseIf sectionEnd >= 0 Then
                mLines.Insert(sectionEnd, key & "=" & value)
            Else
                ' A section not found yet is appended at the end of the file with its first key.
                mLines.Add("[" & section & "]")
                mLines.Add(key & "=" & value)
            End If
            Try
                File.WriteAllLines(mPath, mLines)
                Return True
            Catch ex As Exception
                ' Write failures go to the shared error object instead of raising.
                GError.Current.Fail("GConfig", "WriteString", ex.Message, mPath)
                Return False
            End Try
        End Function

        Public Function WriteDate(ByVal section As String, ByVal key As String, ByVal value As Date) As Boolean
            Return WriteString(section, key, value.ToString("yyyy-MM-dd", Globalization.CultureInfo.InvariantCulture))
        End Function
    End Class

    ''' <summary>The message catalogue: a UTF-8 file of group, number and text separated by tabs.</summary>
    Public Class GMMessage
        ''' <summary>
        ''' Catalogues parsed once per local path and shared by all instances; access is under its
        ''' lock.
        ''' </summary>
        Private Shared ReadOnly Cache As New Dictionary(Of String, Dictionary(Of Integer, SortedDictionary(Of Integer, String)))
        Private mGroups As New Dictionary(Of Integer, SortedDictionary(Of Integer, String))

        Public ReadOnly Property Source As String

        Public Function Init(ByVal dbPath As String) As Boolean
            Dim path As String = GConfig.LocalPath(dbPath)
            _Source = dbPath
            SyncLock Cache
                ' A missing file is not cached, so a later Init retries it.
                If Not Cache.TryGetValue(path, mGroups) Then
                    If Not IO.File.Exists(path) Then
                        mGroups = New Dictionary(Of Integer, SortedDictionary(Of Integer, String))
                        GError.Current.Fail("GMMessage", "Init", "Message catalogue not found: " & path)
                        Return False
                    End If
                    mGroups = New Dictionary(Of Integer, SortedDictionary(Of Integer, String))
                    For Each line As String In IO.File.ReadAllLines(path, Text.Encoding.UTF8)
                        Dim parts() As String = line.Split(ControlChars.Tab)
                        ' Only lines with a numeric group and number and a third field are kept;
                        ' text after a further tab is dropped, and a repeated number keeps the
                        ' last text.
                        If parts.Length >= 3 AndAlso IsNumeric(parts(0)) AndAlso IsNumeric(parts(1)) Then
                            If Not mGroups.ContainsKey(CInt(parts(0))) Then mGroups(CInt(parts(0))) = New SortedDictionary(Of Integer, String)
                            mGroups(CInt(parts(0)))(CInt(parts(1))) = parts(2)
                        End If
                    Next
                    Cache(path) = mGroups
                End If
            End SyncLock
            Return True
        End Function

        ''' <summary>The text of a message, or "" when the catalogue has none.</summary>
        Public Function FindMessage(ByVal group As Integer, ByVal number As Integer) As String
            Dim texts As SortedDictionary(Of Integer, String) = Nothing
            Dim text As String = ""
            If mGroups.TryGetValue(group, texts) AndAlso texts.TryGetValue(number, text) Then Return text
            Return ""
        End Function

        ''' <summary>The numbered entries of a group: the value list of a domain.</summary>
        Public Function Domain(ByVal group As Integer) As SortedDictionary(Of Integer, String)
            Dim texts As SortedDictionary(Of Integer, String) = Nothing
            ' Returns the cached dictionary itself, ordered by number, not a copy.
            If mGroups.TryGetValue(group, texts) Then Return texts
            Return New SortedDictionary(Of Integer, String)
        End Function

        ''' <summary>The catalogue loaded from a path, for controls that are given only its name.</summary>
        Public Shared Function Open(ByVal dbPath As String) As GMMessage
            Dim m As New GMMessage
            ' The Init result is ignored: a missing catalogue gives an empty instance, whose
            ' FindMessage returns "".
            m.Init(dbPath)
            Return m
        End Function
    End Class
End Namespace
