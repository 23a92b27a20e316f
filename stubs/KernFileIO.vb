' Stand-in of the host program's file stream (KernFileIO), not the host itself: one string a line.
Namespace KernFileIO
    Public Class KernFileIO
        Private m_reader As StreamReader
        Private m_writer As StreamWriter

        ''' <summary>Opens the file for writing (created anew) or for reading.</summary>
        Public Sub New(ByVal filename As String, ByVal forWriting As Boolean)
            If forWriting Then
                m_writer = New StreamWriter(filename, False)
            Else
                m_reader = New StreamReader(filename)
            End If
        End Sub

        Public Sub WriteString(ByVal s As String)
            m_writer.WriteLine(s)
        End Sub

        ''' <summary>Reads the next string; past the end of the file it throws.</summary>
        Public Sub LoadStringW(ByRef s As String)
            Dim line As String = m_reader.ReadLine()
            If line Is Nothing Then Throw New EndOfStreamException()
            s = line
        End Sub

        Public Sub Close()
            If m_writer IsNot Nothing Then m_writer.Close()
            If m_reader IsNot Nothing Then m_reader.Close()
        End Sub
    End Class
End Namespace
