Imports System
Imports System.IO
Imports System.Text
Imports System.Runtime.Serialization.Formatters.Binary

''' <summary>
''' Serializes one object graph to the file given by GetBinaryPath and reads it back. Failures are
''' logged through LogKit and never thrown to the caller.
''' </summary>
Module BinaryFileIO

    ' ****************************************************************
    ' Method: Save
    ' Save an object to binary file
    ' <param name="theObject">Object you wish to save.</param>
    ' ****************************************************************
    Public Sub Save(ByVal theObject As Object)
        Dim binwrite As BinaryWriter = Nothing
        Dim memstream As MemoryStream = Nothing
        Try
            Dim binfile As String = GetBinaryPath()

            ' Write object to memory
            memstream = New MemoryStream()
            Dim bform As New BinaryFormatter()
            bform.Serialize(memstream, theObject)

            ' FileMode.Create replaces any existing file, so each save fully overwrites the
            ' previous contents. It is opened only once the object has serialized, so a failed
            ' save leaves the previous file as it was.
            binwrite = New BinaryWriter(File.Open(binfile, FileMode.Create), Encoding.Unicode)

            ' Write object to disk
            binwrite.Write(memstream.ToArray())

            ' Clean up
            memstream.Close()
            binwrite.Close()

        Catch ex As Exception
            Dim mb1 As System.Reflection.MethodBase = _
                System.Reflection.MethodBase.GetCurrentMethod
            LogKit.Write(mb1, ex.Message)
        End Try
    End Sub

    ' ****************************************************************
    ' Method: Load
    ' Reads a data file from disk and converts it back into an object.
    ' <returns>An object</returns>
    ' ****************************************************************
    Public Function Load() As Object

        Dim binread As BinaryReader = Nothing
        Dim memstream As MemoryStream = Nothing
        Dim theObject As Object = Nothing
        Try
            Dim binFile As String = GetBinaryPath()

            Dim binInput As Byte() = Nothing

            ' A missing or unreadable file throws here, and a file longer than Integer.MaxValue
            ' bytes throws in CInt below. In every case the catch returns Nothing, which callers
            ' treat as no saved data.
            binread = New BinaryReader(File.Open(binFile, FileMode.Open), Encoding.Unicode)

            ' Read file
            binInput = binread.ReadBytes(CInt(binread.BaseStream.Length))
            memstream = New MemoryStream(binInput)

            ' Convert to object
            Dim bform As New BinaryFormatter()
            theObject = bform.Deserialize(memstream)

            ' Clean up
            binread.Close()
            memstream.Close()

            Return theObject

        Catch ex As Exception
            Dim mb1 As System.Reflection.MethodBase = _
                System.Reflection.MethodBase.GetCurrentMethod
            LogKit.Write(mb1, ex.Message)
            If binread IsNot Nothing Then binread.Close()
            ' This is Nothing for any failure up to and including Deserialize.
            Return theObject
        End Try
    End Function

    ' ****************************************************************
    ' Method: GetBinaryPath
    ' The settings file in the Data folder beside the executable, where LogKit keeps App.log.
    ' ****************************************************************
    Private Function GetBinaryPath() As String
        Dim path As String = System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.Location)
        Return System.IO.Path.Combine(path, "Data", "FHPsetting.dat")
    End Function

End Module
