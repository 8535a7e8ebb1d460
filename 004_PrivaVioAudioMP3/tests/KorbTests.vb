Imports System.IO

Public Class KorbTests

    <Fact>
    Public Sub AFolderSelectedInTheTreeListsItsMP3Files()
        Dim o As String = Ordner()
        Using f As frmMain = Hauptfenster()
            ' The tree starts at the "Arbeitsplatz" node and the "/" node. Child nodes are keyed
            ' by folder name, and each one is filled only after its parent is expanded and
            ' messages are pumped.
            Dim baum As TreeView = f.UcExplorer.tvExplorer
            Dim knoten As TreeNode = baum.Nodes("Arbeitsplatz").Nodes("/")
            Assert.NotNull(knoten)
            For Each teil As String In o.TrimStart("/"c).Split("/"c)
                knoten.Expand()
                Pumpe(50)
                knoten = knoten.Nodes(teil)
                Assert.NotNull(knoten)
            Next
            ' a folder that cannot be listed loads its subfolders once it can be
            Directory.CreateDirectory(Path.Combine(o, "Unter"))
            ' The first expand happens while the folder is gone. Expanding again after it returns
            ' must still load Unter, so a failed load is not remembered as done.
            Directory.Move(o, o & "_weg")
            knoten.Expand()
            Pumpe(50)
            Directory.Move(o & "_weg", o)
            knoten.Expand()
            Pumpe(50)
            Assert.NotNull(knoten.Nodes("Unter"))
            baum.SelectedNode = knoten
            Pumpe(100)
            ' Only the .mp3 files are listed; d.txt is left out.
            Assert.Equal({"a.mp3", "b.mp3", "c.mp3"}, f.LBDateien.Items.Cast(Of FileInfo).Select(Function(x) x.Name).OrderBy(Function(x) x).ToArray)
            Ereignis(f.LBDateien, "OnMouseMove", New MouseEventArgs(MouseButtons.None, 0, 5, 5, 0))
            ' Hovering over the file list shows a tooltip that starts with "Folder: " and the
            ' listed folder's path.
            Assert.StartsWith("Folder: " & o, f.ToolTip.GetToolTip(f.LBDateien))
        End Using
    End Sub

    <Fact>
    Public Sub FillsTheBasketFromTheListAndByDragAndDrop()
        Dim o As String = Ordner()
        Using f As frmMain = Hauptfenster()
            f.LBDateien.DataSource = New DirectoryInfo(o).GetFiles("*.mp3").OrderBy(Function(x) x.Name).ToArray
            f.tsbSelectAllEntries.PerformClick()
            Assert.Equal(3, f.LBDateien.SelectedItems.Count)
            f.tsbUnselectAllEntries.PerformClick()
            f.LBDateien.SetSelected(1, True)
            Assert.InRange(f.LBDateien.SelectedItems.Count, 1, 2)
            ' Basket items are named by the file name without its extension.
            f.tsbZurAuswahl.PerformClick()
            Assert.Equal(f.LBDateien.SelectedItems.Cast(Of FileInfo).Select(Function(x) Path.GetFileNameWithoutExtension(x.Name)).ToArray,
                         f.lvAuswahl.Items.Cast(Of ListViewItem).Select(Function(i) i.Text).ToArray)
            f.tsbAllInBasket.PerformClick()
            ' Adding every file after some are already in the basket still gives 3 items, so files
            ' already present are not added twice.
            Assert.Equal(3, f.lvAuswahl.Items.Count)

            f.lvAuswahl.Items.Clear()
            ' The drop contains the folder and a text file. The folder adds its three MP3 files,
            ' and the text file is ignored.
            Dim drop As New DragEventArgs(New DataObject("FileDrop", {o, Path.Combine(o, "d.txt")}), 0, 0, 0, DragDropEffects.Link, DragDropEffects.None)
            Ereignis(f.lvAuswahl, "OnDragEnter", drop)
            Assert.Equal(DragDropEffects.Link, drop.Effect)
            Ereignis(f.lvAuswahl, "OnDragDrop", drop)
            Assert.Equal(3, f.lvAuswahl.Items.Count)

            f.LBDateien.DataSource = Nothing
            Dim ordnerDrop As New DragEventArgs(New DataObject("FileNameW", {o}), 0, 0, 0, DragDropEffects.Link, DragDropEffects.None)
            ' A folder dropped in the FileNameW format onto the file list fills the list with that
            ' folder's three MP3 files.
            Ereignis(f.LBDateien, "OnDragDrop", ordnerDrop)
            Assert.Equal(3, f.LBDateien.Items.Count)
        End Using
    End Sub

    <Fact>
    Public Sub TagThreadFillsTheColumns()
        Using f As frmMain = Hauptfenster()
            InDenKorb(f, Ordner)
            ' Tags are read in the background, so this waits up to 20 s until every row has more
            ' than its name column.
            WarteBis(Function() f.lvAuswahl.Items.Cast(Of ListViewItem).All(Function(i) i.SubItems.Count > 1), 20)
            ' Columns are name, title, artist, album, year and genre. Fields the tag lacks show
            ' "no entry". The extra picture frame in a.mp3 does not shift the columns.
            Assert.Equal({"a", "Titel A", "Artist A", "Album A", "no entry", "no entry"}, f.lvAuswahl.Items(0).SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(s) s.Text).ToArray)
            Assert.Equal({"b", "Titel B", "Artist B", "Alb", "1999", "Rock"}, f.lvAuswahl.Items(1).SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(s) s.Text).ToArray)
            ' The untagged c.mp3 is marked "NO TAG!" in the title column.
            Assert.Equal("NO TAG!", f.lvAuswahl.Items(2).SubItems(1).Text)
        End Using
    End Sub

    <Fact>
    Public Sub DeleteKeySortEmptyAndTooltip()
        Using f As frmMain = Hauptfenster()
            InDenKorb(f, Ordner)
            Dim texte = Function() f.lvAuswahl.Items.Cast(Of ListViewItem).Select(Function(i) i.Text).ToArray
            Ereignis(f.lvAuswahl, "OnColumnClick", New ColumnClickEventArgs(0))
            Assert.Equal({"a", "b", "c"}, texte())
            ' A second click on the same column reverses the order.
            Ereignis(f.lvAuswahl, "OnColumnClick", New ColumnClickEventArgs(0))
            Assert.Equal({"c", "b", "a"}, texte())
            Ereignis(f.lvAuswahl, "OnColumnClick", New ColumnClickEventArgs(0))

            Dim r As Rectangle = f.lvAuswahl.Items(0).Bounds
            Ereignis(f.lvAuswahl, "OnMouseMove", New MouseEventArgs(MouseButtons.None, 0, r.X + 5, r.Y + 2, 0))
            Assert.EndsWith("Double-click to play", f.ToolTip.GetToolTip(f.lvAuswahl))

            f.tsbBasketSelAll.PerformClick()
            Assert.Equal(3, f.lvAuswahl.SelectedItems.Count)
            f.tsbBasketUnSelAll.PerformClick()
            f.lvAuswahl.Items(1).Selected = True
            ' The Delete key removes the selected rows, here b.
            Ereignis(f.lvAuswahl, "OnKeyUp", New KeyEventArgs(Keys.Delete))
            Assert.Equal({"a", "c"}, texte())

            ' Answering No to the confirmation leaves the basket unchanged. Answering Yes clears
            ' it, and its message text is recorded.
            Using d As New Dialoge(DialogResult.No)
                f.tsbAuswahlLöschen.PerformClick()
                Assert.Equal(2, f.lvAuswahl.Items.Count)
            End Using
            Using d As New Dialoge(DialogResult.Yes)
                f.tsbAuswahlLöschen.PerformClick()
                Assert.Equal({"Remove all files from the basket?"}, d.Meldungen)
            End Using
            Assert.Equal(0, f.lvAuswahl.Items.Count)
        End Using
    End Sub

    <Fact>
    Public Sub DoubleClickHandsTheFileToTheOpener()
        Dim o As String = Ordner()
        Dim log As String = XdgOpenLog()
        Using f As frmMain = Hauptfenster()
            InDenKorb(f, o)
            Dim r As Rectangle = f.lvAuswahl.Items(1).Bounds
            ' OnDoubleClick gets no coordinates, so the cursor is placed over b's row first.
            Cursor.Position = f.lvAuswahl.PointToScreen(New Point(r.X + 5, r.Y + r.Height \ 2))
            Pumpe(100)
            Ereignis(f.lvAuswahl, "OnDoubleClick", EventArgs.Empty)
            WarteBis(Function() File.Exists(log))
            ' The opener is called with the full path of the double-clicked file.
            Assert.Equal(Path.Combine(o, "b.mp3"), File.ReadAllText(log).Trim)
        End Using
    End Sub

End Class
