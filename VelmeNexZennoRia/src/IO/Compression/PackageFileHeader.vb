Imports System.IO

Namespace IO.Compression

    ''' <summary>
    ''' One entry of a package: its index, where the file came from, its sizes and its CRC. The
    ''' layout on disk is described in PackageFile.
    ''' </summary>
    Public Class PackageFileHeader

#Region " Public Properties "

        ''' <summary>
        ''' The entry's index in the package. It is kept for the life of the entry, so deleting
        ''' other entries never changes it.
        ''' </summary>
        Public ReadOnly Property FileIndex As Integer

        ''' <summary>
        ''' The full path of the file when it was added.
        ''' </summary>
        Public ReadOnly Property FileName As String

        ''' <summary>
        ''' The folder of the file relative to the item that was added, "\" separated; empty for a
        ''' file that was added by itself.
        ''' </summary>
        Public ReadOnly Property FileRelativePath As String

        ''' <summary>
        ''' The uncompressed size in bytes.
        ''' </summary>
        Public ReadOnly Property FileSize As Long

        ''' <summary>
        ''' The size in bytes after compression.
        ''' </summary>
        Public ReadOnly Property FileCompressedSize As Long

        ''' <summary>
        ''' The bytes stored in the package for the entry's data: the compressed size, padded by
        ''' the encryption when the package is password protected.
        ''' </summary>
        Public ReadOnly Property FileInternalCompressedSize As Long

#End Region

#Region " Friend Members "

        Friend ReadOnly Property FileCRC As UInteger
        Friend ReadOnly Property InitializationVector As Byte() = New Byte(15) {}

        ''' <summary>
        ''' Where the entry's stored data starts in the package file.
        ''' </summary>
        Friend ReadOnly Property DataOffset As Long

        Friend Sub New(ByVal FileIndex As Integer, ByVal FileName As String, ByVal FileRelativePath As String, _
                       ByVal FileSize As Long, ByVal FileCompressedSize As Long, ByVal FileCRC As UInteger)
            _FileIndex = FileIndex
            _FileName = FileName
            _FileRelativePath = FileRelativePath
            _FileSize = FileSize
            _FileCompressedSize = FileCompressedSize
            _FileCRC = FileCRC
        End Sub

        ''' <summary>
        ''' Reads an entry header and skips its data, leaving the reader at the next entry.
        ''' </summary>
        Friend Shared Function Read(ByVal Reader As BinaryReader) As PackageFileHeader
            Dim pfh As New PackageFileHeader(Reader.ReadInt32(), Reader.ReadString(), Reader.ReadString(), _
                                             Reader.ReadInt64(), Reader.ReadInt64(), 0)
            pfh._FileInternalCompressedSize = Reader.ReadInt64()
            pfh._FileCRC = Reader.ReadUInt32()
            pfh._InitializationVector = Reader.ReadBytes(16)
            pfh._DataOffset = Reader.BaseStream.Position
            If pfh._FileSize < 0 OrElse pfh._FileInternalCompressedSize < 0 OrElse _
               pfh._DataOffset + pfh._FileInternalCompressedSize > Reader.BaseStream.Length Then
                Throw New InvalidDataException("The entry " & pfh._FileName & " runs past the end of the package.")
            End If
            Reader.BaseStream.Seek(pfh._FileInternalCompressedSize, SeekOrigin.Current)
            Return pfh
        End Function

        ''' <summary>
        ''' Writes the entry header followed by its stored data.
        ''' </summary>
        Friend Sub Write(ByVal Writer As BinaryWriter, ByVal InitializationVector As Byte(), ByVal StoredData As Byte())
            _InitializationVector = InitializationVector
            _FileInternalCompressedSize = StoredData.Length
            Writer.Write(_FileIndex)
            Writer.Write(_FileName)
            Writer.Write(_FileRelativePath)
            Writer.Write(_FileSize)
            Writer.Write(_FileCompressedSize)
            Writer.Write(_FileInternalCompressedSize)
            Writer.Write(_FileCRC)
            Writer.Write(_InitializationVector)
            Writer.Write(StoredData)
        End Sub

#End Region

    End Class

End Namespace
