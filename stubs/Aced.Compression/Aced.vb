' STAND-IN for the AcedUtils compression library (Aced.Compression: AcedDeflator, AcedInflator),
' which can't be had. It holds only the members the engine calls on message chunks (transfer and
' remote-restore file chunks, update file chunks, the event log transfer) and does the real work with
' the framework's DeflateStream. Its block format is its own: a 4-byte little-endian length of the
' original data, then the deflated data. Both ends of ION's wire are this project's, so they agree; a
' peer using the real library could not read it.
Imports System.IO
Imports System.IO.Compression

Public Enum AcedCompressionLevel
    Store = 0
    Fastest = 1
    Fast = 2
    Normal = 3
    Maximum = 4
End Enum

''' <summary>
''' Compresses a block of bytes into a new array.
''' </summary>
Public Class AcedDeflator

    ''' <summary>
    ''' Compresses intLength bytes of bytSource from intOffset. The result keeps intBeforeGap free
    ''' bytes in front of the compressed block and intAfterGap free bytes after it.
    ''' </summary>
    Public Function Compress(ByVal bytSource As Byte(), ByVal intOffset As Integer, ByVal intLength As Integer, _
                             ByVal enmLevel As AcedCompressionLevel, ByVal intBeforeGap As Integer, ByVal intAfterGap As Integer) As Byte()
        Dim enmDeflateLevel As CompressionLevel
        Select Case enmLevel
            Case AcedCompressionLevel.Store
                enmDeflateLevel = CompressionLevel.NoCompression
            Case AcedCompressionLevel.Fastest, AcedCompressionLevel.Fast
                enmDeflateLevel = CompressionLevel.Fastest
            Case Else
                enmDeflateLevel = CompressionLevel.Optimal
        End Select

        Using stmOut As New MemoryStream
            stmOut.Write(New Byte(intBeforeGap - 1) {}, 0, intBeforeGap)
            stmOut.Write(BitConverter.GetBytes(intLength), 0, 4)
            Using stmDeflate As New DeflateStream(stmOut, enmDeflateLevel, True)
                stmDeflate.Write(bytSource, intOffset, intLength)
            End Using
            stmOut.Write(New Byte(intAfterGap - 1) {}, 0, intAfterGap)
            Return stmOut.ToArray()
        End Using
    End Function

End Class

''' <summary>
''' Restores a block written by AcedDeflator.Compress.
''' </summary>
Public Class AcedInflator

    ''' <summary>
    ''' Decompresses the block that starts at intOffset of bytSource. The result keeps intBeforeGap
    ''' free bytes in front of the data and intAfterGap free bytes after it.
    ''' </summary>
    Public Function Decompress(ByVal bytSource As Byte(), ByVal intOffset As Integer, _
                               ByVal intBeforeGap As Integer, ByVal intAfterGap As Integer) As Byte()
        Dim intLength As Integer = BitConverter.ToInt32(bytSource, intOffset)
        If intLength < 0 Then Throw New InvalidDataException("The compressed block is damaged.")
        Dim bytResult(intBeforeGap + intLength + intAfterGap - 1) As Byte

        Using stmIn As New MemoryStream(bytSource, intOffset + 4, bytSource.Length - intOffset - 4)
            Using stmInflate As New DeflateStream(stmIn, CompressionMode.Decompress)
                Dim intRead As Integer = 0
                Do While intRead < intLength
                    Dim intCount As Integer = stmInflate.Read(bytResult, intBeforeGap + intRead, intLength - intRead)
                    If intCount = 0 Then Throw New InvalidDataException("The compressed block is shorter than its length says.")
                    intRead += intCount
                Loop
            End Using
        End Using
        Return bytResult
    End Function

End Class
