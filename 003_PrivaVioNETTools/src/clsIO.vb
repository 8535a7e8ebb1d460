''' <summary>
''' Provides file helpers: emptying a folder, saving a stream to a file, a recursive folder copy on
''' a background thread, a recursive file search and a FileInfo comparer. FileCopyRecursive stores
''' the mode, the cancel flag and the source/target pair in shared fields and then starts a thread.
''' That thread runs FileCopyThread, which walks FileCopy through the folder tree, reports each file
''' through FileCopyInfo and always finishes with FileCopyFertig. Abbrechen and the copy thread
''' share MyAbbruch. Starting a second copy while one runs overwrites the mode and flag the first
''' one reads. FindFileRecursive and FindFile share FoundFile in the same way.
''' </summary>
Public Class clsIO

#Region "Enumerationen"
    ''' <summary>
    ''' Selects the FileInfo property that FileInfoSortierer compares.
    ''' </summary>
    Public Enum WasDenn
        Name
        FullName
        Length
        CreationTime
        LastAccessTime
        LastWriteTime
        Extension
    End Enum

    ''' <summary>
    ''' A file missing from the target is copied in either mode; NurNeue never touches a file that
    ''' already exists there.
    ''' </summary>
    Public Enum CopyMode
        NurNeue
        ''' <remarks>
        ''' Wenn eine noch nicht im Zielordner existiert wird sie kopiert oder überschrieben
        ''' Wenn die Datei im Zielordner älter ist als die im Quellordner wird sie überschrieben
        ''' </remarks>
        NeuOderNeuerBearbeitet
    End Enum

    Public Enum CopyStatus
        Kopiert
        Kopierfehler
    End Enum
#End Region

    Private Shared MyCopyMode As CopyMode
    Private Shared FCThread As System.Threading.Thread
    ''' <summary>
    ''' Source folder at index 0, target at index 1, handed from FileCopyRecursive to the thread,
    ''' which has no parameters.
    ''' </summary>
    Private Shared dirs() As System.IO.DirectoryInfo
    ''' <summary>
    ''' Tested only before each file inside FileCopy.
    ''' </summary>
    Private Shared MyAbbruch As Boolean
    ''' <summary>
    ''' Nothing means no match yet; once set, it also stops FindFile from descending further.
    ''' </summary>
    Private Shared FoundFile As String

    ''' <summary>
    ''' Raised on the copy thread, so Windows Forms handlers must marshal to the UI thread. On
    ''' failure zfnam is Nothing and Fehler holds the message; qfnam is Nothing too when a folder
    ''' could not be listed or created.
    ''' </summary>
    Public Shared Event FileCopyInfo(ByVal qfnam As System.IO.FileInfo, ByVal zfnam As System.IO.FileInfo, ByVal kopiert As Boolean, ByVal Fehler As String)
    ''' <summary>
    ''' Also raised when the copy stops early through Abbrechen or on a folder error.
    ''' </summary>
    Public Shared Event FileCopyFertig()

    ''' <summary>
    ''' Deletes only the files directly in ordner; subfolders and their contents stay. A file that
    ''' cannot be deleted is skipped. Returns True when the folder was found and gone through.
    ''' </summary>
    Public Shared Function LeereOrdner(ByVal ordner As String) As Boolean
        Dim datei As System.IO.FileInfo
        Try
            If System.IO.Directory.Exists(ordner) Then
                ' If the folder is missing or cannot be listed, the function result stays at its
                ' default, False.
                For Each datei In New System.IO.DirectoryInfo(ordner).GetFiles()
                    Try
                        datei.Delete()
                    Catch ex As Exception

                    End Try
                Next
                LeereOrdner = True
            End If
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Copies str into fname, creating or truncating it, and returns True on success. On any error
    ''' it closes and deletes the file and returns False.
    ''' </summary>
    Public Shared Function WriteStreamToFile(ByVal str As System.IO.Stream, ByVal fname As String) As Boolean
        Dim buffer() As Byte
        Dim fs As System.IO.FileStream = Nothing
        Dim gelesen As Integer
        Try
            fs = New System.IO.FileStream(fname, System.IO.FileMode.Create)
            ReDim buffer(2047)
            gelesen = 0
            Do
                ' Read returns 0 only at the end of the stream, and writing 0 bytes is harmless. A
                ' 5000-byte stream reads 2048, 2048, 904, then 0.
                gelesen = str.Read(buffer, 0, buffer.Length)
                fs.Write(buffer, 0, gelesen)
            Loop Until gelesen = 0
            ' The caller's stream is closed only on the success path.
            str.Close()
            fs.Flush()
            fs.Close()
            WriteStreamToFile = True
        Catch ex As Exception
            If fs IsNot Nothing Then
                Try
                    fs.Close()
                Catch
                End Try
            End If
            If System.IO.File.Exists(fname) Then
                Try
                    System.IO.File.Delete(fname)
                Catch
                End Try
            End If
        End Try
    End Function

    ''' <summary>
    ''' Returns at once; results arrive only through the events. A missing source folder does
    ''' nothing and raises no events.
    ''' </summary>
    Public Shared Sub FileCopyRecursive(ByVal QuellOrdner As String, ByVal ZielOrdner As String, Optional ByVal Modus As CopyMode = CopyMode.NeuOderNeuerBearbeitet)
        Dim ziel As System.IO.DirectoryInfo
        If String.Compare(QuellOrdner, ZielOrdner, True) = 0 Then Throw New ApplicationException("Quell- und Zielordner dürfen nicht gleich sein!")
        If (New System.IO.DirectoryInfo(QuellOrdner)).Exists Then
            Try
                MyCopyMode = Modus
                ' A copy cancelled earlier does not stop this one.
                MyAbbruch = False
                ziel = New System.IO.DirectoryInfo(ZielOrdner)
                ' The target is created on the caller's thread, so a failure here reaches the
                ' caller as an exception before any thread starts.
                If Not ziel.Exists Then ziel.Create()
                dirs = New System.IO.DirectoryInfo() {New System.IO.DirectoryInfo(QuellOrdner), ziel}
                FCThread = New System.Threading.Thread(AddressOf FileCopyThread)
                FCThread.Name = "FileCopyThread"
                ' A background thread does not keep the process alive, so exiting the application
                ' ends an unfinished copy.
                FCThread.IsBackground = True
                FCThread.Start()
            Catch ex As Exception
                ' Rethrown as a plain Exception carrying only the message.
                Throw New Exception(ex.Message)
            Finally
            End Try
        End If
    End Sub

    Private Shared Sub FileCopyThread()
        Try
            FileCopy(dirs(0), dirs(1))
        Catch ex As Exception
            ' A folder that cannot be listed or created ends the copy.
            RaiseEvent FileCopyInfo(Nothing, Nothing, False, ex.Message)
        End Try
        ' Raised after a normal end, a cancellation or a folder error alike.
        RaiseEvent FileCopyFertig()
    End Sub

    ''' <summary>
    ''' An instance property that sets a shared flag, so any instance cancels the running copy.
    ''' Setting True stops it before the next file. Remaining subfolders are still visited, and
    ''' missing target folders are still created, because the flag is tested only in the file loop.
    ''' </summary>
    Public WriteOnly Property Abbrechen() As Boolean
        Set(ByVal value As Boolean)
            MyAbbruch = value
        End Set
    End Property

    Private Shared Sub FileCopy(ByVal QuellOrdner As System.IO.DirectoryInfo, ByVal ZielOrdner As System.IO.DirectoryInfo)
        Dim datei As System.IO.FileInfo
        Dim dateien() As System.IO.FileInfo = QuellOrdner.GetFiles("*.*")
        Dim quellUnter, zielUnter As System.IO.DirectoryInfo
        Dim zielDateien() As System.IO.FileInfo

        For Each datei In dateien
            If MyAbbruch Then
                Return
            End If
            ' The file name is used as a search pattern to find the same file in the target
            ' folder.
            zielDateien = ZielOrdner.GetFiles(datei.Name)
            If zielDateien.Length = 0 Then
                Try
                    ' Without the overwrite argument, CopyTo fails if a file of that name appeared
                    ' meanwhile; that failure is reported through the event.
                    datei.CopyTo(ZielOrdner.FullName & "\" & datei.Name)
                    RaiseEvent FileCopyInfo(datei, New System.IO.FileInfo(ZielOrdner.FullName & "\" & datei.Name), True, "")
                Catch ex As Exception
                    RaiseEvent FileCopyInfo(datei, Nothing, False, ex.Message)
                End Try
            Else
                ' In NurNeue mode an existing target file is skipped without an event.
                If MyCopyMode = CopyMode.NeuOderNeuerBearbeitet Then
                    Try
                        ' Overwrites only when the target is strictly older. Target 10:00 and
                        ' source 10:05 gives CompareTo < 0, so the file is copied. Equal or newer
                        ' targets are left alone, with no event.
                        If zielDateien(0).LastWriteTime.CompareTo(datei.LastWriteTime) < 0 Then
                            datei.CopyTo(ZielOrdner.FullName & "\" & datei.Name, True)
                            RaiseEvent FileCopyInfo(datei, New System.IO.FileInfo(ZielOrdner.FullName & "\" & datei.Name), True, "")
                        End If
                    Catch ex As Exception
                        RaiseEvent FileCopyInfo(datei, Nothing, False, ex.Message)
                    End Try
                End If
            End If
        Next

        ' An existing target subfolder is matched case-insensitively and reused; otherwise it is
        ' created. Errors listing or creating folders propagate up to FileCopyThread and end the
        ' whole copy.
        For Each quellUnter In QuellOrdner.GetDirectories()
            Dim gefunden As Boolean = False
            For Each zielUnter In ZielOrdner.GetDirectories()
                If String.Compare(quellUnter.Name, zielUnter.Name, True) = 0 Then
                    gefunden = True
                    Exit For
                End If
            Next
            If Not gefunden Then
                zielUnter = ZielOrdner.CreateSubdirectory(quellUnter.Name)
            End If
            FileCopy(quellUnter, zielUnter)
        Next
    End Sub

    ''' <summary>
    ''' Returns the full path of the first match in depth-first order, checking a folder's files
    ''' before its subfolders, or Nothing. The path is built from SearchFile as given, so a wildcard
    ''' pattern appears in it unchanged. Folders that cannot be read throw to the caller.
    ''' </summary>
    Public Shared Function FindFileRecursive(ByVal StartPfad As String, ByVal SearchFile As String) As String
        FoundFile = Nothing
        Dim di As New System.IO.DirectoryInfo(StartPfad)
        If di.Exists Then FindFile(di, SearchFile)
        Return FoundFile
    End Function

    Private Shared Sub FindFile(ByVal di As System.IO.DirectoryInfo, ByVal searchFile As String)
        ' Once a match is set, every remaining recursive call returns immediately.
        If FoundFile Is Nothing Then
            Dim unterOrdner As System.IO.DirectoryInfo
            If di.GetFiles(searchFile).Length > 0 Then
                FoundFile = di.FullName & "\" & searchFile
                Return
            End If
            For Each unterOrdner In di.GetDirectories()
                FindFile(unterOrdner, searchFile)
            Next
        End If
    End Sub

#Region "Klasse FileInfoSortierer"
    ''' <summary>
    ''' An IComparer for sorting FileInfo objects, for example with Array.Sort. The default is by
    ''' Name, ascending.
    ''' </summary>
    Public Class FileInfoSortierer
        Implements IComparer
        Private WasDenn As WasDenn = clsIO.WasDenn.Name
        Private Aufsteigend As Boolean = True

        Public Sub New()

        End Sub

        Public Sub New(ByVal WasDenn As WasDenn)
            Me.WasDenn = WasDenn
        End Sub

        Public Sub New(ByVal WasDenn As WasDenn, ByVal Aufsteigend As Boolean)
            Me.WasDenn = WasDenn
            Me.Aufsteigend = Aufsteigend
        End Sub

        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
            Try
                Dim finfo1 As System.IO.FileInfo = CType(x, System.IO.FileInfo)
                Dim finfo2 As System.IO.FileInfo = CType(y, System.IO.FileInfo)
                ' Nothing sorts before any file when ascending and after every file when
                ' descending.
                If finfo1 Is Nothing And finfo2 Is Nothing Then Return 0

                ' Descending order swaps the operands instead of negating the result.
                If Aufsteigend Then
                    If finfo1 Is Nothing And Not finfo2 Is Nothing Then
                        Return -1
                    ElseIf Not finfo1 Is Nothing And finfo2 Is Nothing Then
                        Return 1
                    End If
                    Select Case Me.WasDenn
                        Case clsIO.WasDenn.Name
                            ' String.CompareTo uses culture-sensitive comparison.
                            Return finfo1.Name.CompareTo(finfo2.Name)
                        Case clsIO.WasDenn.FullName
                            Return finfo1.FullName.CompareTo(finfo2.FullName)
                        Case clsIO.WasDenn.Length
                            Return finfo1.Length.CompareTo(finfo2.Length)
                        Case clsIO.WasDenn.CreationTime
                            Return finfo1.CreationTime.CompareTo(finfo2.CreationTime)
                        Case clsIO.WasDenn.LastAccessTime
                            Return finfo1.LastAccessTime.CompareTo(finfo2.LastAccessTime)
                        Case clsIO.WasDenn.LastWriteTime
                            Return finfo1.LastWriteTime.CompareTo(finfo2.LastWriteTime)
                        Case clsIO.WasDenn.Extension
                            Return finfo1.Extension.CompareTo(finfo2.Extension)
                    End Select
                Else
                    If finfo2 Is Nothing And Not finfo1 Is Nothing Then
                        Return -1
                    ElseIf Not finfo2 Is Nothing And finfo1 Is Nothing Then
                        Return 1
                    End If
                    Select Case Me.WasDenn
                        Case clsIO.WasDenn.Name
                            Return finfo2.Name.CompareTo(finfo1.Name)
                        Case clsIO.WasDenn.FullName
                            Return finfo2.FullName.CompareTo(finfo1.FullName)
                        Case clsIO.WasDenn.Length
                            Return finfo2.Length.CompareTo(finfo1.Length)
                        Case clsIO.WasDenn.CreationTime
                            Return finfo2.CreationTime.CompareTo(finfo1.CreationTime)
                        Case clsIO.WasDenn.LastAccessTime
                            Return finfo2.LastAccessTime.CompareTo(finfo1.LastAccessTime)
                        Case clsIO.WasDenn.LastWriteTime
                            Return finfo2.LastWriteTime.CompareTo(finfo1.LastWriteTime)
                        Case clsIO.WasDenn.Extension
                            Return finfo2.Extension.CompareTo(finfo1.Extension)
                    End Select
                End If
            Catch ex As Exception

            End Try
        End Function
    End Class
#End Region

End Class
