' Builds Windows Forms cursors from raw cursor file data by writing the bytes to a temporary file
' and loading that file through the user32 LoadCursorFromFileW function. The byte-array and stream
' paths both lead into CreateFromFile, which wraps the native handle in a Cursor. The shared
' constructor builds the two cached cursors once from embedded resources, so either property
' returns Nothing if its load failed.
Imports System
Imports System.IO
Imports System.Windows.Forms

Public Class CursorFactory
    ''' <summary>
    ''' The Unicode declaration binds to the wide-character entry point, which returns a zero handle
    ''' when the file cannot be loaded as a cursor.
    ''' </summary>
    Private Declare Unicode Function LoadCursorFromFile Lib "user32" Alias "LoadCursorFromFileW" (ByVal path As String) As IntPtr
    Private Shared m_PanCursor As Cursor = Nothing
    Private Shared m_ZoomRectCursor As Cursor = Nothing


    Public Shared ReadOnly Property PanCursor() As Cursor
        Get
            Return m_PanCursor
        End Get
    End Property

    Public Shared ReadOnly Property ZoomRectCursor() As Cursor
        Get
            Return m_ZoomRectCursor
        End Get
    End Property

    ''' <summary>
    ''' Returns null on failure
    ''' </summary>
    Public Shared Function CreateFromFile(ByVal fileName As String) As Cursor
        Dim hCursor As IntPtr
        Dim cursorResult As Cursor = Nothing
        Try
            hCursor = LoadCursorFromFile(fileName)
            ' A zero handle leaves cursorResult as Nothing, and any exception is swallowed with
            ' the same outcome.
            If Not IntPtr.Zero.Equals(hCursor) Then
                cursorResult = New Cursor(hCursor)
            End If
        Catch
        End Try
        Return cursorResult
    End Function

    ''' <summary>
    ''' Creates a cursor from a byte array. Returns null upon failure.
    ''' </summary>
    Public Shared Function CreateFromByteArray(ByVal bytes As Byte()) As Cursor
        Dim cursorResult As Cursor = Nothing
        Dim tempFile As String = String.Empty

        Try
            ' If creating the temp file throws, the Exists check below skips loading and the
            ' method returns Nothing.
            tempFile = System.IO.Path.GetTempFileName()
        Catch
        End Try

        If System.IO.File.Exists(tempFile) Then
            Dim fileStream As New FileStream(tempFile, FileMode.OpenOrCreate)
            fileStream.Position = 0
            fileStream.Write(bytes, 0, bytes.Length)
            fileStream.Flush()
            fileStream.Close()
            ' Ahora cargamos el cursor.
            cursorResult = CreateFromFile(tempFile)
            ' The file is deleted only after CreateFromFile returns, because the native call reads
            ' the cursor by path.
            System.IO.File.Delete(tempFile)
        End If

        Return cursorResult
    End Function

    ''' <summary>
    ''' Creates a cursor from a stream. Returns null upon failure.
    ''' </summary>
    Public Shared Function CreateFromStream(ByVal stream As System.IO.Stream) As Cursor
        Dim cursorResult As Cursor = Nothing
        ' The array covers the whole stream, so a 326-byte stream gives indices 0 to 325, and the
        ' stream must support Length and Position.
        Dim bytes((stream.Length - 1)) As Byte
        stream.Position = 0
        Dim numBytes As Integer = stream.Read(bytes, 0, bytes.Length)
        Dim tempFile As String = String.Empty

        Try
            tempFile = System.IO.Path.GetTempFileName()
        Catch
        End Try

        If System.IO.File.Exists(tempFile) Then
            Dim fileStream As New FileStream(tempFile, FileMode.OpenOrCreate)
            fileStream.Position = 0
            ' Only the bytes actually read are written, so a short read produces a truncated
            ' cursor file.
            fileStream.Write(bytes, 0, numBytes)
            fileStream.Flush()
            fileStream.Close()
            ' Ahora cargamos el cursor.
            cursorResult = CreateFromFile(tempFile)
            System.IO.File.Delete(tempFile)
        End If


        Return cursorResult
    End Function

    Shared Sub New()
        ' Runs once, before the first access to either shared property.
        m_PanCursor = CursorFactory.CreateFromByteArray(My.Resources.PanCur)
        m_ZoomRectCursor = CursorFactory.CreateFromByteArray(My.Resources.ZoomRect)
    End Sub
End Class
