' Appends timestamped messages to a log file in the Data folder beside the executable, keeping
' only the newest LineSize lines. Each call reads the whole file, adds the message, drops the
' oldest lines and rewrites the file. Any failure is silently dropped, so logging never raises an
' error to its caller.
Imports System.IO
Imports System.Text
Imports System.Windows

Public Class LogKit
    Private Shared _FileName As String = "App.log"
    Public Shared Property FileName() As String
        Get

            Return _FileName
        End Get
        Set(ByVal value As String)
            If value.Length = 0 Then Exit Property
            _FileName = value
        End Set
    End Property

    Private Shared _LineSize As Integer = 1000
    Public Shared Property LineSize() As Integer
        Get

            Return _LineSize
        End Get
        Set(ByVal value As Integer)
            ' Values below 1 become 1, so at least the newest message is always kept.
            If value < 1 Then value = 1
            _LineSize = value
        End Set
    End Property

    Public Shared Sub Write(ByRef MethodBase As System.Reflection.MethodBase, ByVal Message As String)

        Try
            Dim classname As String = MethodBase.DeclaringType.Name
            Dim funcname As String = MethodBase.Name
            Dim mystring As String = "{0} {1}, {2}, {3}"
            Dim time As DateTime = Date.Now
            ' This gives a line such as "time FHPsetting, Load, message".
            mystring = String.Format(mystring, time.ToString, classname, funcname, Message)

            Write(mystring)

        Catch ex As Exception

        End Try
    End Sub

    Public Shared Sub Write(ByVal Message As String)
        Try

            Dim fname As String = GetAppPath() & "\Data\"

            ' Dir returns an empty string when the folder is missing or empty; CreateDirectory
            ' leaves an existing folder as it is.
            If Dir(fname).Length = 0 Then
                Directory.CreateDirectory(fname)
            End If
            fname &= _FileName

            Dim sub_str As String = String.Empty
            Dim qary As New List(Of String)

            If Dir(fname).Length > 0 Then
                Using sr As New StreamReader(fname, System.Text.Encoding.UTF8)
                    sub_str = sr.ReadToEnd
                End Using
            End If

            If sub_str.Length > 0 Then
                qary.AddRange(sub_str.Split(New String() {ControlChars.CrLf}, StringSplitOptions.None))
            End If

            qary.Add(Message)

            ' With LineSize 1000 and 1000 lines already stored, adding a message gives 1001 lines,
            ' so the oldest one is removed.
            Do While qary.Count > _LineSize
                qary.RemoveAt(0)
            Loop

            ' Append is False, so the trimmed list replaces the whole file, joined with the same
            ' CrLf used for splitting.
            Using sw As New StreamWriter(fname, False, System.Text.Encoding.UTF8)
                sw.Write(String.Join(ControlChars.CrLf, qary.ToArray))
            End Using

        Catch ex As Exception

        End Try
    End Sub

    Private Shared Function GetAppPath() As String
        Dim path As String = System.Reflection.Assembly.GetExecutingAssembly.Location
        path = System.IO.Path.GetDirectoryName(path)
        Return path
    End Function
End Class
