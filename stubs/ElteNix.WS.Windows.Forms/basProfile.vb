' Stand-in for Windows' profile API (kernel32 GetPrivateProfileString / WritePrivateProfileString),
' which this host does not have: a managed reader and writer of INI files.
Imports System.IO
Imports System.Text

Namespace ElteNix.WS.Windows.Forms

    Public Module basProfile

        ''' <summary>
        ''' Fills lpReturnedString with the key's value, or with lpDefault when the file, section or
        ''' key is missing, cut to nSize - 1 characters. Returns the number of characters copied.
        ''' </summary>
        Public Function GetPrivateProfileString(ByVal lpAppName As String, ByVal lpKeyName As String, ByVal lpDefault As String,
                                                ByVal lpReturnedString As StringBuilder, ByVal nSize As Integer, ByVal lpFileName As String) As Integer
            Dim strValue As String = lpDefault & ""
            Dim lines As List(Of String) = Read_Lines(lpFileName)
            Dim intLine As Integer = Find_Key(lines, lpAppName, lpKeyName)

            If intLine >= 0 Then
                strValue = lines(intLine).Substring(lines(intLine).IndexOf("="c) + 1).Trim()
            End If
            If strValue.Length > nSize - 1 Then
                strValue = strValue.Substring(0, Math.Max(nSize - 1, 0))
            End If
            lpReturnedString.Length = 0
            lpReturnedString.Append(strValue)

            Return strValue.Length
        End Function

        ''' <summary>
        ''' Writes key=value into the section, creating the file, the section and the key as needed.
        ''' Returns 1 when written, 0 when the file could not be written.
        ''' </summary>
        Public Function WritePrivateProfileString(ByVal lpAppName As String, ByVal lpKeyName As String, ByVal lpString As String, ByVal lpFileName As String) As Integer
            Dim lines As List(Of String) = Read_Lines(lpFileName)
            Dim strLine As String = lpKeyName & "=" & lpString
            Dim intLine As Integer = Find_Key(lines, lpAppName, lpKeyName)

            If intLine >= 0 Then
                lines(intLine) = strLine
            Else
                Dim intSection As Integer = lines.FindIndex(Function(s) Is_Section(s, lpAppName))
                If intSection < 0 Then
                    lines.Add("[" & lpAppName & "]")
                    lines.Add(strLine)
                Else
                    ' The key goes after the last line of its section.
                    Dim intEnd As Integer = intSection + 1
                    While intEnd < lines.Count AndAlso Not lines(intEnd).Trim().StartsWith("[")
                        intEnd += 1
                    End While
                    While intEnd > intSection + 1 AndAlso lines(intEnd - 1).Trim().Length = 0
                        intEnd -= 1
                    End While
                    lines.Insert(intEnd, strLine)
                End If
            End If

            Try
                File.WriteAllLines(lpFileName, lines)
            Catch ex As Exception
                Return 0
            End Try
            Return 1
        End Function

        Private Function Read_Lines(ByVal strFileName As String) As List(Of String)
            If Not File.Exists(strFileName) Then
                Return New List(Of String)
            End If
            Return New List(Of String)(File.ReadAllLines(strFileName))
        End Function

        Private Function Is_Section(ByVal strLine As String, ByVal strSection As String) As Boolean
            Return String.Equals(strLine.Trim(), "[" & strSection & "]", StringComparison.OrdinalIgnoreCase)
        End Function

        ''' <summary>
        ''' The line index of the key inside the section, or -1. Names compare without case, as on Windows.
        ''' </summary>
        Private Function Find_Key(ByVal lines As List(Of String), ByVal strSection As String, ByVal strKey As String) As Integer
            Dim blnIn As Boolean = False
            For intLine As Integer = 0 To lines.Count - 1
                Dim strLine As String = lines(intLine).Trim()
                If strLine.StartsWith("[") Then
                    blnIn = Is_Section(strLine, strSection)
                ElseIf blnIn AndAlso strLine.Contains("=") AndAlso
                       String.Equals(strLine.Substring(0, strLine.IndexOf("="c)).Trim(), strKey, StringComparison.OrdinalIgnoreCase) Then
                    Return intLine
                End If
            Next
            Return -1
        End Function

    End Module

End Namespace
