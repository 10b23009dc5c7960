Imports System.IO
Imports System.Text
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Math
Imports System.Array
Imports System.Runtime.Serialization.Formatters.Binary

Public Class FileOperations
    Inherits RALMETECSharedContext

#Region "Events"
    ''' <summary>
    ''' Each Before event hands its handlers a ByRef Cancel flag that starts as False. A handler
    ''' that sets it to True makes the method skip the operation and its matching After event.
    ''' Handlers run synchronously, in the order they were attached, before any file is touched.
    ''' </summary>
    Public Event BeforeFileCopy(ByVal SourcePath As String, ByVal TargetPath As String, ByRef Cancel As Boolean)
    Public Event AfterFileCopy(ByVal SourcePath As String, ByVal TargetPath As String)
    Public Event BeforeFileMove(ByVal SourcePath As String, ByVal TargetPath As String, ByRef Cancel As Boolean)
    Public Event AfterFileMove(ByVal SourcePath As String, ByVal TargetPath As String)
    Public Event BeforeFileRename(ByVal FilePath As String, ByVal TargetPath As String, ByRef Cancel As Boolean)
    ''' <summary>
    ''' Declared for renames, but RenameFile raises only BeforeFileRename, so handlers attached here
    ''' are not called by the code in this class.
    ''' </summary>
    Public Event AfterFileRename(ByVal FolderPath As String, ByVal TargetPath As String)
    Public Event BeforeFileDelete(ByVal FilePath As String, ByRef Cancel As Boolean)
    Public Event AfterFileDelete(ByVal FilePath As String)
    Public Event BeforeFolderContentsDelete(ByVal FilePath As String, ByRef Cancel As Boolean)
    Public Event AfterFolderContentsDelete(ByVal FilePath As String)
    Public Event BeforeFolderDelete(ByVal FolderPath As String, ByRef Cancel As Boolean)
    Public Event AfterFolderDelete(ByVal FolderPath As String)
    Public Event BeforeFileDownload(ByVal FilePath As String, ByRef CancelDownload As Boolean)
    Public Event AfterFileDownload(ByVal FilePath As String)
#End Region

#Region " Functions "

    ''' <summary>
    ''' Expects a number, a space, then an optional unit, as FormatSize produces. The text before
    ''' the first space is the number. For example, "1.5 MB" gives oSize "1.5" and returns 1.5 *
    ''' 1048576 = 1572864. With no space, IndexOf returns -1 and Substring throws. CDbl follows the
    ''' current culture, so grouping separators that FormatNumber inserts are accepted there.
    ''' </summary>
    Public Function FormatStringAsBytes(ByVal FormattedDataSize As String) As Double

        Dim KB As Double = 1024
        Dim MB As Double = KB * KB
        Dim GB As Double = KB * KB * KB

        Dim oSize As String
        oSize = FormattedDataSize.Substring(0, FormattedDataSize.IndexOf(" "))
        oSize = oSize.Trim()

        With FormattedDataSize

            ' Units are tested from largest to smallest, using binary multiples of 1024. Text with
            ' no unit, or with "B", is taken as plain bytes.
            If .LastIndexOf("GB") > 0 Then
                Return CDbl(oSize) * GB
            ElseIf .LastIndexOf("MB") > 0 Then
                Return CDbl(oSize) * MB
            ElseIf .LastIndexOf("KB") > 0 Then
                Return CDbl(oSize) * KB
            Else
                Return CDbl(oSize)
            End If

        End With

    End Function

    ''' <summary>
    ''' Uses binary megabytes, so 2 gives 2 * 1048576 = 2097152 bytes.
    ''' </summary>
    Public Function ConvertMegsToBytes(ByVal DataSizeInMegs As Double) As Double
        Dim KB As Double = 1024
        Dim MB As Double = KB * KB

        Return (DataSizeInMegs * MB)
    End Function
    ''' <summary>
    ''' Inverse of ConvertMegsToBytes. For example, 3145728 bytes / 1048576 = 3 megabytes. The
    ''' result is fractional, not rounded.
    ''' </summary>
    Public Function ConvertBytesToMegs(ByVal DataSizeInBytes As Double) As Double

        Dim KB As Double = 1024
        Dim MB As Double = KB * KB
        Dim DataSizeInMegs As Double

        Try
            DataSizeInMegs = DataSizeInBytes / MB
        Catch
            DataSizeInMegs = 0
        End Try

        Return DataSizeInMegs

    End Function

    ''' <summary>
    ''' Picks the largest unit that keeps the value at or above 1 and formats it to two decimals
    ''' with the current culture. For example, 1536 gives 1536 / 1024 = "1.50 KB", and 5368709120
    ''' gives "5.00 GB". The output can be parsed back by FormatStringAsBytes.
    ''' </summary>
    Public Function FormatSize(ByVal dblFileSize As Double) As String

        Dim KB As Double = 1024
        Dim MB As Double = KB * KB
        Dim GB As Double = KB * KB * KB


        If dblFileSize < KB Then
            Return FormatNumber(dblFileSize, 2).ToString() & " B"
        ElseIf dblFileSize < MB Then
            Return FormatNumber((dblFileSize / KB), 2).ToString() & " KB"
        ElseIf dblFileSize < GB Then
            Return FormatNumber((dblFileSize / MB), 2).ToString() & " MB"
        ElseIf dblFileSize >= GB Then
            Return FormatNumber((dblFileSize / GB), 2).ToString() & " GB"
        End If

    End Function

    ''' <summary>
    ''' Adds up the byte lengths of every file under the folder by recursing into each subfolder.
    ''' Only a failure to construct the DirectoryInfo returns 0. Errors from listing a missing or
    ''' unreadable folder reach the caller, and that includes errors raised deep in the recursion.
    ''' </summary>
    Public Function GetFolderSize(ByVal physicalPath As String) As Double
        Dim diSource As DirectoryInfo

        Try
            diSource = New DirectoryInfo(physicalPath)
        Catch
            Return 0
        End Try
        Dim lngSize As Double = 0

        Dim fiFile As FileInfo
        Dim arrFiles As Array = diSource.GetFiles
        Dim diFolder As DirectoryInfo
        Dim arrFolders As Array = diSource.GetDirectories

        For Each fiFile In arrFiles
            lngSize += fiFile.Length()
        Next

        For Each diFolder In arrFolders
            lngSize += GetFolderSize(diFolder.FullName)
        Next

        Return lngSize

    End Function

#End Region

#Region " Shared Functions "

    ''' <summary>
    ''' Does nothing at all when the file is missing, so the response is left untouched in that
    ''' case. Otherwise the response is cleared and typed before BeforeFileDownload runs, and
    ''' Response().End() is called even when a handler cancels. A cancelled download therefore sends
    ''' an empty body of that content type.
    ''' </summary>
    Public Sub DownLoadFile(ByVal PhysicalPath As String, ByVal AliasFileName As String, ByVal ContentType As String)

        If Not FileExist(PhysicalPath) Then Exit Sub

        Response().Clear()
        Response().ContentType = ContentType

        Dim Cancel As Boolean = False
        RaiseEvent BeforeFileDownload(PhysicalPath, Cancel)

        If Not Cancel Then
            ' The quoted filename in Content-Disposition lets the browser save the file under the
            ' alias instead of the name on disk.
            Response().AddHeader("Content-Disposition", "attachment; filename=""" & AliasFileName & """")
            Response().Flush()
            Response().WriteFile(PhysicalPath)

            RaiseEvent AfterFileDownload(PhysicalPath)

        End If

        ' End stops the request after the body is sent. Code the caller places after DownLoadFile
        ' does not run for this request.
        Response().End()

    End Sub

    ''' <summary>
    ''' Stores the context first, so the Response() used by the three-argument overload is resolved
    ''' after this assignment.
    ''' </summary>
    Public Sub DownLoadFile(ByVal PhysicalPath As String, ByVal AliasFileName As String, ByVal ContentType As String, ByVal c As HttpContext)

        ContextObject = c

        DownLoadFile(PhysicalPath, AliasFileName, ContentType)

    End Sub

    ''' <summary>
    ''' Same as the context overload, but it assigns PageObject before delegating.
    ''' </summary>
    Public Sub DownLoadFile(ByVal PhysicalPath As String, ByVal AliasFileName As String, ByVal ContentType As String, ByVal p As Page)

        PageObject = p

        DownLoadFile(PhysicalPath, AliasFileName, ContentType)

    End Sub

    ''' <summary>
    ''' Sends the file as a generic binary stream, which browsers save rather than display.
    ''' </summary>
    Public Sub DownLoadFile(ByVal PhysicalPath As String, ByVal AliasFileName As String)

        DownLoadFile(PhysicalPath, AliasFileName, "application/octet-stream")

    End Sub
    Public Sub DownLoadFile(ByVal PhysicalPath As String, ByVal AliasFileName As String, ByVal c As HttpContext)

        ContextObject = c

        DownLoadFile(PhysicalPath, AliasFileName, "application/octet-stream")

    End Sub
    Public Sub DownLoadFile(ByVal PhysicalPath As String, ByVal AliasFileName As String, ByVal p As Page)

        PageObject = p

        DownLoadFile(PhysicalPath, AliasFileName, "application/octet-stream")

    End Sub
    ''' <summary>
    ''' Uses the file's own name as the download name. If the path has characters that GetFileName
    ''' rejects, the fallback "Untitled.file" is used.
    ''' </summary>
    Public Sub DownLoadFile(ByVal PhysicalPath As String)

        Dim FileName As String

        Try
            FileName = System.IO.Path.GetFileName(PhysicalPath)
        Catch
            FileName = "Untitled.file"
        End Try

        DownLoadFile(PhysicalPath, FileName)

    End Sub
    Public Sub DownLoadFile(ByVal PhysicalPath As String, ByVal oPage As Page)

        PageObject = oPage

        DownLoadFile(PhysicalPath)

    End Sub

    ''' <summary>
    ''' Keeps a rotating set of numbered copies named SourceFile.bk01 up to .bk99 next to the
    ''' source, with the highest number being the newest. Counts above 99 are capped, because the
    ''' two-digit suffix must keep ordinal sorting in numeric order. A count of zero or less makes
    ''' no backup.
    ''' </summary>
    Public Sub BackupFile(ByVal SourceFile As String, ByVal BackFileCount As Integer)

        Dim TargetFile As String
        Dim f As String
        Dim BackupFiles() As String
        Dim i As Integer
        Dim FileNameOnly As String

        If BackFileCount > 99 Then
            BackFileCount = 99
        End If

        If BackFileCount <= 0 Then Exit Sub

        Dim pOpt As New PathOperations
        f = pOpt.GetPathOnly(SourceFile)
        FileNameOnly = pOpt.GetFileNameFromPath(SourceFile)

        Try
            ' Ordinal sorting of zero-padded suffixes puts the oldest backup first. If the folder
            ' cannot be listed, BackupFiles stays Nothing and the first-backup branch below is
            ' taken.
            BackupFiles = Directory.GetFiles(f, FileNameOnly & ".bk*")
            Array.Sort(BackupFiles)
        Catch
        End Try

        'if no backup exists then get the first file
        If BackupFiles Is Nothing OrElse BackupFiles.Length = 0 Then

            BackFileCount = 1

        Else

            'first we make sure that we dont have more
            'than the allowed number of backup files in this folder
            'this is very important!!
            If BackupFiles.Length > BackFileCount Then

                ' Deletes the oldest Length - BackFileCount + 1 files, which leaves BackFileCount
                ' - 1 files so the new copy fits. For example, with a limit of 3 and five backups,
                ' indices 0 to 2 are removed and 2 remain.
                For i = 0 To BackupFiles.Length - BackFileCount
                    Try
                        DeleteFile(BackupFiles(i))
                    Catch
                    End Try
                Next

            ElseIf BackupFiles.Length = BackFileCount Then

                ' At the limit, only the oldest is dropped, which frees exactly one slot.
                DeleteFile(BackupFiles(0))

            End If

            'get all back files again.
            Try
                BackupFiles = Directory.GetFiles(f, FileNameOnly & ".bk*")
                ' Oldest first, as the numbering expects; not every file system lists in name order.
                Array.Sort(BackupFiles)
            Catch
            End Try

            'Now we have to ReOrder the files (if the oldest file was deleted by user for instance)
            If BackupFiles.Length > 0 Then
                Dim name As String
                ' Closes gaps so the survivors become .bk01, .bk02 and so on. For example, .bk02
                ' and .bk03 become .bk01 and .bk02. The ascending order matters: each file's
                ' target slot is either empty already or is the file itself, so no backup is
                ' overwritten before it has been moved.
                For i = 0 To BackupFiles.Length - 1
                    If i + 1 < 10 Then
                        name = ".bk0" & i + 1
                    Else
                        name = ".bk" & i + 1
                    End If
                    ' The check is case-insensitive, so a file already in its correct slot is left
                    ' alone. A file that needs a new slot is copied to the new name and then the
                    ' old one is deleted, which raises the copy and delete events.
                    If Path.GetFileName(BackupFiles(i)).ToLower() <> (FileNameOnly & name).ToLower Then
                        CopyFile(BackupFiles(i), SourceFile & name)
                        DeleteFile(BackupFiles(i))
                    End If
                Next
            End If

            'get the back up count
            BackFileCount = BackupFiles.Length + 1

        End If

        ' Numbers below 10 get a leading zero so they sort correctly. For example, 3 becomes .bk03
        ' and 12 becomes .bk12.
        If BackFileCount < 10 Then

            TargetFile = SourceFile & ".bk0" & BackFileCount

        Else

            TargetFile = SourceFile & ".bk" & BackFileCount

        End If
        ' Overwrites any file with the target name through the default Overwrite = True.
        CopyFile(SourceFile, TargetFile)
    End Sub


    ''' <summary>
    ''' Copies a file into TargetFolder under the first free name of the form name_N.ext, counting N
    ''' up from 1.
    ''' </summary>
    Public Sub BackupFile(ByVal SourceFileFolder As String, ByVal TargetFolder As String)

        Dim FileName As String
        Dim Extention As String
        Dim FwdSlashLoc As Integer
        Dim strTempName As String
        Dim IsUnique As Boolean
        Dim i As Integer ' the loop iteration

        ' Only one kind of separator is expected, so the InStrRev of the other kind is 0 and the
        ' sum is the position of the last separator. For example, "C:\data\report.txt" gives 8,
        ' and strTempName becomes "report.txt".
        FwdSlashLoc = InStrRev(SourceFileFolder, "/") + InStrRev(SourceFileFolder, "\")

        ' get the file name
        strTempName = Right(SourceFileFolder, Len(SourceFileFolder) - FwdSlashLoc)

        ' figure out the file's name without extension and extension
        ' separate the file name and create a UniqueName consisting of file name an underscore and the iteration of the loop.
        ' A name without a dot has no extension.
        FileName = Left(strTempName, If(InStrRev(strTempName, ".") > 0, InStrRev(strTempName, ".") - 1, Len(strTempName)))
        ' separate the extension
        Extention = Mid(strTempName, Len(FileName) + 1)

        ' make sure that the TargetFolder ends in a \
        If Not Microsoft.VisualBasic.Right(TargetFolder, 1) = "\" Then
            TargetFolder = TargetFolder & "\"
        End If

        ' find a file name for saving the new file
        IsUnique = False

        ' Tries report_1.txt, then report_2.txt, and so on, and copies to the first name that does
        ' not exist. The loop ends only when the copy call returns. An exception from CopyFile
        ' leaves the loop and reaches the caller.
        While Not IsUnique
            i = i + 1
            strTempName = TargetFolder & FileName & "_" & CStr(i) & Extention
            If Not FileExist(strTempName) Then
                ' copy the file from the SourceFileFolder to the new FileFolder
                CopyFile(SourceFileFolder, strTempName)
                Exit While
            End If
        End While

    End Sub

    ' Gets the properties of the file

    Public Function GetFileInfo(ByVal Path As String) As System.IO.FileInfo
        ' Returns Nothing only when the FileInfo constructor throws, for example on a malformed
        ' path. A path that does not exist still gives a FileInfo object.
        Try
            Return New System.IO.FileInfo(Path)
        Catch
        End Try
    End Function

    ''' <summary>
    ''' Returns 0 on any error, including a missing file. Because FileLen returns a Long, a length
    ''' that does not fit the Integer result also ends up returning 0.
    ''' </summary>
    Public Function GetFileSize(ByVal Path As String) As Integer
        Try
            Return (Microsoft.VisualBasic.FileSystem.FileLen(Path))
        Catch
            Return 0
        End Try
    End Function
    ' Will return if the Folder exists or Not 
    Public Function FolderExist(ByVal Path As String) As Boolean
        Try
            Return (System.IO.Directory.Exists(Path))
        Catch
            Return False
        End Try
    End Function
    ' Will check if files exist inside a folder
    Public Function FilesExist(ByVal FolderPath As String) As Boolean
        ' The pattern "*.*" matches every file in the folder, including names without a dot.
        Return FilesExist(FolderPath, "*.*")
    End Function
    Public Function FilesExist(ByVal FolderPath As String, ByVal SearchPattern As String) As Boolean
        Try
            ' Searches only the top level of the folder. A missing or unreadable folder gives
            ' False rather than an exception.
            Return (System.IO.Directory.GetFiles(FolderPath, SearchPattern).Length > 0)
        Catch
            Return False
        End Try
    End Function
    ' Will return if the file exists or not
    Public Function FileExist(ByVal Path As String) As Boolean
        Try
            Return (System.IO.File.Exists(Path))
        Catch
            Return False
        End Try
    End Function
    ' Will add a new Folder 
    Public Sub AddNewFolder(ByVal Path As String, ByVal FolderName As String)
        ' Adds the separator so the folder name is joined as a child path, not appended to the
        ' last segment.
        If Microsoft.VisualBasic.Right(Path, 1) <> "\" Then
            Path = Path & "\"
        End If
        CreateFolder(Path & FolderName)
    End Sub
    ' Will create a Folder 
    Public Sub CreateFolder(ByVal Path As String)
        ' Creates any missing parent folders as well. All errors are swallowed, so callers must
        ' check FolderExist when they need to know the result.
        Try
            If Not Path = vbNullString Then
                If Not System.IO.Directory.Exists(Path) Then
                    System.IO.Directory.CreateDirectory(Path)
                End If
            End If
        Catch
        End Try
    End Sub

    'Copies the sub folders of one parent folder into another folder.
    'the sub folders of the target folder have the same name as the source folders
    Public Sub CopySubFolders(ByVal SourceRootFolder As String, ByVal TargetParentFolder As String)
        ' Mirrors the source's folder tree under the target, copying each level's files with
        ' CopyFolder. Both paths get trailing separators so the name extraction below can work.
        CreateFolder(TargetParentFolder)
        If Not TargetParentFolder.EndsWith("\") Then TargetParentFolder &= "\"
        If Not SourceRootFolder.EndsWith("\") Then SourceRootFolder &= "\"

        If Directory.Exists(SourceRootFolder) And Directory.Exists(TargetParentFolder) Then
            Dim RootFolders() As String = Directory.GetDirectories(SourceRootFolder)
            Dim SubFolder, SubFolderName, TargetFolder As String
            Dim fwslash As Integer
            For Each SubFolder In RootFolders
                If Not SubFolder.StartsWith("_") Then
                    If Not SubFolder.EndsWith("\") Then SubFolder &= "\"
                    ' The last character is dropped before searching for the separator. For
                    ' example, "C:\src\Images\" finds the separator at index 6, Substring gives
                    ' "\Images\", and Replace leaves "Images".
                    fwslash = SubFolder.Substring(0, SubFolder.Length - 1).LastIndexOf("\")
                    SubFolderName = SubFolder.Substring(fwslash).Replace("\", "")
                    TargetFolder = TargetParentFolder & SubFolderName & "\"
                    Try
                        ' A failed copy of one folder's files is ignored, and recursion into that
                        ' folder still goes ahead.
                        CopyFolder(SubFolder, TargetFolder)
                    Catch
                    End Try
                    CopySubFolders(SubFolder, TargetFolder)
                End If
            Next
        End If
    End Sub

    ' Will copy files from One Folder to another 
    Public Sub CopyFolder(ByVal FromFolder As String, ByVal ToFolder As String)
        ' Overwrites existing files in the target by default.
        CopyFolder(FromFolder, ToFolder, True)
    End Sub
    ' Will copy files from One Folder to another 
    Public Sub CopyFolder(ByVal FromFolder As String, ByVal ToFolder As String, ByVal Overwrite As Boolean)
        ' Every error is skipped, so one failing file copy does not stop the loop and the
        ' remaining files are still tried.
        On Error Resume Next
        Dim FileOpt As PathOperations
        Dim Foldername As String

        CreateFolder(ToFolder)

        If Directory.Exists(FromFolder) And Directory.Exists(ToFolder) Then

            FileOpt = New PathOperations()
            ' The file list is taken before the paths are normalised. Only the name of each file
            ' is reused, joined to the normalised FromFolder and ToFolder.
            Dim FileInFolder() As String = Directory.GetFiles(FromFolder)
            FromFolder = FileOpt.EnsureValidFolderPath(FromFolder, False)
            ToFolder = FileOpt.EnsureValidFolderPath(ToFolder, False)

            'for every file in the folder move the file
            Dim SourceFile As String
            For Each SourceFile In FileInFolder

                ' build the paths for source and target
                Foldername = FileOpt.GetFileNameFromPath(SourceFile)
                'then, for each file, call the copy function.
                CopyFile(FromFolder & Foldername, ToFolder & Foldername, Overwrite)
            Next

        End If

    End Sub
    ' Will Copy File from One folder to Another
    Public Sub CopyFile(ByVal SourceFilePath As String, ByVal TargetFilePath As String)
        ' The two-argument form always overwrites an existing target.
        CopyFile(SourceFilePath, TargetFilePath, True)
    End Sub
    ' Will Copy File from One folder to Another and Overwrite 
    Public Sub CopyFile(ByVal SourceFilePath As String, ByVal TargetFilePath As String, ByVal Overwrite As Boolean)
        Dim Cancel As Boolean = False
        RaiseEvent BeforeFileCopy(SourceFilePath, TargetFilePath, Cancel)
        If Not Cancel Then
            ' A failed copy passes its error on, and AfterFileCopy is not raised for it.
            File.Copy(SourceFilePath, TargetFilePath, Overwrite)
            RaiseEvent AfterFileCopy(SourceFilePath, TargetFilePath)
        End If
    End Sub

    'copies all files of a certain type (SearchPattern) to the target directory
    Public Sub CopyFile(ByVal SourcePath As String, ByVal TargetPath As String, ByVal SearchPattern As String)
        On Error Resume Next
        Dim strFile As String
        Dim tarFilePath As String
        Dim FileOpt As New PathOperations

        Dim Filesinfolder() As String = Directory.GetFiles(SourcePath, SearchPattern)
        For Each strFile In Filesinfolder
            tarFilePath = FileOpt.EnsureValidFolderPath(TargetPath, False) & FileOpt.GetFileNameFromPath(strFile)
            CopyFile(strFile, tarFilePath)
        Next
    End Sub

    ' Will move a file from one folder to Another 
    Public Sub MoveFile(ByVal SourceFile As String, ByVal TargetFile As String)
        Dim Cancel As Boolean = False
        RaiseEvent BeforeFileMove(SourceFile, TargetFile, Cancel)
        If Not Cancel Then
            Try
                ' File.Move fails when the target already exists. The error is swallowed here.
                File.Move(SourceFile, TargetFile)
            Catch
            End Try
            ' Raised whether or not the move succeeded, so handlers should check the file system
            ' themselves.
            RaiseEvent AfterFileMove(SourceFile, TargetFile)
        End If
    End Sub


    'moves all files of a certain type (SearchPattern) to the target directory
    Public Sub MoveFile(ByVal SourcePath As String, ByVal TargetPath As String, ByVal SearchPattern As String)

        Dim strFile As String
        Dim tarFilePath As String
        Dim FileOpt As New PathOperations
        ' The listing happens outside any Try, so a missing source folder throws to the caller.
        ' Failures on individual files are skipped.
        Dim Filesinfolder() As String = Directory.GetFiles(SourcePath, SearchPattern)
        Dim OrigTargetFilePath As String

        Try
            OrigTargetFilePath = FileOpt.EnsureValidFolderPath(TargetPath, False)
        Catch
            Exit Sub
        End Try

        For Each strFile In Filesinfolder
            Try
                tarFilePath = OrigTargetFilePath & FileOpt.GetFileNameFromPath(strFile)
                MoveFile(strFile, tarFilePath)
            Catch
            End Try
        Next
    End Sub
    ' Will Open The xml File And Read All
    Public Function ReadInToDataSet(ByVal Path As String) As DataSet
        Dim ds As New DataSet
        ' Opening the file is outside the Try, so a missing file throws. Errors while parsing
        ' still return the DataSet, which may be empty or only partly filled.
        Dim stmXML As New StreamReader(Path)
        Try
            ds.ReadXml(stmXML)
            stmXML.Close()
            Return ds
        Catch
            stmXML.Close()
            Return ds
        End Try
    End Function
    ' Will Open The text File And Read All
    Public Function ReadAllTextFile(ByVal Path As String) As String
        ' Returns Nothing if the file cannot be opened or read.
        Dim st As StreamReader
        Dim s As String
        Try
            st = New StreamReader(Path)
            s = st.ReadToEnd
            st.Close()
        Catch
        End Try
        Return s
    End Function
    ' Will Open The File And Read the serialized object
    Public Function ReadObject(ByVal Path As String) As Object
        Dim binForm As New BinaryFormatter()
        ' Opening the file can throw to the caller. A stream that fails to deserialize is closed
        ' and gives Nothing.
        Dim ReadStream As Stream = File.Open(Path, FileMode.Open)
        Dim o As Object
        Try
            o = binForm.Deserialize(ReadStream)
            ReadStream.Close()
            Return o
        Catch
            Try
                ReadStream.Close()
            Catch

            End Try
            Return Nothing
        End Try
    End Function
    Public Sub WriteObject(ByVal Path As String, ByVal SerializableObject As Object)
        Try
            ' Goes through DeleteFile, so the delete events fire. If a handler cancels, the old
            ' file stays, and the CreateNew open below throws because the file exists.
            DeleteFile(Path)
        Catch
        End Try
        Dim WriteStream As Stream = File.Open(Path, FileMode.CreateNew)
        Dim binForm As New BinaryFormatter()
        Try
            binForm.Serialize(WriteStream, SerializableObject)
        Finally
            WriteStream.Close()
        End Try
    End Sub
    Public Sub WriteToFile(ByVal Path As String, ByVal d As DataSet)
        ' GetXml writes the data without a schema, and the text is then saved with the default
        ' Unicode encoding.
        WriteToFile(Path, d.GetXml())
    End Sub
    Public Sub WriteToFile(ByVal Path As String, ByVal t As DataTable)
        Dim d As New DataSet
        ' A copy is added because a DataTable can belong to only one DataSet, and the caller's
        ' table may already have one.
        d.Tables.Add(t.Copy)
        WriteToFile(Path, d)
    End Sub
    ' Will create new Text file
    Public Sub WriteToFile(ByVal Path As String, ByVal TextString As String, ByVal e As System.Text.Encoding)
        ' Append = False replaces any existing content. The Finally block closes the writer even
        ' when Write fails.
        Dim stm As New StreamWriter(Path, False, e)
        Try
            stm.Write(TextString)
            stm.Flush()
        Finally
            stm.Close()
        End Try
    End Sub
    Public Sub WriteToFile(ByVal Path As String, ByVal TextString As String)
        ' Encoding.Unicode writes UTF-16 little-endian with a byte-order mark.
        WriteToFile(Path, TextString, System.Text.Encoding.Unicode)
    End Sub
    ''' <summary>
    ''' Removes each direct subfolder together with its contents, raising the folder-delete events
    ''' for each one. Files sitting directly in the root are kept.
    ''' </summary>
    Public Sub DeleteSubFolders(ByVal RootFolderPath As String)
        If Directory.Exists(RootFolderPath) Then
            Dim SubFolders() As String = Directory.GetDirectories(RootFolderPath)
            Dim SubFolder As String
            If SubFolders.Length > 0 Then
                For Each SubFolder In SubFolders
                    DeleteFolder(SubFolder)
                Next
            End If
        End If
    End Sub
    ' Will delete a Folder 
    Public Sub DeleteFolder(ByVal Path As String)
        ' The delete is recursive. Because errors are swallowed, AfterFolderDelete fires only when
        ' Directory.Delete returned normally.
        Try
            If Directory.Exists(Path) Then
                Dim Cancel As Boolean = False
                RaiseEvent BeforeFolderDelete(Path, Cancel)
                If Not Cancel Then
                    Directory.Delete(Path, True)
                    RaiseEvent AfterFolderDelete(Path)
                End If
            End If
        Catch
        End Try
    End Sub
    ' Will delete Folder's contents with or without a certain extention and 
    ' leave all directories
    Public Sub DeleteFolderContents(ByVal Path As String, Optional ByVal SearchPattern As String = "*.*")
        ' Deletes only the top-level files that match the pattern and leaves subfolders in place.
        ' Under On Error Resume Next, a failed File.Delete still continues to the After event.
        On Error Resume Next
        'First make sure the path exists
        Dim Cancel As Boolean
        Dim FileNamePath As String
        Dim FilesinFolder() As String

        If Directory.Exists(Path) Then

            '' Get the Files of that folder using the extention pattern
            Cancel = False
            FilesinFolder = Directory.GetFiles(Path, SearchPattern)
            For Each FileNamePath In FilesinFolder
                RaiseEvent BeforeFolderContentsDelete(FileNamePath, Cancel)
                If Not Cancel Then
                    File.Delete(FileNamePath)
                    RaiseEvent AfterFolderContentsDelete(FileNamePath)
                End If
                ' Cancel is reset for each file, so a handler cancelling one file does not stop
                ' the ones after it.
                Cancel = False
            Next
        End If

    End Sub
    Public Sub BuildPath(ByVal Path As String, ByVal SubFolder As String)
        AddNewFolder(Path, SubFolder)
    End Sub
    Public Sub DeleteFile(ByVal Path As String)
        ' Under On Error Resume Next, an exception from File.Delete moves on to the next
        ' statement, so AfterFileDelete is raised even when the delete failed. A missing file
        ' raises no events.
        On Error Resume Next
        If File.Exists(Path) Then
            Dim Cancel As Boolean = False
            RaiseEvent BeforeFileDelete(Path, Cancel)
            If Not Cancel Then
                File.Delete(Path)
                RaiseEvent AfterFileDelete(Path)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Here Path is a folder. Each matching top-level file goes through the single-file DeleteFile
    ''' and gets its own events.
    ''' </summary>
    Public Sub DeleteFile(ByVal Path As String, ByVal SearchPattern As String)
        On Error Resume Next
        Dim FilesinFolder() As String = Directory.GetFiles(Path, SearchPattern)
        Dim f As String
        For Each f In FilesinFolder
            DeleteFile(f)
        Next

    End Sub

    ' Will rename File 
    Public Sub RenameFile(ByVal Path As String, ByVal NewName As String)
        ' Replaces an existing file with the new name by default.
        RenameFile(Path, NewName, True)
    End Sub
    ''' <summary>
    ''' NewName is a bare name joined directly to GetPathOnly's result with no separator added. With
    ''' OverWrite, an existing target is removed through File.Delete, without the delete events. All
    ''' errors are skipped, so the MoveTo is still attempted if that removal fails.
    ''' </summary>
    Public Sub RenameFile(ByVal FilePath As String, ByVal NewName As String, ByVal OverWrite As Boolean)
        On Error Resume Next
        Dim fOpt As System.IO.FileInfo
        Dim fsOpt As PathOperations
        Dim pathOnly As String
        Dim Cancel As Boolean
        fOpt = New System.IO.FileInfo(FilePath)
        fsOpt = New PathOperations
        Cancel = False
        pathOnly = fsOpt.GetPathOnly(FilePath)
        RaiseEvent BeforeFileRename(FilePath, pathOnly & NewName, Cancel)
        If (Not Cancel) Then
            If OverWrite And FileExist(pathOnly & NewName) Then
                File.Delete(pathOnly & NewName)
            End If
            fOpt.MoveTo(pathOnly & NewName)
        End If
    End Sub
    Public Sub DeleteTree(ByVal Path As String)
        DeleteFolder(Path)
    End Sub
    'return the number of subfolders in the current folder
    Public Function ShowFolderSize(ByVal Path As String) As Integer
        Dim di As New DirectoryInfo(Path)
        Return di.GetDirectories.Length

    End Function

#End Region

#Region "Properties"
    Public DirectoryObj As Directory
    Public DirectoryInfoObj() As DirectoryInfo
    Public FileObj As File
    Public FileInfoObj As FileInfo

#End Region

#Region " Constructors "

    ''' <summary>
    ''' Stores the page on the shared base so DownLoadFile can reach its response without a page
    ''' argument.
    ''' </summary>
    Public Sub New(ByVal p As Page)
        MyBase.New()

        PageObject = p

    End Sub
    ''' <summary>
    ''' The HttpContext counterpart of the page constructor.
    ''' </summary>
    Public Sub New(ByVal c As HttpContext)
        MyBase.New()

        ContextObject = c

    End Sub
    Public Sub New()
        MyBase.New()

    End Sub

#End Region

End Class
