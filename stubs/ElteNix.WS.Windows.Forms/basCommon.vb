' Stand-in for the common helpers of the maker's library ElteNix.WS.Windows.Forms: only the
' members the program calls, each doing its work with the framework.
Imports System.IO
Imports System.Net

Namespace ElteNix.WS.Windows.Forms

    Public Module basCommon

        ''' <summary>The exe's folder, without a trailing separator.</summary>
        Public Function Get_AppPath2() As String
            Return AppDomain.CurrentDomain.BaseDirectory.TrimEnd("/"c, "\"c)
        End Function

        ''' <summary>
        ''' The exe's name without its extension; the calling assembly's name where no exe started the
        ''' process (a test host).
        ''' </summary>
        <Runtime.CompilerServices.MethodImpl(Runtime.CompilerServices.MethodImplOptions.NoInlining)>
        Public Function Get_AppExeName2() As String
            Dim asm As Reflection.Assembly = If(Reflection.Assembly.GetEntryAssembly(), Reflection.Assembly.GetCallingAssembly())
            Return Path.GetFileNameWithoutExtension(asm.Location)
        End Function

        ''' <summary>The arguments after the exe, joined by spaces.</summary>
        Public Function Get_CommandLine() As String
            Return String.Join(" ", Environment.GetCommandLineArgs().Skip(1))
        End Function

        Public Function File_Found(ByVal strFileName As String) As Boolean
            Return File.Exists(strFileName)
        End Function

        ''' <summary>
        ''' Moves a file: 0 when moved, 1 when not. Leading blanks are dropped from both paths, as
        ''' Windows' path handling drops them.
        ''' </summary>
        Public Function File_Move(ByVal strFromName As String, ByVal strToName As String) As Integer
            Try
                File.Move(strFromName.TrimStart(), strToName.TrimStart())
            Catch ex As Exception
                Return 1
            End Try
            Return 0
        End Function

        ''' <summary>True when the text is one or more digits.</summary>
        Public Function Is_Numeric(ByVal strData As String) As Boolean
            Return strData.Length > 0 AndAlso strData.All(Function(c) c >= "0"c AndAlso c <= "9"c)
        End Function

        ''' <summary>The month-end date of a yyyy-MM-dd date, in the same format.</summary>
        Public Function Get_GetumatuDay(ByVal strDate As String) As String
            Dim dtDate As Date = Date.ParseExact(strDate, "yyyy-MM-dd", Globalization.CultureInfo.InvariantCulture)
            Return New Date(dtDate.Year, dtDate.Month, Date.DaysInMonth(dtDate.Year, dtDate.Month)).ToString("yyyy-MM-dd")
        End Function

        Public Function ReadFileAsBytes(ByVal strFileName As String) As Byte()
            Return File.ReadAllBytes(strFileName)
        End Function

        ''' <summary>A folder browser: the chosen folder, or "" on cancel.</summary>
        Public Function Get_Forder(ByVal strTitle As String, ByVal strPath As String) As String
            Using dlg As New FolderBrowserDialog
                dlg.Description = strTitle
                dlg.SelectedPath = strPath
                If dlg.ShowDialog() = DialogResult.OK Then
                    Return dlg.SelectedPath
                End If
            End Using
            Return ""
        End Function

        ''' <summary>An open-file dialog: the chosen file, or "" on cancel.</summary>
        Public Function Get_FileName(ByVal strFileName As String, ByVal strPath As String, ByVal strFilter As String, ByVal strTitle As String) As String
            Using dlg As New OpenFileDialog
                dlg.FileName = strFileName
                dlg.InitialDirectory = strPath
                dlg.Filter = strFilter
                dlg.Title = strTitle
                If dlg.ShowDialog() = DialogResult.OK Then
                    Return dlg.FileName
                End If
            End Using
            Return ""
        End Function

        ''' <summary>
        ''' Appends a timestamped line with both texts to strPath\yyyyMM\strFileName, creating the
        ''' folders.
        ''' </summary>
        Public Function Put_LogData_MonthInDay(ByVal strPath As String, ByVal strFileName As String, ByVal strData1 As String, ByVal strData2 As String) As Integer
            Try
                Dim strFolder As String = Path.Combine(strPath, Date.Today.ToString("yyyyMM"))
                Directory.CreateDirectory(strFolder)
                File.AppendAllText(Path.Combine(strFolder, strFileName),
                                   Date.Now.ToString("yyyy/MM/dd HH:mm:ss") & "," & strData1 & "," & strData2 & vbCrLf, Text.Encoding.Default)
            Catch ex As Exception
                Return 1
            End Try
            Return 0
        End Function

        ''' <summary>Downloads a file: "" when downloaded, the error text otherwise.</summary>
        Public Function DownLoadFile_VBOnly(ByVal strURL As String, ByVal strFileName As String) As String
            Try
                Using client As New WebClient
                    client.DownloadFile(strURL, strFileName)
                End Using
            Catch ex As Exception
                Return ex.Message
            End Try
            Return ""
        End Function

    End Module

    ''' <summary>The program declares one; no member of it is called.</summary>
    Public Class SslStreamCreator
    End Class

End Namespace
