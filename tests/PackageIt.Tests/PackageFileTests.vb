Imports System.IO
Imports VelmeNex.ZennoRia.IO.Compression

''' <summary>
''' The rules of the package file that PackageIt's tasks rest on: password, CRC, stable indexes, extraction
''' modes and the overwrite rule.
''' </summary>
Public Class PackageFileTests
    Implements IDisposable

    ''' <summary>
    ''' A fresh folder per test instance, since xUnit builds the class once for each test; Dispose
    ''' deletes it with everything under it.
    ''' </summary>
    Private ReadOnly _Folder As String = Path.Combine(Path.GetTempPath(), "packagefile_" & Guid.NewGuid().ToString("N"))
    Private ReadOnly _Package As String

    Public Sub New()
        ' Three files at different depths, one.txt and two.xml at the top and three.txt two
        ' folders down, so the extraction modes give different paths.
        Directory.CreateDirectory(Path.Combine(_Folder, "src", "docs", "sub"))
        File.WriteAllText(Path.Combine(_Folder, "src", "one.txt"), "first file " & New String("1"c, 300))
        File.WriteAllText(Path.Combine(_Folder, "src", "two.xml"), "<two/>")
        File.WriteAllText(Path.Combine(_Folder, "src", "docs", "sub", "three.txt"), "third")
        _Package = Path.Combine(_Folder, "rules.pkg")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(_Folder, True)
    End Sub

    Private Function Create(ByVal Password As String) As PackageFile
        ' An empty password builds an unprotected package; the True beside it is passed only where
        ' a package is built, while the reopening code passes False.
        Dim pkg As New PackageFile(_Package, Password.Length > 0, True, Password, CompressionType.Unknown)
        ' The docs folder is added with its subfolder, so three.txt comes in too and the package
        ' holds three entries, which the password test counts.
        pkg.AddFiles(New String() {Path.Combine(_Folder, "src", "one.txt"), Path.Combine(_Folder, "src", "two.xml"), Path.Combine(_Folder, "src", "docs")})
        Return pkg
    End Function

    Private Function Target(ByVal ParamArray Parts() As String) As String
        ' With no parts, Path.Combine of the empty array leaves the out folder itself.
        Return Path.Combine(_Folder, "out", Path.Combine(Parts))
    End Function

    <Fact>
    Public Sub APasswordProtectsTheDataUntilUnlockedAndCanBeChangedOrRemoved()
        Create("first").Dispose()

        Using pkg As New PackageFile(_Package, True, False, "wrong", CompressionType.Unknown)
            Assert.True(pkg.HasPassword)
            ' While locked, extraction fails with FailedPasswordError and adding a file throws;
            ' UnlockPackage with the right password is what lets ChangePassword run.
            Assert.Equal(PackageExtractionResult.FailedPasswordError, pkg.ExtractAllFiles(PackageExtractionType.SingleFolder, Target(), True).Results)
            Assert.Throws(Of InvalidOperationException)(Sub() pkg.AddFile(Path.Combine(_Folder, "src", "one.txt")))
            Assert.True(pkg.UnlockPackage("first"))
            pkg.ChangePassword("second")
        End Using
        Using pkg As New PackageFile(_Package, False, False, "", CompressionType.Unknown)
            Assert.False(pkg.UnlockPackage("first"))
            Assert.True(pkg.UnlockPackage("second"))
            Assert.Equal("second", pkg.GetPassword())
            ' An empty new password removes protection, so the next open needs no unlock at all.
            pkg.ChangePassword("")
        End Using
        Using pkg As New PackageFile(_Package, False, False, "", CompressionType.Unknown)
            Assert.False(pkg.HasPassword)
            ' SingleFolder drops the folder structure, so three.txt from docs\sub lands straight
            ' in out.
            Assert.Equal(3, pkg.ExtractAllFiles(PackageExtractionType.SingleFolder, Target(), True).FilesExtracted)
        End Using
        Assert.Equal("third", File.ReadAllText(Target("three.txt")))
    End Sub

    <Fact>
    Public Sub DamagedDataIsReportedAsACRCErrorAndNotWritten()
        Dim one As String = Path.Combine(_Folder, "src", "one.txt")
        Create("").Dispose()
        ' Change one bit of one.txt's stored CRC: its name, the empty relative path and three sizes
        ' come before it.
        Dim bytes As Byte() = File.ReadAllBytes(_Package)
        Dim latin As Text.Encoding = Text.Encoding.GetEncoding(28591)
        ' Code page 28591 maps each byte to one character, so a string index equals a byte offset;
        ' past the path, 1 byte for the empty relative path and 24 for the three sizes, 8 each,
        ' reach the CRC.
        Dim crcAt As Integer = latin.GetString(bytes).IndexOf(one) + latin.GetByteCount(one) + 1 + 24
        bytes(crcAt) = bytes(crcAt) Xor CByte(1)
        File.WriteAllBytes(_Package, bytes)

        Using pkg As New PackageFile(_Package, False, False, "", CompressionType.Unknown)
            Dim erd As PackageExtractionResultDetails = pkg.ExtractAllFiles(PackageExtractionType.SingleFolder, Target(), True)
            Assert.Equal(PackageExtractionResult.CRCError, erd.Results)
            Assert.Equal(1, erd.FilesWithCRCErrors)
            ' The damaged entry is counted and left unwritten while the other two still extract,
            ' and the overall result is CRCError.
            Assert.Equal(2, erd.FilesExtracted)
        End Using
        Assert.False(File.Exists(Target("one.txt")))
    End Sub

    <Fact>
    Public Sub DeletingAnEntryKeepsTheIndexesOfTheOthers()
        Using pkg As PackageFile = Create("")
            Dim before As Integer() = pkg.GetAllFileEntries().Select(Function(pfh) pfh.FileIndex).ToArray()
            ' The extension is looked up as XML, upper case and without a dot, and must still find
            ' two.xml.
            Dim twoIndex As Integer = pkg.GetIndexesByFileExtension("XML")(0)
            Dim threeIndex As Integer = pkg.GetIndexesByFilename("three.txt")(0)

            ' before(0) is one.txt's index, the first added, since only three.txt's is left after
            ' the two deletions.
            pkg.DeleteFile(before(0))
            pkg.DeleteFile(twoIndex)

            Assert.Equal({threeIndex}, pkg.GetAllFileEntries().Select(Function(pfh) pfh.FileIndex))
            Assert.Equal(1, pkg.ExtractFiles({threeIndex}, PackageExtractionType.SingleFolder, Target(), False).FilesExtracted)
            pkg.AddFile(Path.Combine(_Folder, "src", "one.txt"))
            ' A file added after deletions must get an index of its own, not that of the entry
            ' still kept.
            Assert.DoesNotContain(threeIndex, pkg.GetIndexesByFilename("one.txt"))
        End Using
        Assert.Equal("third", File.ReadAllText(Target("three.txt")))
    End Sub

    <Fact>
    Public Sub EachExtractionModeWritesToItsFolderAndOverwriteIsHonoured()
        Dim three As String = Path.Combine(_Folder, "src", "docs", "sub", "three.txt")
        Using pkg As PackageFile = Create("")
            Dim index As Integer() = pkg.GetIndexesByFilename("three.txt")

            ' Each mode writes to a different path, so none of these four calls meets an existing
            ' file even with overwrite off.
            pkg.ExtractFiles(index, PackageExtractionType.RelativeFolders, Target(), False)
            pkg.ExtractFiles(index, PackageExtractionType.EntirePackage, Target("entire"), False)
            pkg.ExtractFiles(index, PackageExtractionType.SingleFolder, Target(), False)
            pkg.ExtractFiles(index, PackageExtractionType.AbsoluteFolders, Target(), False)
            Assert.True(File.Exists(Target("docs", "sub", "three.txt")))
            Assert.True(File.Exists(Target("entire", "docs", "sub", "three.txt")))
            Assert.True(File.Exists(Target("three.txt")))
            ' AbsoluteFolders keeps the source folder minus its root: for
            ' /tmp/packagefile_x/src/docs/sub it writes
            ' out/tmp/packagefile_x/src/docs/sub/three.txt.
            Assert.True(File.Exists(Target(Path.GetDirectoryName(three).Substring(Path.GetPathRoot(three).Length), "three.txt")))

            File.WriteAllText(Target("three.txt"), "changed")
            Dim skipped As PackageExtractionResultDetails = pkg.ExtractFiles(index, PackageExtractionType.SingleFolder, Target(), False)
            ' With overwrite off the changed file is kept and counted as skipped, and since
            ' nothing else was written the result is NothingExtracted.
            Assert.Equal(PackageExtractionResult.NothingExtracted, skipped.Results)
            Assert.Equal(1, skipped.FilesSkipped)
            Assert.Equal("changed", File.ReadAllText(Target("three.txt")))

            Dim overwritten As PackageExtractionResultDetails = pkg.ExtractFiles(index, PackageExtractionType.SingleFolder, Target(), True)
            Assert.Equal(PackageExtractionResult.CompletedSuccessfully, overwritten.Results)
            Assert.Equal(1, overwritten.FilesOverwritten)
            Assert.Equal("third", File.ReadAllText(Target("three.txt")))
        End Using
    End Sub

    <Fact>
    Public Sub OnlyAWholePackageIsAPackageFile()
        Create("").Dispose()
        Dim pkg As New PackageFile()
        ' IsPackageFile works on an instance with no package opened and leaves it unopened, as the
        ' closing HasPassword throw shows.
        Assert.True(pkg.IsPackageFile(_Package))

        Dim bytes As Byte() = File.ReadAllBytes(_Package)
        ' Cutting three bytes off the end is enough for the check to reject the file, as is a
        ' plain text file; a missing file gives False, not an exception.
        File.WriteAllBytes(_Package, bytes.Take(bytes.Length - 3).ToArray())
        Assert.False(pkg.IsPackageFile(_Package))
        Assert.False(pkg.IsPackageFile(Path.Combine(_Folder, "src", "one.txt")))
        Assert.False(pkg.IsPackageFile(Path.Combine(_Folder, "missing.pkg")))
        Assert.Throws(Of InvalidOperationException)(Function() pkg.HasPassword)
    End Sub

End Class
