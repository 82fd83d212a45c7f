' Stand-in for SperryShared, the add-in engine's shared helpers, which can't be had here.
Imports System.IO
Imports System.Reflection
Imports System.Runtime.CompilerServices

Namespace SperryShared

    Public Class CYSUtil

        ''' <summary>The engine's title: every module keeps its settings under this app name.</summary>
        Public Shared Function YSUtil_GetAppTitle() As String
            Return "Sperry"
        End Function

        Public Shared Function YSUtil_MsgBox(ByVal prompt As String, Optional ByVal buttons As MsgBoxStyle = MsgBoxStyle.OkOnly, Optional ByVal title As String = "") As MsgBoxResult
            Return MsgBox(prompt, buttons, title)
        End Function

        ''' <summary>The engine's per-user folder, created when missing, ending in a separator.</summary>
        Public Shared Function YSUtil_GetAppDataFolder() As String
            Dim folder As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), YSUtil_GetAppTitle())
            Directory.CreateDirectory(folder)
            Return folder & Path.DirectorySeparatorChar
        End Function

        ''' <summary>
        ''' Fills a new collection with the section's language strings, read from the "key=text"
        ''' lines of the file SECTION.lang beside the calling assembly.
        ''' </summary>
        <MethodImpl(MethodImplOptions.NoInlining)>
        Public Shared Sub YSUtil_LoadLanguageStrings(ByRef strings As Collection, ByVal section As String)
            strings = New Collection
            Dim folder As String = Path.GetDirectoryName(Assembly.GetCallingAssembly().Location)
            For Each line As String In File.ReadAllLines(Path.Combine(folder, section & ".lang"))
                Dim pair() As String = line.Split(New Char() {"="c}, 2)
                If pair.Length = 2 Then strings.Add(pair(1), pair(0))
            Next
        End Sub

        ''' <summary>The text under the key, taken as text, or "" when there is none.</summary>
        Public Shared Function YSUtil_GetHelpForControl(ByVal texts As Collection, ByVal key As Object) As String
            If texts.Contains(CStr(key)) Then Return CStr(texts(CStr(key)))
            Return ""
        End Function

    End Class

    Public Class CLog
        ''' <summary>Appends a timestamped line to the engine's log in its app-data folder.</summary>
        Public Sub SaveMessage(ByVal section As String, ByVal functionName As String, ByVal msg As String)
            Dim line As String = String.Join(vbTab, Now.ToString("yyyy-MM-dd HH:mm:ss"), section, functionName, msg)
            File.AppendAllText(CYSUtil.YSUtil_GetAppDataFolder() & CYSUtil.YSUtil_GetAppTitle() & ".log", line & Environment.NewLine)
        End Sub
    End Class

End Namespace
