' Appends timestamped error entries and typed information entries to two separate text files in
' the folder of the running assembly. Each call opens, writes and closes its own file, so no state
' is shared between calls.
Imports System
Imports System.Collections.Generic
Imports System.Text
Imports System.Reflection
Imports System.IO
Imports Microsoft.WindowsCE.Forms

Public Class ErrorLog
    Friend Shared Sub Append(ByVal [message] As String, ByVal [stacktrace] As String)
        Dim FilePath As String = String.Format("{0}\ErrorLog.txt", Path.GetDirectoryName(Assembly.GetExecutingAssembly.Location))

        If File.Exists(FilePath) Then
            Dim FileInformation As New FileInfo(FilePath)

            ' Once the file is over 102400 bytes it is deleted before this write, so the log
            ' starts again instead of growing without bound; a file of exactly 102400 bytes is
            ' kept.
            If FileInformation.Length > 102400 Then FileInformation.Delete()
        End If

        Using sWriter As New StreamWriter(FilePath, True, System.Text.Encoding.UTF8)

            sWriter.WriteLine(String.Format("-=-=-=-=-=--=-=-" & vbLf & "{0}" & vbLf & "MESSAGE:" & vbLf & "{1}" & vbLf & "STACK TRACE:" & vbLf & "{2}" & vbLf, DateTime.Now.ToString(), [message], [stacktrace]))
        End Using
    End Sub

    ''' <summary>
    ''' Uses the same size cap and append steps as Append, but writes to Information.txt and its
    ''' entries carry no timestamp.
    ''' </summary>
    Friend Shared Sub WriteText(ByVal Type As String, ByVal Text As String)
        Dim FilePath As String = String.Format("{0}\Information.txt", Path.GetDirectoryName(Assembly.GetExecutingAssembly.Location))

        If File.Exists(FilePath) Then
            Dim FileInformation As New FileInfo(FilePath)

            If FileInformation.Length > 102400 Then FileInformation.Delete()
        End If

        Using sWriter As New StreamWriter(FilePath, True, System.Text.Encoding.UTF8)

            sWriter.WriteLine(String.Format("-=-=-=-=-=--=-=-" & vbLf & "INFO TYPE:" & vbLf & "{0}" & vbLf & "INFO TEXT:" & vbLf & "{1}" & vbLf, Type, Text))
        End Using
    End Sub

End Class
