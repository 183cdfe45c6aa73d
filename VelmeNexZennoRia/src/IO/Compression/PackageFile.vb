Imports System.IO
Imports System.IO.Compression
Imports System.Security.Cryptography
Imports System.Text

Namespace IO.Compression

    ''' <summary>
    ''' A package file: many files compressed into one, optionally protected by a password. One
    ''' instance can open one package after another. Every change (add, delete, password) is written
    ''' to disk before the call returns, so a package needs no saving and may be left without Close.
    ''' </summary>
    ''' <remarks>
    ''' Layout (little-endian; a string is a 7-bit encoded UTF-8 byte count followed by the bytes):
    ''' <code>
    ''' header   8 bytes   signature "VNZRPKG1"
    '''          1 byte    flags: bit 0 set when the package is password protected
    '''          1 byte    CompressionType of the entries (0 = Deflate)
    '''          16 bytes  salt of the password key (zeros without a password)
    '''          32 bytes  password verifier (zeros without a password)
    ''' entries  one after another up to the end of the file:
    '''          Int32     FileIndex (kept for the life of the entry)
    '''          String    FileName (full path of the file when it was added)
    '''          String    FileRelativePath ("\" separated, empty for a file added by itself)
    '''          Int64     FileSize (uncompressed)
    '''          Int64     FileCompressedSize (after Deflate)
    '''          Int64     FileInternalCompressedSize (n, the bytes stored below)
    '''          UInt32    CRC-32 of the uncompressed data
    '''          16 bytes  AES initialization vector (zeros without a password)
    '''          n bytes   the Deflate data; AES-256-CBC encrypted (PKCS7) with a password
    ''' </code>
    ''' With a password, PBKDF2 (Rfc2898, 10,000 iterations, the salt) gives 64 bytes: the first 32
    ''' are the AES key, the last 32 the verifier that UnlockPackage compares.
    ''' </remarks>
    Public Class PackageFile
        Implements IDisposable

        Private Const Signature As String = "VNZRPKG1"
        Private Const HeaderLength As Integer = 58
        Private Const KeyIterations As Integer = 10000

        Private Shared _CRCTable As UInteger()

        Private _FileName As String = ""
        Private _IsFileOpen As Boolean = False
        Private _HasPassword As Boolean = False
        Private _Compression As CompressionType = CompressionType.Deflate
        Private _Salt As Byte() = New Byte(15) {}
        Private _Verifier As Byte() = New Byte(31) {}
        ''' <summary>
        ''' The AES key; Nothing without a password and while the package is locked.
        ''' </summary>
        Private _Key As Byte() = Nothing
        Private _Password As String = ""
        Private _Entries As New List(Of PackageFileHeader)

#Region " Constructors "

        Public Sub New()
        End Sub

        ''' <summary>
        ''' Creates the instance and opens the package (see Open).
        ''' </summary>
        Public Sub New(ByVal FileName As String, ByVal UsePassword As Boolean, ByVal CreateNew As Boolean, _
                       ByVal Password As String, ByVal Compression As CompressionType)
            Me.Open(FileName, UsePassword, CreateNew, Password, Compression)
        End Sub

#End Region

#Region " Public Properties "

        Public ReadOnly Property IsFileOpen() As Boolean
            Get
                Return _IsFileOpen
            End Get
        End Property

        ''' <summary>
        ''' Whether the open package is password protected; known before it is unlocked. Throws
        ''' when no package is open.
        ''' </summary>
        Public ReadOnly Property HasPassword() As Boolean
            Get
                If Not _IsFileOpen Then Throw New InvalidOperationException("No package file is open.")
                Return _HasPassword
            End Get
        End Property

#End Region

#Region " Public Methods "

        ''' <summary>
        ''' Opens a package, or creates it (replacing any file of that name) when CreateNew is True.
        ''' With UsePassword an existing package is unlocked with Password, and a new one is
        ''' protected by it. A protected package opened without its password stays locked until
        ''' UnlockPackage succeeds. Compression applies to a new package; Unknown means Deflate.
        ''' </summary>
        Public Sub Open(ByVal FileName As String, ByVal UsePassword As Boolean, ByVal CreateNew As Boolean, _
                        Optional ByVal Password As String = "", _
                        Optional ByVal Compression As CompressionType = CompressionType.Unknown)

            Me.Close()
            If CreateNew Then
                _Compression = If(Compression = CompressionType.Unknown, CompressionType.Deflate, Compression)
                Me.SetPassword(If(UsePassword, Password, ""))
                Using writer As New BinaryWriter(File.Create(FileName))
                    Me.WriteHeader(writer)
                End Using
            Else
                Me.ReadPackage(FileName)
                If UsePassword Then Me.UnlockPackage(Password)
            End If
            _FileName = FileName
            _IsFileOpen = True

        End Sub

        Public Sub Close()
            _IsFileOpen = False
            _FileName = ""
            _HasPassword = False
            _Key = Nothing
            _Password = ""
            _Entries.Clear()
        End Sub

        ''' <summary>
        ''' Whether the file exists and holds a whole package. Leaves the open package as it is.
        ''' </summary>
        Public Function IsPackageFile(ByVal FileName As String) As Boolean
            Try
                Call New PackageFile().ReadPackage(FileName)
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function

        ''' <summary>
        ''' Unlocks a protected package. Returns False, leaving it locked, for a wrong password;
        ''' True at once for a package without a password.
        ''' </summary>
        Public Function UnlockPackage(ByVal Password As String) As Boolean
            If Not _HasPassword Then Return True
            Dim derived As Byte() = DeriveKey(Password, _Salt)
            For i As Integer = 0 To 31
                If derived(32 + i) <> _Verifier(i) Then Return False
            Next
            _Key = KeyPart(derived, 0)
            _Password = Password
            Return True
        End Function

        ''' <summary>
        ''' The password of the unlocked package; empty without one.
        ''' </summary>
        Public Function GetPassword() As String
            Return _Password
        End Function

        ''' <summary>
        ''' Sets, changes or (with an empty string) removes the password and rewrites every entry
        ''' under it. The package must be unlocked.
        ''' </summary>
        Public Sub ChangePassword(ByVal NewPassword As String)
            Me.CheckUnlocked()
            If NewPassword = _Password Then Return
            Dim oldKey As Byte() = _Key
            Me.SetPassword(NewPassword)
            Me.RewritePackage(_Entries, oldKey)
        End Sub

        Public Function GetAllFileEntries() As List(Of PackageFileHeader)
            Return New List(Of PackageFileHeader)(_Entries)
        End Function

        ''' <summary>
        ''' The indexes of the entries with this file name (no folder; case ignored).
        ''' </summary>
        Public Function GetIndexesByFilename(ByVal FileName As String) As Integer()
            Return Me.GetIndexes(Function(pfh) String.Compare(Path.GetFileName(pfh.FileName), FileName, True) = 0)
        End Function

        ''' <summary>
        ''' The indexes of the entries with this extension ("xml" or ".xml"; case ignored).
        ''' </summary>
        Public Function GetIndexesByFileExtension(ByVal Extension As String) As Integer()
            Return Me.GetIndexes(Function(pfh) String.Compare(Path.GetExtension(pfh.FileName).TrimStart("."c), _
                                                              Extension.TrimStart("."c), True) = 0)
        End Function

        ''' <summary>
        ''' Adds files, and the files below any folder given (their relative path starts with the
        ''' folder's name). An entry is added even when one of the same name exists.
        ''' </summary>
        Public Sub AddFiles(ByVal Files As String())

            Me.CheckUnlocked()
            Dim nextIndex As Integer = 0
            For Each pfh As PackageFileHeader In _Entries
                nextIndex = Math.Max(nextIndex, pfh.FileIndex + 1)
            Next

            Using writer As New BinaryWriter(New FileStream(_FileName, FileMode.Append, FileAccess.Write))
                For Each item As String In Files
                    If Directory.Exists(item) Then
                        Dim parent As String = Path.GetDirectoryName(Path.GetFullPath(item).TrimEnd(Path.DirectorySeparatorChar, Path.AltDirectorySeparatorChar))
                        For Each fileName As String In Directory.GetFiles(item, "*", SearchOption.AllDirectories)
                            Dim relative As String = Path.GetDirectoryName(Path.GetFullPath(fileName)).Substring(parent.Length)
                            Me.AppendEntry(writer, nextIndex, fileName, relative.Trim(Path.DirectorySeparatorChar).Replace(Path.DirectorySeparatorChar, "\"c))
                            nextIndex += 1
                        Next
                    Else
                        Me.AppendEntry(writer, nextIndex, item, "")
                        nextIndex += 1
                    End If
                Next
            End Using
            Me.ReadPackage(_FileName)

        End Sub

        Public Sub AddFile(ByVal FileName As String)
            Me.AddFiles(New String() {FileName})
        End Sub

        ''' <summary>
        ''' Removes the entry with this index. The other entries keep their indexes.
        ''' </summary>
        Public Sub DeleteFile(ByVal FileIndex As Integer)
            Me.CheckUnlocked()
            Me.RewritePackage(_Entries.FindAll(Function(pfh) pfh.FileIndex <> FileIndex), _Key)
        End Sub

        Public Function ExtractFiles(ByVal FileIndexes As Integer(), ByVal ExtractInfo As PackageExtractionInfo) As PackageExtractionResultDetails
            Return Me.ExtractFiles(FileIndexes, ExtractInfo.ExtractType, ExtractInfo.ExtractPath, ExtractInfo.OverwriteFiles)
        End Function

        Public Function ExtractAllFiles(ByVal ExtractType As PackageExtractionType, ByVal ExtractPath As String, _
                                        ByVal OverwriteFiles As Boolean) As PackageExtractionResultDetails
            Return Me.ExtractFiles(Me.GetIndexes(Function(pfh) True), ExtractType, ExtractPath, OverwriteFiles)
        End Function

        ''' <summary>
        ''' Writes the entries with these indexes below ExtractPath (see PackageExtractionType). An
        ''' existing file is replaced only with OverwriteFiles, else skipped. An entry whose data
        ''' fails its CRC check is not written.
        ''' </summary>
        Public Function ExtractFiles(ByVal FileIndexes As Integer(), ByVal ExtractType As PackageExtractionType, _
                                     ByVal ExtractPath As String, ByVal OverwriteFiles As Boolean) As PackageExtractionResultDetails

            Dim erd As New PackageExtractionResultDetails()
            If _HasPassword AndAlso _Key Is Nothing Then
                erd.Complete(True)
                Return erd
            End If

            Using reader As New BinaryReader(File.OpenRead(_FileName))
                For Each pfh As PackageFileHeader In _Entries
                    If Array.IndexOf(FileIndexes, pfh.FileIndex) < 0 Then Continue For

                    Dim target As String = GetTargetName(pfh, ExtractType, ExtractPath)
                    Dim exists As Boolean = File.Exists(target)
                    If exists AndAlso Not OverwriteFiles Then
                        erd.AddSkipped()
                        Continue For
                    End If

                    Dim data As Byte()
                    Try
                        reader.BaseStream.Position = pfh.DataOffset
                        data = Decompress(Transform(reader.ReadBytes(CInt(pfh.FileInternalCompressedSize)), _Key, pfh.InitializationVector, False))
                        If ComputeCRC(data) <> pfh.FileCRC Then Throw New InvalidDataException()
                    Catch ex As Exception
                        erd.AddCRCError(pfh.FileName)
                        Continue For
                    End Try

                    Try
                        Directory.CreateDirectory(Path.GetDirectoryName(target))
                        File.WriteAllBytes(target, data)
                        erd.AddExtracted(exists)
                    Catch ex As Exception
                        erd.AddError(pfh.FileName, ex.Message)
                    End Try
                Next
            End Using

            erd.Complete(False)
            Return erd

        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            Me.Close()
        End Sub

#End Region

#Region " Private Members "

        Private Sub CheckUnlocked()
            If Not _IsFileOpen Then Throw New InvalidOperationException("No package file is open.")
            If _HasPassword AndAlso _Key Is Nothing Then Throw New InvalidOperationException("The package is password protected and has not been unlocked.")
        End Sub

        Private Function GetIndexes(ByVal Match As Predicate(Of PackageFileHeader)) As Integer()
            Return _Entries.FindAll(Match).ConvertAll(Function(pfh) pfh.FileIndex).ToArray()
        End Function

        ''' <summary>
        ''' Reads the header and the entry list of a package; throws when the file is not a whole
        ''' package. The key of an unlocked package is kept.
        ''' </summary>
        Private Sub ReadPackage(ByVal FileName As String)
            Using reader As New BinaryReader(File.OpenRead(FileName))
                If reader.BaseStream.Length < HeaderLength OrElse _
                   Encoding.ASCII.GetString(reader.ReadBytes(Signature.Length)) <> Signature Then
                    Throw New InvalidDataException(FileName & " is not a package file.")
                End If
                _HasPassword = (reader.ReadByte() And 1) = 1
                _Compression = CType(reader.ReadByte(), CompressionType)
                _Salt = reader.ReadBytes(16)
                _Verifier = reader.ReadBytes(32)
                _Entries.Clear()
                Do While reader.BaseStream.Position < reader.BaseStream.Length
                    _Entries.Add(PackageFileHeader.Read(reader))
                Loop
            End Using
        End Sub

        Private Sub WriteHeader(ByVal Writer As BinaryWriter)
            Writer.Write(Encoding.ASCII.GetBytes(Signature))
            Writer.Write(CByte(If(_HasPassword, 1, 0)))
            Writer.Write(CByte(_Compression))
            Writer.Write(_Salt)
            Writer.Write(_Verifier)
        End Sub

        ''' <summary>
        ''' Writes the package anew with these entries, under the current password. OldKey is the
        ''' key the entries' data is stored under now; when it is the current key the data is
        ''' copied as it is.
        ''' </summary>
        Private Sub RewritePackage(ByVal Entries As List(Of PackageFileHeader), ByVal OldKey As Byte())
            Dim tempName As String = _FileName & ".tmp"
            Using reader As New BinaryReader(File.OpenRead(_FileName)), writer As New BinaryWriter(File.Create(tempName))
                Me.WriteHeader(writer)
                For Each pfh As PackageFileHeader In Entries
                    reader.BaseStream.Position = pfh.DataOffset
                    Dim data As Byte() = reader.ReadBytes(CInt(pfh.FileInternalCompressedSize))
                    Dim iv As Byte() = pfh.InitializationVector
                    If OldKey IsNot _Key Then
                        data = Transform(data, OldKey, iv, False)
                        iv = Me.NewInitializationVector()
                        data = Transform(data, _Key, iv, True)
                    End If
                    pfh.Write(writer, iv, data)
                Next
            End Using
            File.Copy(tempName, _FileName, True)
            File.Delete(tempName)
            Me.ReadPackage(_FileName)
        End Sub

        Private Sub AppendEntry(ByVal Writer As BinaryWriter, ByVal FileIndex As Integer, ByVal FileName As String, ByVal RelativePath As String)
            Dim data As Byte() = File.ReadAllBytes(FileName)
            Dim compressed As Byte()
            Using output As New MemoryStream()
                Using deflate As New DeflateStream(output, CompressionMode.Compress)
                    deflate.Write(data, 0, data.Length)
                End Using
                compressed = output.ToArray()
            End Using
            Dim pfh As New PackageFileHeader(FileIndex, Path.GetFullPath(FileName), RelativePath, data.Length, compressed.Length, ComputeCRC(data))
            Dim iv As Byte() = Me.NewInitializationVector()
            pfh.Write(Writer, iv, Transform(compressed, _Key, iv, True))
        End Sub

        ''' <summary>
        ''' Sets the password fields for a new password; an empty one removes the protection.
        ''' </summary>
        Private Sub SetPassword(ByVal NewPassword As String)
            _Password = NewPassword
            _HasPassword = NewPassword.Length > 0
            _Salt = New Byte(15) {}
            _Verifier = New Byte(31) {}
            _Key = Nothing
            If _HasPassword Then
                Using rng As New RNGCryptoServiceProvider()
                    rng.GetBytes(_Salt)
                End Using
                Dim derived As Byte() = DeriveKey(NewPassword, _Salt)
                _Key = KeyPart(derived, 0)
                _Verifier = KeyPart(derived, 32)
            End If
        End Sub

        Private Function NewInitializationVector() As Byte()
            Dim iv As Byte() = New Byte(15) {}
            If _Key IsNot Nothing Then
                Using rng As New RNGCryptoServiceProvider()
                    rng.GetBytes(iv)
                End Using
            End If
            Return iv
        End Function

        Private Shared Function DeriveKey(ByVal Password As String, ByVal Salt As Byte()) As Byte()
            Using kdf As New Rfc2898DeriveBytes(Password, Salt, KeyIterations)
                Return kdf.GetBytes(64)
            End Using
        End Function

        Private Shared Function KeyPart(ByVal Derived As Byte(), ByVal Offset As Integer) As Byte()
            Dim part As Byte() = New Byte(31) {}
            Array.Copy(Derived, Offset, part, 0, 32)
            Return part
        End Function

        ''' <summary>
        ''' Encrypts or decrypts with AES; without a key the data is returned as it is.
        ''' </summary>
        Private Shared Function Transform(ByVal Data As Byte(), ByVal Key As Byte(), ByVal IV As Byte(), ByVal Encrypting As Boolean) As Byte()
            If Key Is Nothing Then Return Data
            Using cipher As Aes = Aes.Create()
                Using crypto As ICryptoTransform = If(Encrypting, cipher.CreateEncryptor(Key, IV), cipher.CreateDecryptor(Key, IV))
                    Return crypto.TransformFinalBlock(Data, 0, Data.Length)
                End Using
            End Using
        End Function

        Private Shared Function Decompress(ByVal Data As Byte()) As Byte()
            Using input As New DeflateStream(New MemoryStream(Data), CompressionMode.Decompress), output As New MemoryStream()
                input.CopyTo(output)
                Return output.ToArray()
            End Using
        End Function

        ''' <summary>
        ''' The target path of an entry: the extraction path, then the folder the mode gives, then
        ''' the file name.
        ''' </summary>
        Private Shared Function GetTargetName(ByVal pfh As PackageFileHeader, ByVal ExtractType As PackageExtractionType, ByVal ExtractPath As String) As String
            Dim folder As String = ""
            Select Case ExtractType
                Case PackageExtractionType.AbsoluteFolders
                    Dim source As String = Path.GetDirectoryName(pfh.FileName)
                    folder = source.Substring(Path.GetPathRoot(source).Length)
                Case PackageExtractionType.RelativeFolders, PackageExtractionType.EntirePackage
                    folder = pfh.FileRelativePath.Replace("\"c, Path.DirectorySeparatorChar)
            End Select
            Return Path.Combine(Path.Combine(ExtractPath, folder), Path.GetFileName(pfh.FileName))
        End Function

        ''' <summary>
        ''' CRC-32 (polynomial &amp;HEDB88320) of the data.
        ''' </summary>
        Private Shared Function ComputeCRC(ByVal Data As Byte()) As UInteger
            If _CRCTable Is Nothing Then
                Dim table(255) As UInteger
                For n As Integer = 0 To 255
                    Dim c As UInteger = CUInt(n)
                    For k As Integer = 0 To 7
                        c = If((c And 1UI) <> 0UI, &HEDB88320UI Xor (c >> 1), c >> 1)
                    Next
                    table(n) = c
                Next
                _CRCTable = table
            End If
            Dim crc As UInteger = &HFFFFFFFFUI
            For Each b As Byte In Data
                crc = _CRCTable(CInt((crc Xor b) And &HFFUI)) Xor (crc >> 8)
            Next
            Return crc Xor &HFFFFFFFFUI
        End Function

#End Region

    End Class

End Namespace
