Imports System.IO
Public Class ucExplorer
    Dim myDateiFilter As String = "*.*" 'Default = Alle Dateien
    ''' <summary>
    ''' A GUID as key means the placeholder child can never share a key with a real folder name. The
    ''' placeholder only makes the expand arrow show.
    ''' </summary>
    Private DummyName As String = Guid.NewGuid.ToString
    Public Property DateiFilter() As String
        Get
            Return myDateiFilter
        End Get
        Set(ByVal value As String)
            myDateiFilter = value
        End Set
    End Property

    Private Sub ucExplorer_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        MachFirstLevelNodes()
    End Sub

    Private Sub MachFirstLevelNodes()
        Dim RootNodeColl As TreeNodeCollection = tvExplorer.Nodes.Item("Arbeitsplatz").Nodes

        For Each x As IO.DriveInfo In My.Computer.FileSystem.Drives
            Try
                Dim iKey As String = "Unbekannt"
                Select Case x.DriveType
                    Case IO.DriveType.CDRom
                        iKey = "CDRom"
                    Case IO.DriveType.Fixed
                        iKey = "Festplatte"
                    Case IO.DriveType.Removable
                        iKey = "Wechseldatenträger"
                    Case IO.DriveType.Network
                        iKey = "Netzlaufwerk"
                    Case Else
                        iKey = "Unbekannt"
                End Select

                Dim thisNode As TreeNode = RootNodeColl.Add(x.Name, x.Name, iKey)
                thisNode.SelectedImageKey = thisNode.ImageKey
                thisNode.Nodes.Add(DummyName, "Dummy")
            Catch ex As Exception

            End Try
        Next
        RootNodeColl = Nothing
        ' Expanding here already raises AfterExpand, so the host gets a first event with Nothing.
        tvExplorer.Nodes.Item("Arbeitsplatz").Expand()

    End Sub

    '---------------Übergibt die Aktuelle Auswahl an den Aufrufer-------------------'

    Public Event DateiAuswahlGeändert(ByVal sender As TreeView, ByVal Dateien() As IO.FileInfo)

    Private Sub HoleFilterDateien(ByVal e As System.Windows.Forms.TreeViewEventArgs)
        'Informiert den Aufrufer
        Dim informDateien() As IO.FileInfo = Nothing

        'Geht anders nicht, mehr Aufwand als gedacht
        If Not e.Node Is tvExplorer.Nodes("Arbeitsplatz") Then
            Try
                informDateien = New IO.DirectoryInfo(GibPfad(e.Node)).GetFiles(myDateiFilter)
                ' An empty match list is reported as Nothing, the same as for the root node or a
                ' folder that cannot be read.
                If informDateien.Length = 0 Then informDateien = Nothing
            Catch ex As Exception

            End Try
        End If
        ' Raised on every expand and select, even when there are no files.
        RaiseEvent DateiAuswahlGeändert(tvExplorer, informDateien)
    End Sub

    Private Sub tvExplorer_AfterExpand(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvExplorer.AfterExpand
        HoleFilterDateien(e)
    End Sub

    Private Sub tvExplorer_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvExplorer.AfterSelect
        HoleFilterDateien(e)
    End Sub

    Private Sub tvExplorer_BeforeExpand(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs) Handles tvExplorer.BeforeExpand
        Try
            ' Only the first expand that lists the folder loads subfolders. Clearing removes the
            ' placeholder, so later expands keep the loaded children. The root has no placeholder
            ' and is never reloaded.
            If e.Node.Nodes.ContainsKey(DummyName) Then
                Dim DInfo As New IO.DirectoryInfo(GibPfad(e.Node))
                Dim Verz() As DirectoryInfo = DInfo.GetDirectories
                e.Node.Nodes.Clear()
                For i As Integer = 0 To Verz.Length - 1
                    Dim DVerz As IO.DirectoryInfo = Verz(i)
                    Try
                        ' Folders with the System attribute are left out of the tree.
                        If (DVerz.Attributes And IO.FileAttributes.System) <> IO.FileAttributes.System Then
                            Dim NewNode As TreeNode = e.Node.Nodes.Add(DVerz.Name, DVerz.Name, "OrdnerZu")
                            NewNode.SelectedImageKey = NewNode.ImageKey
                            NewNode.Nodes.Add(DummyName, "Dummy")
                        End If
                    Catch ex As Exception

                    End Try
                Next
            End If
        Catch ex As Exception
            ' A folder that cannot be listed, such as a drive that is not ready, keeps its
            ' placeholder and stays closed, so the next expand tries again.
            e.Cancel = True
        End Try
    End Sub

    Private Function GibPfad(ByVal nd As TreeNode) As String
        'Gibt den Pfad aus dem aktuellen Node zurück
        Dim curPfad As String = Nothing
        Try
            ' Strips the root text and separator from FullPath, for example "My Computer\C:\"
            ' becomes "C:\", and joins a root drive "/" to its folders: "/\home" becomes "/home".
            curPfad = nd.FullPath.Replace(nd.TreeView.Nodes(0).Text & "\", "").Replace("/\", "/")
        Catch ex As Exception

        End Try
        Return curPfad
    End Function

End Class
