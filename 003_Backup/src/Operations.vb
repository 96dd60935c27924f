' Backs up each product's data files into a zip archive and restores them from one. A product's
' data folder is the folder of the database named in its per-user registry settings, and its
' BackupFiles string lists the files and folders to take from that folder. Backup and BackupAll
' write into one ZipOutputStream through BackupProductFiles, which stores single files at the
' archive root and folders under paths relative to the data folder. Restore and RestoreAll first
' empty a temporary folder and extract the whole archive there, then RestoreProductFiles copies
' the listed items back into the data folder.
Imports System.IO
Imports ICSharpCode.SharpZipLib
Imports ICSharpCode.SharpZipLib.Zip
Imports Microsoft.Win32
Imports LicenseManager

Public Class Operations
    ''' <summary>
    ''' Extraction target used by both restore methods and read by RestoreProductFiles; it is
    ''' emptied before each extraction but left in place afterwards.
    ''' </summary>
    Private _outputTempFolder As String
    Public Sub New()
        ' GetTempPath already ends with a separator, so plain concatenation yields a subfolder of
        ' the temp directory.
        _outputTempFolder = Path.GetTempPath + "MisanorBakTemp\"
    End Sub

    Public Sub Backup(ByVal product As ProductInfo.ProductType, ByVal backupDestPath As String)
        Using fsOut As FileStream = File.Create(backupDestPath)
            Dim zipStream = New Zip.ZipOutputStream(fsOut)
            ' SharpZipLib levels run from 0 to 9, so 3 is a light compression.
            zipStream.SetLevel(3)
            'Compressione di tutte le cartelle
            BackupProductFiles(product, zipStream)
            ' With the zip stream as owner, Close writes the central directory and then also
            ' closes fsOut.
            zipStream.IsStreamOwner = True
            zipStream.Close()
        End Using
    End Sub

    Public Sub BackupAll(ByVal backupDestPath As String)
        Using fsOut As FileStream = File.Create(backupDestPath)
            Dim zipStream = New Zip.ZipOutputStream(fsOut)
            zipStream.SetLevel(3)
            'Compressione di tutte le cartelle
            For Each pType In [Enum].GetValues(GetType(ProductInfo.ProductType))
                BackupProductFiles(pType, zipStream)
            Next
            zipStream.IsStreamOwner = True
            zipStream.Close()
        End Using
    End Sub

    Private Sub BackupProductFiles(ByVal product As ProductInfo.ProductType, ByVal zipStream As ZipOutputStream)
        Dim filesList() As String
        ProductSettings.Init()
        Dim prodInfo As ProductInfo = (From x As ProductInfo In ProductSettings.Current.ProductList Where x.ProductID = product).FirstOrDefault()
        ' CreateSubKey opens the key or creates it empty, so an unconfigured product yields a key
        ' without the value rather than no key.
        Dim prodKeyCurrent As Microsoft.Win32.RegistryKey = Registry.CurrentUser.CreateSubKey(prodInfo.PathConfig)

        ' The data folder is the folder holding the file named in the per-user "NomeDatabase"
        ' value. A product without that value has never been configured, so it is skipped.
        Dim currentPath As String = Path.GetDirectoryName(CStr(prodKeyCurrent.GetValue("NomeDatabase")))
        prodKeyCurrent.Close()
        If currentPath Is Nothing Then Exit Sub

        ' Entries are separated by "*" and each reads "type|name", where type is a BackupTypes
        ' value. For example, "1|Data.mdb*2|Images" names one file and one folder.
        filesList = prodInfo.BackupFiles.Split("*")
        For Each fileEntry In filesList 'Backup delle directory
            ' The string type part is compared numerically with the enum values, so entries whose
            ' type is neither 1 nor 2 are skipped.
            Select Case fileEntry.Split("|")(0)
                Case BackupTypes.File
                    Dim filePath As String = currentPath + "/" + fileEntry.Split("|")(1)
                    If File.Exists(filePath) Then
                        ' Listed files that are not on disk are skipped without error.
                        CompressFile(filePath, zipStream)
                    End If
                Case BackupTypes.Folder
                    ' Skips the data folder and one separator. With currentPath "C:\Data" (7
                    ' characters) the offset is 8, so "C:\Data/Img\a.png" becomes the entry
                    ' "Img/a.png".
                    Dim folderOffset As Integer = currentPath.Length + (If(currentPath.EndsWith("\"), 0, 1))
                    Dim folderPath As String = currentPath + "/" + fileEntry.Split("|")(1)
                    If Directory.Exists(folderPath) Then
                        CompressFolder(folderPath, zipStream, folderOffset)
                    End If
            End Select
        Next
    End Sub

    Public Sub Restore(ByVal product As ProductInfo.ProductType, ByVal backupSrcPath As String)
        'Pulizia cartella temporanea
        If Directory.Exists(_outputTempFolder) Then
            Directory.Delete(_outputTempFolder, True)
        End If
        ExtractZipFile(backupSrcPath, _outputTempFolder)
        RestoreProductFiles(product)
    End Sub

    Public Sub RestoreAll(ByVal backupSrcPath As String)
        'Pulizia cartella temporanea
        If Directory.Exists(_outputTempFolder) Then
            Directory.Delete(_outputTempFolder, True)
        End If
        ExtractZipFile(backupSrcPath, _outputTempFolder)
        For Each pType In [Enum].GetValues(GetType(ProductInfo.ProductType))
            RestoreProductFiles(pType)
        Next
    End Sub

    Private Sub RestoreProductFiles(ByVal product As ProductInfo.ProductType)
        Dim filesList() As String
        ProductSettings.Init()
        Dim prodInfo As ProductInfo = (From x As ProductInfo In ProductSettings.Current.ProductList Where x.ProductID = product).FirstOrDefault()
        Dim prodKeyCurrent As Microsoft.Win32.RegistryKey = Registry.CurrentUser.CreateSubKey(prodInfo.PathConfig)

        ' The same registry value is read again, so files go to the current data folder, which
        ' need not be the one that was backed up.
        Dim currentPath As String = Path.GetDirectoryName(CStr(prodKeyCurrent.GetValue("NomeDatabase")))
        prodKeyCurrent.Close()
        If currentPath Is Nothing Then Exit Sub

        filesList = prodInfo.BackupFiles.Split("*")
        For Each fileEntry In filesList
            Select Case fileEntry.Split("|")(0)
                Case BackupTypes.File
                    ' Only the top level of the temp folder is searched, where CompressFile put
                    ' single files. The name acts as a search pattern, and the first match
                    ' overwrites the target.
                    Dim backupFiles() = Directory.GetFiles(_outputTempFolder, fileEntry.Split("|")(1))
                    If backupFiles.Count > 0 Then
                        File.Copy(backupFiles(0), currentPath + "/" + fileEntry.Split("|")(1), True)
                    End If
                Case BackupTypes.Folder
                    ' The folder is merged into the destination: matching files are overwritten
                    ' and files found only at the destination are kept.
                    Dim backupFolders() = Directory.GetDirectories(_outputTempFolder, fileEntry.Split("|")(1))
                    If backupFolders.Count > 0 Then
                        DirectoryCopy(backupFolders(0), currentPath + "/" + fileEntry.Split("|")(1))
                    End If
            End Select
        Next
    End Sub

    ''' <summary>
    ''' Writes files first and then recurses into subfolders. It passes the same offset down, so
    ''' every entry name stays relative to the data folder, and empty folders add no entry.
    ''' </summary>
    Private Sub CompressFolder(ByVal path As String, ByVal zipStream As ZipOutputStream, ByVal folderOffset As Integer)
        Dim files() As String = Directory.GetFiles(path)

        For Each filename As String In files
            Dim fi As New FileInfo(filename)
            Dim entryName As String = filename.Substring(folderOffset)
            ' CleanName turns backslashes into forward slashes and drops any drive or leading
            ' slash, as zip entry names require.
            entryName = ZipEntry.CleanName(entryName)
            Dim newEntry As New ZipEntry(entryName)
            newEntry.DateTime = fi.LastWriteTime
            ' Size and date are set before PutNextEntry because they are recorded in the entry
            ' header.
            newEntry.Size = fi.Length

            zipStream.PutNextEntry(newEntry)
            Dim buffer(4095) As Byte
            Using streamReader = File.OpenRead(filename)
                Core.StreamUtils.Copy(streamReader, zipStream, buffer)
            End Using
            zipStream.CloseEntry()
        Next
        Dim folders() As String = Directory.GetDirectories(path)
        For Each folder As String In folders
            CompressFolder(folder, zipStream, folderOffset)
        Next
    End Sub

    Private Sub CompressFile(ByVal filename As String, ByVal zipStream As ZipOutputStream)
        Dim fi As New FileInfo(filename)
        ' Only the bare file name is kept, so the entry sits at the archive root.
        Dim entryName As String = ZipEntry.CleanName(fi.Name)
        Dim newEntry As New ZipEntry(entryName)
        newEntry.DateTime = fi.LastWriteTime
        newEntry.Size = fi.Length

        zipStream.PutNextEntry(newEntry)
        Dim buffer(4095) As Byte
        Using streamReader = File.OpenRead(filename)
            Core.StreamUtils.Copy(streamReader, zipStream, buffer)
        End Using
        zipStream.CloseEntry()
    End Sub

    Private Sub ExtractZipFile(ByVal archiveFilenameIn As String, ByVal outFolder As String)
        Dim zf As ZipFile = Nothing
        Try
            Dim fs As FileStream = File.OpenRead(archiveFilenameIn)
            zf = New ZipFile(fs)
            Dim baseFolder As String = Path.GetFullPath(outFolder)
            ' The trailing separator keeps a sibling folder with the same prefix, such as
            ' "MisanorBakTemp2", from passing the check below.
            If Not baseFolder.EndsWith(Path.DirectorySeparatorChar.ToString()) Then
                baseFolder += Path.DirectorySeparatorChar.ToString()
            End If
            ' Directory entries are not needed, because each file's folder is created from its own
            ' path below.
            For Each entry As ZipEntry In zf
                If Not entry.IsFile Then
                    ' Ignore directories
                    Continue For
                End If
                Dim entryFileName As String = entry.Name

                Dim fullZipToPath As String = Path.GetFullPath(Path.Combine(outFolder, entryFileName))
                ' Entries that resolve outside the base folder, such as "../x.txt", are skipped
                ' rather than written.
                If Not fullZipToPath.StartsWith(baseFolder, StringComparison.OrdinalIgnoreCase) Then
                    Continue For
                End If

                Dim buffer(4095) As Byte
                Dim zipStream As Stream = zf.GetInputStream(entry)
                Dim directoryName As String = Path.GetDirectoryName(fullZipToPath)
                If directoryName.Length > 0 Then
                    Directory.CreateDirectory(directoryName)
                End If

                ' Unzip file in buffered chunks. This is just as fast as unpacking
                ' to a buffer the full size of the file, but does not waste memory.
                ' The "Using" will close the stream even if an exception occurs.
                Using streamWriter = File.Create(fullZipToPath)
                    Core.StreamUtils.Copy(zipStream, streamWriter, buffer)
                End Using
            Next
        Finally
            If zf IsNot Nothing Then
                ' Owning the stream makes Close also release the FileStream opened above.
                zf.IsStreamOwner = True
                zf.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Recursively copies a tree into destDirName, creating folders as needed and overwriting files
    ''' that already exist.
    ''' </summary>
    Private Sub DirectoryCopy(ByVal sourceDirName As String, ByVal destDirName As String)
        Dim dir As DirectoryInfo = New DirectoryInfo(sourceDirName)
        Dim dirs As DirectoryInfo() = dir.GetDirectories()

        ' If the destination directory doesn't exist, create it. 
        If Not Directory.Exists(destDirName) Then
            Directory.CreateDirectory(destDirName)
        End If

        ' Get the file contents of the directory to copy. 
        Dim files As FileInfo() = dir.GetFiles()


        For Each sourceFile As FileInfo In files
            Dim tempPath As String = Path.Combine(destDirName, sourceFile.Name)
            sourceFile.CopyTo(tempPath, True)
        Next


        For Each subdir As DirectoryInfo In dirs
            Dim tempPath As String = Path.Combine(destDirName, subdir.Name)
            DirectoryCopy(subdir.FullName, tempPath)
        Next
    End Sub

    ''' <summary>
    ''' The numeric values must match the type digits written in each product's BackupFiles string.
    ''' </summary>
    Private Enum BackupTypes
        File = 1
        Folder = 2
    End Enum


End Class
