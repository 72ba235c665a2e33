' Stands in for Xceed.FileSystem (Xceed Zip for .NET): the disk files and folders, the name filter
' and the progress arguments that the program's zip calls use.
Namespace Xceed.FileSystem

    Public Class AbstractFile
        Public ReadOnly FullName As String

        Public Sub New(ByVal fullName As String)
            Me.FullName = fullName
        End Sub
    End Class

    Public Class DiskFile
        Inherits AbstractFile

        Public Sub New(ByVal path As String)
            MyBase.New(path.Replace("\"c, IO.Path.DirectorySeparatorChar))
        End Sub

        Public ReadOnly Property Exists As Boolean
            Get
                Return File.Exists(FullName)
            End Get
        End Property

        Public Sub Create()
            File.Create(FullName).Close()
        End Sub
    End Class

    Public Class DiskFolder
        Public ReadOnly FullName As String

        Public Sub New(ByVal path As String)
            FullName = path.Replace("\"c, IO.Path.DirectorySeparatorChar)
        End Sub

        ''' <summary>
        ''' Adds the folder's files that pass the filter to the archive, keeping their paths below
        ''' the folder when recursive.
        ''' </summary>
        Public Sub CopyFilesTo(ByVal events As Xceed.Zip.ZipEvents, ByVal userData As Object, ByVal destination As Xceed.Zip.ZipArchive, ByVal recursive As Boolean, ByVal replaceExisting As Boolean, ByVal filter As Filter)
            ' The userData argument is ignored in this stub, whereas Xceed hands it back to event
            ' handlers through the event arguments.
            Dim files = Directory.GetFiles(FullName, "*", If(recursive, SearchOption.AllDirectories, SearchOption.TopDirectoryOnly))
            destination.Add(events, FullName, files.Where(Function(f) filter.IsMatch(f)).ToArray(), replaceExisting)
        End Sub
    End Class

    Public Class Filter
        Private ReadOnly pattern As String

        Protected Sub New(ByVal pattern As String)
            Me.pattern = If(pattern = "*.*", "*", pattern).ToLowerInvariant()
        End Sub

        Friend Function IsMatch(ByVal path As String) As Boolean
            Return IO.Path.GetFileName(path).ToLowerInvariant() Like pattern
        End Function
    End Class

    Public Class NameFilter
        Inherits Filter

        Public Sub New(ByVal pattern As String)
            MyBase.New(pattern)
        End Sub
    End Class

    Public Class ByteProgressionInfo
        Public ReadOnly Percent As Integer

        Friend Sub New(ByVal done As Long, ByVal total As Long)
            Percent = If(total > 0, CInt(done * 100 \ total), 100)
        End Sub
    End Class

    Public Class ByteProgressionEventArgs
        Inherits EventArgs

        Public ReadOnly AllFilesBytes As ByteProgressionInfo

        Friend Sub New(ByVal done As Long, ByVal total As Long)
            AllFilesBytes = New ByteProgressionInfo(done, total)
        End Sub
    End Class

End Namespace
