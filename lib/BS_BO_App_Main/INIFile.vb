''' <summary>
''' Reads and writes keys of an INI file (lines "[section]" and "key=value"). Section and key
''' names are compared without regard to case.
''' </summary>
Public Class INIFile
    Public mstrINIFileName As String = ""
    Public mstrINIFilePath As String = ""

    ''' <summary>
    ''' With an empty mstrINIFilePath the file name alone is used, so it is looked up relative to
    ''' the current directory.
    ''' </summary>
    Private ReadOnly Property FullName() As String
        Get
            Return Path.Combine(mstrINIFilePath, mstrINIFileName)
        End Get
    End Property

    ''' <summary>The key's value, or vstrDefault when the file, section or key is missing.</summary>
    Public Function Read(ByVal vstrSection As String, ByVal vstrKey As String, ByVal vstrDefault As String) As String
        ' A missing file only yields the default and is never created here.
        If Not File.Exists(FullName) Then Return vstrDefault
        ' Lines before the first header belong to section "", so they match only when vstrSection
        ' is "".
        Dim lstrSection As String = ""
        For Each lstrLine As String In File.ReadAllLines(FullName)
            lstrLine = lstrLine.Trim
            If lstrLine.StartsWith("[") AndAlso lstrLine.EndsWith("]") Then
                ' The header text between the brackets is taken as is, so "[ app ]" names " app "
                ' and does not match "app".
                lstrSection = lstrLine.Substring(1, lstrLine.Length - 2)
            ElseIf String.Compare(lstrSection, vstrSection, True) = 0 AndAlso lstrLine.IndexOf("="c) > 0 Then
                ' IndexOf > 0 skips lines that start with "=" because they have no key; the key is
                ' trimmed and compared without regard to case.
                If String.Compare(lstrLine.Substring(0, lstrLine.IndexOf("="c)).Trim, vstrKey, True) = 0 Then
                    ' The first matching key wins, and the value is everything after the first
                    ' "=", so "a=b=c" gives "b=c".
                    Return lstrLine.Substring(lstrLine.IndexOf("="c) + 1).Trim
                End If
            End If
        Next
        Return vstrDefault
    End Function

    ''' <summary>Sets the key, adding the section, the key or the file itself as needed.</summary>
    Public Sub Write(ByVal vstrSection As String, ByVal vstrKey As String, ByVal vstrValue As String)
        Dim lobjLines As New List(Of String)
        If File.Exists(FullName) Then lobjLines.AddRange(File.ReadAllLines(FullName))
        Dim lstrLine As String = vstrKey & "=" & vstrValue
        ' -1 means the section was never seen, -2 means an existing key was replaced, and 0 or
        ' more is the index to insert at.
        Dim lintInsert As Integer = -1
        Dim lbolInSection As Boolean = False

        For lintIndex As Integer = 0 To lobjLines.Count - 1
            Dim lstrText As String = lobjLines(lintIndex).Trim
            If lstrText.StartsWith("[") AndAlso lstrText.EndsWith("]") Then
                lbolInSection = String.Compare(lstrText.Substring(1, lstrText.Length - 2), vstrSection, True) = 0
                ' The insert point starts right after the header. Each later non-empty line of the
                ' section moves it forward, so the key goes after the last non-empty line, before
                ' blank lines. For example, writing a/y into ["[a]","x=1","","[b]"] inserts at
                ' index 2.
                If lbolInSection Then lintInsert = lintIndex + 1
            ElseIf lbolInSection AndAlso lstrText.Length > 0 Then
                If lstrText.IndexOf("="c) > 0 AndAlso String.Compare(lstrText.Substring(0, lstrText.IndexOf("="c)).Trim, vstrKey, True) = 0 Then
                    lobjLines(lintIndex) = lstrLine
                    lintInsert = -2
                    ' Only the first matching key is replaced; any later duplicates stay.
                    Exit For
                End If
                lintInsert = lintIndex + 1
            End If
        Next

        If lintInsert = -1 Then
            lobjLines.Add("[" & vstrSection & "]")
            lobjLines.Add(lstrLine)
        ElseIf lintInsert >= 0 Then
            lobjLines.Insert(lintInsert, lstrLine)
        End If

        ' The whole file is rewritten. A missing folder is created first when a path is given.
        If mstrINIFilePath.Length > 0 Then Directory.CreateDirectory(mstrINIFilePath)
        File.WriteAllLines(FullName, lobjLines.ToArray)
    End Sub
End Class
