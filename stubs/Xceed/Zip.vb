' Stands in for Xceed.Zip (Xceed Zip for .NET): a zip archive on a disk file, read and written by
' DotNetZip, with the licence key property and the byte progression event.
Imports Ionic.Zip
Imports Xceed.FileSystem

Namespace Xceed.Zip

    Public NotInheritable Class Licenser
        Public Shared Property LicenseKey As String
    End Class

    Public Enum EncryptionMethod
        Compatible
        WinZipAes
    End Enum

    Public Class ZipEvents
        Public Event ByteProgression(ByVal sender As Object, ByVal e As ByteProgressionEventArgs)

        Friend Sub Progress(ByVal done As Long, ByVal total As Long)
            RaiseEvent ByteProgression(Me, New ByteProgressionEventArgs(done, total))
        End Sub
    End Class

    Public Class ZipArchive
        Private ReadOnly file As DiskFile

        Public Property DefaultDecryptionPassword As String
        ''' <summary>
        ''' Applies only with an encryption password, which the program never sets, so archives are
        ''' written unencrypted.
        ''' </summary>
        Public Property DefaultEncryptionMethod As EncryptionMethod

        Public Sub New(ByVal zipFile As DiskFile)
            file = zipFile
        End Sub

        ''' <summary>
        ''' Reading needs an existing archive; writing starts a new one when the file is missing or
        ''' empty (DiskFile.Create leaves it empty).
        ''' </summary>
        Private Function Open(Optional ByVal forWrite As Boolean = False) As ZipFile
            Dim isNew As Boolean = forWrite AndAlso Not (IO.File.Exists(file.FullName) AndAlso New FileInfo(file.FullName).Length > 0)
            Dim z As ZipFile = If(isNew, New ZipFile(), ZipFile.Read(file.FullName))
            z.AlternateEncoding = Text.Encoding.UTF8
            z.AlternateEncodingUsage = ZipOption.AsNecessary
            Return z
        End Function

        ''' <summary>
        ''' The entries that pass the filter; without recursion only those at the archive's root.
        ''' </summary>
        Private Function Entries(ByVal z As ZipFile, ByVal recursive As Boolean, ByVal filter As Filter) As ZipEntry()
            Return z.Entries.Where(Function(en) Not en.IsDirectory AndAlso (recursive OrElse Not en.FileName.Contains("/")) AndAlso filter.IsMatch(en.FileName)).ToArray()
        End Function

        ''' <summary>
        ''' FullName of each file is its path in the archive, e.g. "/doc/a.pdf".
        ''' </summary>
        Public Function GetFiles(ByVal recursive As Boolean, ByVal filter As Filter) As AbstractFile()
            Using z = Open()
                Return Entries(z, recursive, filter).Select(Function(en) New AbstractFile("/" & en.FileName)).ToArray()
            End Using
        End Function

        ''' <summary>
        ''' Extracts the entries that pass the filter into the folder, with their paths when
        ''' recursive, decrypting with DefaultDecryptionPassword.
        ''' </summary>
        Public Sub CopyFilesTo(ByVal events As ZipEvents, ByVal userData As Object, ByVal destination As DiskFolder, ByVal recursive As Boolean, ByVal replaceExisting As Boolean, ByVal filter As Filter)
            Using z = Open()
                Dim list = Entries(z, recursive, filter)
                Dim total As Long = list.Sum(Function(en) en.UncompressedSize), done As Long = 0
                Directory.CreateDirectory(destination.FullName)
                For Each en In list
                    en.ExtractWithPassword(destination.FullName, If(replaceExisting, ExtractExistingFileAction.OverwriteSilently, ExtractExistingFileAction.DoNotOverwrite), DefaultDecryptionPassword)
                    done += en.UncompressedSize
                    If events IsNot Nothing Then events.Progress(done, total)
                Next
            End Using
        End Sub

        ''' <summary>
        ''' Adds files from below folder under their paths relative to it.
        ''' </summary>
        Friend Sub Add(ByVal events As ZipEvents, ByVal folder As String, ByVal files As String(), ByVal replaceExisting As Boolean)
            Using z = Open(True)
                Dim total As Long = files.Sum(Function(f) New FileInfo(f).Length), done As Long = 0
                For Each f In files
                    Dim dir As String = IO.Path.GetDirectoryName(f).Substring(folder.Length).Trim(IO.Path.DirectorySeparatorChar).Replace(IO.Path.DirectorySeparatorChar, "/"c)
                    Dim name As String = If(dir = "", "", dir & "/") & IO.Path.GetFileName(f)
                    If z.ContainsEntry(name) Then
                        If Not replaceExisting Then Continue For
                        z.RemoveEntry(name)
                    End If
                    z.AddFile(f, dir)
                Next
                AddHandler z.SaveProgress, Sub(s, e)
                                               If e.EventType = ZipProgressEventType.Saving_AfterWriteEntry AndAlso events IsNot Nothing Then
                                                   done += e.CurrentEntry.UncompressedSize
                                                   events.Progress(done, total)
                                               End If
                                           End Sub
                z.Save(file.FullName)
            End Using
        End Sub
    End Class

End Namespace
