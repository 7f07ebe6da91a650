' Stand-in for SevenZipSharp (namespace SevenZip) and the native 7z.dll it drives, which cannot be had here.
' Only the members the program calls: LZMA in the .lzma "alone" layout (5 property bytes, 8-byte
' little-endian uncompressed length, stream) handed on to SharpCompress, and zip extraction handed on to
' the framework's System.IO.Compression.ZipFile.
Imports System.IO
Imports System.Threading
Imports SharpCompress.Compressors.LZMA

Namespace SevenZip

    Public Class SevenZipBase
        ''' <summary>No native library is needed: the path is accepted and ignored.</summary>
        Public Shared Sub SetLibraryPath(ByVal libraryPath As String)
        End Sub
    End Class

    Public Class SevenZipCompressor
        Inherits SevenZipBase

        Public Shared Property LzmaDictionarySize As Integer = &H400000

        Public Shared Function CompressBytes(ByVal data As Byte()) As Byte()
            Dim corpo As New MemoryStream
            Dim proprieta As Byte()
            Using lzma As New LzmaStream(New LzmaEncoderProperties(False, LzmaDictionarySize), False, corpo)
                proprieta = lzma.Properties
                lzma.Write(data, 0, data.Length)
            End Using
            Dim uscita As New MemoryStream
            uscita.Write(proprieta, 0, 5)
            uscita.Write(BitConverter.GetBytes(CLng(data.Length)), 0, 8)
            Dim compressi As Byte() = corpo.ToArray
            uscita.Write(compressi, 0, compressi.Length)
            Return uscita.ToArray
        End Function
    End Class

    Public Class SevenZipExtractor
        Inherits SevenZipBase

        Private ReadOnly archivio As String

        Public Event ExtractionFinished As EventHandler(Of EventArgs)

        Public Sub New(ByVal archiveFullName As String)
            archivio = archiveFullName
        End Sub

        Public Shared Function ExtractBytes(ByVal data As Byte()) As Byte()
            If data Is Nothing OrElse data.Length < 13 Then Throw New ArgumentException("Not LZMA data")
            Dim proprieta(4) As Byte
            Array.Copy(data, proprieta, 5)
            Dim lunghezza As Long = BitConverter.ToInt64(data, 5)
            Dim ingresso As New MemoryStream(data, 13, data.Length - 13)
            Dim uscita As New MemoryStream
            Using lzma As New LzmaStream(proprieta, ingresso, data.Length - 13, lunghezza)
                lzma.CopyTo(uscita)
            End Using
            Return uscita.ToArray
        End Function

        ''' <summary>Extracts the zip archive into directory on a worker thread, then raises
        ''' ExtractionFinished on the caller's thread (after the caller has added its handler).</summary>
        Public Sub BeginExtractArchive(ByVal directory As String)
            Dim contesto As SynchronizationContext = SynchronizationContext.Current
            Dim lavoro As New Thread(
                Sub()
                    Compression.ZipFile.ExtractToDirectory(archivio, directory)
                    If contesto IsNot Nothing Then
                        contesto.Post(Sub(stato) RaiseEvent ExtractionFinished(Me, EventArgs.Empty), Nothing)
                    Else
                        RaiseEvent ExtractionFinished(Me, EventArgs.Empty)
                    End If
                End Sub)
            lavoro.IsBackground = True
            lavoro.Start()
        End Sub
    End Class

End Namespace
