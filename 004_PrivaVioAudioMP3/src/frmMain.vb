Imports System
Imports System.Collections
Imports System.ComponentModel
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Threading
Imports System.Text
Imports PrivaVio.Tools.MP3
Imports PrivaVio.Sicherheit

<LicenseProvider(GetType(RegistryLicenseProvider)), Guid("662D4FB5-2C9B-487f-992B-76446503A602")> _
Public Class frmMain
    Inherits Form

    Const STR_Wert As String = "Wert"
    Dim Mylicense As License

    Private Const STR_AktionBild As String = "AktionBild"
    Private Delegate Function GibLvitAtIndexDelegate(ByVal idx As Integer) As ListViewItem
    Private Delegate Sub RefreshSubitemsDelegate(ByVal lvit As ListViewItem, ByVal TagInfos As String())
    Private mp3 As MP3Main
    Friend TagTab As ID3V2Tag.tblFramesDataTable
    Private aktFileInfo As FileInfo
    Private StatusImages() As Image = {My.Resources.BreakpointHS, My.Resources.HighlightHS, My.Resources.Papierkorb}
    Private TagAbbruch As Boolean
    Enum FrameStatus
        Halten = 0
        Schreiben
        Löschen
    End Enum

    Public Sub New()
        InitializeComponent()
        Mylicense = LicenseManager.Validate(GetType(frmMain), Me)
        AddHandler LBDateien.MouseDown, AddressOf LBDateien_MouseDown
    End Sub

#Region "Listview Sortierung"

    Class ListViewItemComparer
        Implements IComparer

        Private col As Integer
        Private Abwärts As Boolean = False

        Public Sub New()
            col = 0
        End Sub

        Public Sub New(ByVal column As Integer)
            col = column
        End Sub

        Public Sub New(ByVal column As Integer, ByVal Abwärts As Boolean)
            col = column
            Me.Abwärts = Abwärts
        End Sub

        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer _
        Implements IComparer.Compare
            If Abwärts Then
                Return String.Compare(DirectCast(y, ListViewItem).SubItems(col).Text, _
                       DirectCast(x, ListViewItem).SubItems(col).Text)
            Else
                Return String.Compare(DirectCast(x, ListViewItem).SubItems(col).Text, _
                       DirectCast(y, ListViewItem).SubItems(col).Text)
            End If

        End Function
    End Class


    Private Sub lvAuswahl_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lvAuswahl.ColumnClick
        Static aktCol As Object() = New Object() {-1, True}

        If e.Column <> aktCol(0) Then
            aktCol(0) = e.Column
            aktCol(1) = False
        Else
            aktCol(1) = Not aktCol(1)
        End If
        lvAuswahl.ListViewItemSorter = New ListViewItemComparer(CInt(aktCol(0)), CBool(aktCol(1)))


    End Sub

    Private Sub lvAuswahl_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lvAuswahl.MouseMove
        Dim lvit As ListViewItem = lvAuswahl.GetItemAt(e.X, e.Y)
        Dim aktfi As FileInfo
        If lvit IsNot Nothing Then
            aktfi = DirectCast(lvit.Tag, FileInfo)
            ToolTip.SetToolTip(lvAuswahl, _
            String.Format(My.Resources.Strings.strSongInfoAndPlay, _
            vbCrLf, _
            aktfi.Directory, _
            Format(aktfi.Length / 1000000, "0.000 MB"), _
            aktfi.CreationTime))
        Else
            ToolTip.SetToolTip(lvAuswahl, _
                "")
        End If

    End Sub

    Private Sub lvAuswahl_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lvAuswahl.DragDrop
        Try
            Dim Files As String()
            Dim aktfi As FileInfo

            e.Effect = DragDropEffects.None

            If System.Array.IndexOf(e.Data.GetFormats, "FileDrop") >= 0 Then
                Files = e.Data.GetData("FileDrop", True)
                For Each File As String In Files
                    aktfi = New FileInfo(File)
                    If (aktfi.Attributes And FileAttributes.Directory) = FileAttributes.Directory Then
                        If (New DirectoryInfo(aktfi.FullName).GetFiles("*.mp3").Length > 0) Then

                            For Each fi As FileInfo In New DirectoryInfo(aktfi.FullName).GetFiles("*.mp3")
                                AuswahlAdd(fi)
                            Next
                        End If
                    Else
                        If aktfi.Extension.ToLower.EndsWith("mp3") Then
                            AuswahlAdd(aktfi)
                        End If
                    End If

                Next
            End If

        Catch ex As Exception

        End Try

    End Sub

    Private Sub lvAuswahl_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lvAuswahl.DragEnter
        Try
            Dim Files As String()
            Dim aktfi As FileInfo

            e.Effect = DragDropEffects.None

            If System.Array.IndexOf(e.Data.GetFormats, "FileDrop") >= 0 Then
                Files = e.Data.GetData("FileDrop", True)
                For Each File As String In Files
                    aktfi = New FileInfo(File)
                    If (aktfi.Attributes And FileAttributes.Directory) = FileAttributes.Directory Then
                        If (New DirectoryInfo(aktfi.FullName).GetFiles("*.mp3").Length > 0) Then
                            e.Effect = DragDropEffects.Link
                            Exit Sub
                        End If
                    Else
                        If aktfi.Extension.ToLower.EndsWith("mp3") Then
                            e.Effect = DragDropEffects.Link
                            Exit Sub
                        End If
                    End If


                Next

            End If
        Catch ex As Exception

        End Try

    End Sub


    Private Sub lvAuswahl_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lvAuswahl.KeyUp
        If e.KeyCode = Keys.Delete Then
            Dim lvit As ListViewItem
            For Each lvit In lvAuswahl.SelectedItems
                lvAuswahl.Items.Remove(lvit)
            Next
        End If

    End Sub

#End Region

    Private Sub lvAuswahl_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lvAuswahl.MouseClick
        Try
            Try
                If Not chkLockTag.Checked Then
                    aktFileInfo = DirectCast(lvAuswahl.GetItemAt(e.X, e.Y).Tag, FileInfo)
                    chkLockTag.Text = My.Resources.Strings.strLockTag
                    lblAktFile.Text = String.Format(My.Resources.Strings.strSFTagAnzeige, IO.Path.GetFileNameWithoutExtension(aktFileInfo.FullName))
                    TagTab = New ID3V2Tag.tblFramesDataTable

                    Dim uf As clsBasisV2Frame
                    TagTab.Columns.Add("Frame", GetType(clsBasisV2Frame))
                    Dim mp3 As New MP3Main

                    If mp3.ReadSF(aktFileInfo.FullName) Then
                        If Not mp3.HasID3V2Tag And mp3.HasID3V1Tag Then mp3.V1ToV2()
                        For Each uf In mp3.Frames
                            TagTab.AddtblFramesRow(uf.ID, _
                            MP3Globals.GetFrameDescription(uf), _
                            uf.Value, uf.Description, 0, Guid.NewGuid, _
                            MP3Globals.GetFrameV2TagField(uf), uf.IsStringValue)("Frame") = uf
                        Next
                    End If
                    TagTab.AcceptChanges()
                    dgvTagFrames.DataSource = TagTab
                End If
            Catch ex As Exception
                aktFileInfo = Nothing
            End Try
        Catch ex As Exception
            aktFileInfo = Nothing
        End Try
    End Sub

    Private Sub tsbBasketSelAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbBasketSelAll.Click
        Dim aktlvit As ListViewItem
        For Each aktlvit In lvAuswahl.Items
            aktlvit.Selected = True
        Next

    End Sub

    Private Sub tsbBasketUnSelAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbBasketUnSelAll.Click
        Dim aktlvit As ListViewItem
        For Each aktlvit In lvAuswahl.Items
            aktlvit.Selected = False
        Next

    End Sub

    Private Sub InitHelp()
        HelpProvider.HelpNamespace = Nothing
        If File.Exists(Path.Combine(My.Application.Info.DirectoryPath, "Manuals\AllFramesTagger_eng.chm")) Then
            HelpProvider.HelpNamespace = Path.Combine(My.Application.Info.DirectoryPath, "Manuals\AllFramesTagger_eng.chm")
        Else
            HelpProvider.HelpNamespace = "http://www.tagger-downloads.example/download/AllFramesTagger_eng.chm"
        End If

        If Threading.Thread.CurrentThread.CurrentUICulture.ThreeLetterISOLanguageName = "deu" Then
            If File.Exists(Path.Combine(My.Application.Info.DirectoryPath, "Manuals\AllFramesTagger.chm")) Then
                HelpProvider.HelpNamespace = Path.Combine(My.Application.Info.DirectoryPath, "Manuals\AllFramesTagger.chm")
            Else
                HelpProvider.HelpNamespace = "http://www.tagger-downloads.example/download/AllFramesTagger.chm"
            End If
        End If

    End Sub

    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        UcExplorer.DateiFilter = "*.mp3"
        dgvTagFrames.AutoGenerateColumns = False
        lblAktFile.Text = "no TAG"
        AxShockwaveFlash1.Movie = Path.Combine(My.Application.Info.DirectoryPath, "MMBanner_allframes.swf")
        AxShockwaveFlash1.SetVariable("PrivaVioURL", My.Settings.PrivaVioURL)
        lvAuswahl.FullRowSelect = True
        InitHelp()
        Dim tlw As New System.Threading.Thread(AddressOf TagThread)
        tlw.IsBackground = True
        tlw.Start()

        DatumZeitTimer.Interval = 200
        DatumZeitTimer.Start()
    End Sub

    Private Sub UcExplorer_DateiAuswahlGeändert(ByVal sender As System.Windows.Forms.TreeView, ByVal Dateien() As System.IO.FileInfo) Handles UcExplorer.DateiAuswahlGeändert
        LBDateien.DataSource = Dateien
    End Sub

    Private Sub AuswahlAdd(ByVal fi As FileInfo)
        Dim key As String = fi.FullName
        If Not lvAuswahl.Items.ContainsKey(key) Then


            Dim aktlvit As ListViewItem = lvAuswahl.Items.Add(key, IO.Path.GetFileNameWithoutExtension(key), 0)
            aktlvit.Tag = fi
        End If

    End Sub

    ''' <summary>
    ''' Füge die Selektierten Liedzeile der
    ''' Liste auswahlen zur Bearbeitung hinzu
    ''' </summary>
    Private Sub tsbZurAuswahl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbZurAuswahl.Click
        Dim aktI As Integer
        For aktI = 0 To LBDateien.SelectedItems.Count - 1
            AuswahlAdd(DirectCast(LBDateien.SelectedItems(aktI), FileInfo))
        Next
    End Sub

    Private Sub lvAuswahl_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvAuswahl.Click

    End Sub

    Private Sub lvAuswahl_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvAuswahl.DoubleClick
        Dim aktProcess As Process
        Dim lvit As ListViewItem
        Try
            lvit = lvAuswahl.GetItemAt(lvAuswahl.PointToClient(Control.MousePosition).X, lvAuswahl.PointToClient(Control.MousePosition).Y)
            If lvit IsNot Nothing Then
                aktProcess = New Process
                aktProcess.StartInfo.FileName = CType(lvit.Tag, FileInfo).FullName
                ' Under Mono shell execute does not reach the desktop's opener, so xdg-open gets the file.
                If Type.GetType("Mono.Runtime") IsNot Nothing Then
                    aktProcess.StartInfo.Arguments = """" & aktProcess.StartInfo.FileName & """"
                    aktProcess.StartInfo.FileName = "xdg-open"
                End If
                aktProcess.StartInfo.WindowStyle = ProcessWindowStyle.Minimized
                aktProcess.Start()

            End If
        Catch ex As Exception

        End Try

    End Sub

    Private Sub RefreshSubitems(ByVal lvit As ListViewItem, ByVal TagInfos() As String)
        Try
            While (lvit.SubItems.Count > 1)
                lvit.UseItemStyleForSubItems = True
                lvit.SubItems.RemoveAt(lvit.SubItems.Count - 1)
            End While
            For i As Integer = 0 To TagInfos.Length - 1

                lvit.SubItems.Add(TagInfos(i))

            Next
        Catch ex As Exception

        End Try

    End Sub

    Private Function GibLvitAtIndex(ByVal idx As Integer) As ListViewItem
        Dim lvit As ListViewItem = Nothing
        Try
            lvit = lvAuswahl.Items(idx)
        Catch ex As Exception

        End Try
        Return lvit
    End Function

    Private Sub TagThread()
        Do
            Try
                Dim lvit As ListViewItem
                If lvAuswahl.Items.Count > 0 Then

                    For i As Integer = 0 To lvAuswahl.Items.Count - 1
                        Try
                            lvit = CType(Invoke(New GibLvitAtIndexDelegate(AddressOf GibLvitAtIndex), i), ListViewItem)
                            If lvit IsNot Nothing Then
                                mp3 = New MP3Main
                                If mp3.ReadSF(DirectCast(lvit.Tag, FileInfo).FullName) Then
                                    If mp3.HasID3V1Tag Or mp3.HasID3V2Tag Then
                                        If Not mp3.HasID3V2Tag And mp3.HasID3V1Tag Then mp3.V1ToV2()
                                        Dim lvsubit(4) As String
                                        lvsubit(0) = mp3.GetFrameValue(MP3Globals.V2TagFields.SongName, "no entry", "|<>|")
                                        lvsubit(1) = mp3.GetFrameValue(MP3Globals.V2TagFields.LeadArtist, "no entry", "|<>|")
                                        lvsubit(2) = mp3.GetFrameValue(MP3Globals.V2TagFields.Album, "no entry", "|<>|")
                                        lvsubit(3) = mp3.GetFrameValue(MP3Globals.V2TagFields.YearTagReleased, "no entry", "|<>|")
                                        lvsubit(4) = mp3.GetFrameValue(MP3Globals.V2TagFields.GenreCode, "no entry", "|<>|")
                                        Invoke(New RefreshSubitemsDelegate(AddressOf RefreshSubitems), lvit, lvsubit)
                                    Else
                                        Invoke(New RefreshSubitemsDelegate(AddressOf RefreshSubitems), lvit, New String() {"NO TAG!"})
                                    End If
                                End If
                                mp3 = Nothing
                            End If
                        Catch ex As Exception

                        Finally
                            Thread.Sleep(100)
                        End Try
                    Next
                End If
            Catch ex As Exception

            Finally
                Thread.Sleep(5000)
            End Try


        Loop

    End Sub

    Private Sub dgvTagFrames_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvTagFrames.CellClick
        Dim tfr As ID3V2Tag.tblFramesRow

        Try
            If e.ColumnIndex >= 0 AndAlso dgvTagFrames.Columns(e.ColumnIndex).Name = STR_AktionBild Then
                tfr = TagTab.FindByPK(CType(dgvTagFrames.Rows(e.RowIndex).Cells("PK").Value, Guid))
                If Not tfr Is Nothing Then
                    tfr.Aktion += 1
                    If tfr.Aktion > FrameStatus.Löschen Then tfr.Aktion = FrameStatus.Halten

                End If
            End If
            dgvTagFrames.DataSource = TagTab
        Catch ex As Exception
        End Try

    End Sub

    Private Sub dgvTagFrames_CellFormatting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles dgvTagFrames.CellFormatting
        Dim tfr As ID3V2Tag.tblFramesRow
        Try
            If e.ColumnIndex >= 0 Then
                tfr = TagTab.FindByPK(CType(dgvTagFrames.Rows(e.RowIndex).Cells("PK").Value, Guid))
                If Not tfr Is Nothing Then
                    Dim whatDid As String = dgvTagFrames.Columns(e.ColumnIndex).Name
                    If whatDid = STR_AktionBild Then
                        e.Value = StatusImages(tfr.Aktion)
                        Select Case tfr.Aktion
                            Case FrameStatus.Halten : dgvTagFrames.Rows(e.RowIndex).DefaultCellStyle.BackColor = Color.White
                            Case FrameStatus.Schreiben : dgvTagFrames.Rows(e.RowIndex).DefaultCellStyle.BackColor = Color.Orange
                            Case FrameStatus.Löschen : dgvTagFrames.Rows(e.RowIndex).DefaultCellStyle.BackColor = Color.Red
                        End Select
                    ElseIf whatDid = dgvTagFrames.Columns(STR_Wert).Name Then
                        If tfr.FrameID.StartsWith("T") Or tfr.FrameID.StartsWith("W") Or tfr.FrameID.Equals("COMM") Then
                            dgvTagFrames.Rows(e.RowIndex).Cells(e.ColumnIndex).ReadOnly = False
                            dgvTagFrames.Rows(e.RowIndex).Cells(e.ColumnIndex).Style.ForeColor = Color.Black
                        Else
                            dgvTagFrames.Rows(e.RowIndex).Cells(e.ColumnIndex).ReadOnly = True
                            dgvTagFrames.Rows(e.RowIndex).Cells(e.ColumnIndex).Style.ForeColor = Color.Gray
                        End If
                    ElseIf whatDid = dgvTagFrames.Columns("Beschreibung").Name Then
                        Select Case tfr.FrameID
                            Case "TXXX", "WXXX", "COMM", "TXX", "WXX", "COM"
                                dgvTagFrames.Rows(e.RowIndex).Cells(e.ColumnIndex).ReadOnly = False
                                dgvTagFrames.Rows(e.RowIndex).Cells(e.ColumnIndex).Style.ForeColor = Color.Black
                            Case Else
                                dgvTagFrames.Rows(e.RowIndex).Cells(e.ColumnIndex).ReadOnly = True
                                dgvTagFrames.Rows(e.RowIndex).Cells(e.ColumnIndex).Style.ForeColor = Color.Gray
                        End Select
                    End If
                End If
            End If
        Catch ex As Exception

        End Try

    End Sub

    Private Sub scTagDetails_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles scTagDetails.Resize

        Try
            AxShockwaveFlash1.Location = New System.Drawing.Point(CInt((scTagDetails.Panel1.Width - AxShockwaveFlash1.Width) / 2), 0)
            AxShockwaveFlash1.Rewind()
            AxShockwaveFlash1.Play()
        Catch ex As Exception

        End Try


    End Sub

    Private Sub tsbTagFesthalten_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbTagFesthalten.CheckedChanged
        If Not TagTab Is Nothing Then
            lblAktFile.Text = lblAktFile.Text.Replace(" [locked]", "")
            If tsbTagFesthalten.Checked Then lblAktFile.Text &= " [locked]"
        Else
            tsbTagFesthalten.Checked = False
        End If
    End Sub

    Private Sub tsbAllFrames_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbAllFramesHold.Click, tsbAllFramesDelete.Click, tsbAllFramesWrite.Click
        Select Case True
            Case sender Is tsbAllFramesHold
                tsbAllFrames_ClickAktion(FrameStatus.Halten)
            Case sender Is tsbAllFramesWrite
                tsbAllFrames_ClickAktion(FrameStatus.Schreiben)
            Case sender Is tsbAllFramesDelete
                tsbAllFrames_ClickAktion(FrameStatus.Löschen)

        End Select
    End Sub

    Private Sub tsbAllFrames_ClickAktion(ByVal AktionWert As Integer)
        Dim aktTagFrame As ID3V2Tag.tblFramesRow
        If TagTab IsNot Nothing Then


            If dgvTagFrames.SelectedRows.Count = 0 Then
                For Each aktTagFrame In TagTab
                    If aktTagFrame.RowState <> DataRowState.Deleted Then
                        aktTagFrame.Aktion = AktionWert
                    End If
                Next
            Else
                Dim aktDgvRow As DataGridViewRow
                For Each aktDgvRow In dgvTagFrames.SelectedRows
                    aktTagFrame = TagTab.FindByPK(CType(aktDgvRow.Cells("PK").Value, Guid))
                    If Not aktTagFrame Is Nothing Then
                        If aktTagFrame.RowState <> DataRowState.Deleted Then
                            aktTagFrame.Aktion = AktionWert
                        End If
                    End If

                Next

            End If

            dgvTagFrames.DataSource = Nothing
            dgvTagFrames.DataSource = TagTab
        End If

    End Sub

    Private Sub DatumZeitTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles DatumZeitTimer.Tick
        tsslDatumZeit.Text = String.Format("{0} {1}", Now.ToShortDateString, Now.ToShortTimeString)
        Try
            tsslInfo.Text = String.Format(My.Resources.Strings.strInfo, lvAuswahl.Items.Count, lvAuswahl.SelectedItems.Count)
            If TagTab IsNot Nothing Then
                With tsslInfo
                    .Text &= String.Format(My.Resources.Strings.strInfoTag, _
                                           TagTab.Select("Aktion=" & FrameStatus.Schreiben, "", DataViewRowState.CurrentRows).Length, _
                                           TagTab.Select("Aktion=" & FrameStatus.Löschen).Length, _
                                           "", DataViewRowState.CurrentRows)
                End With


            End If

            tsbZurAuswahl.Enabled = LBDateien.SelectedIndices.Count > 0
            tsbAllInBasket.Enabled = LBDateien.Items.Count > 0
            tsbSelectAllEntries.Enabled = LBDateien.Items.Count > 0
            tsbUnselectAllEntries.Enabled = LBDateien.Items.Count > 0
            tsbDeleteTagInSelected.Enabled = lvAuswahl.SelectedIndices.Count > 0
            tsbAuswahlLöschen.Enabled = lvAuswahl.Items.Count > 0


            tsbTagFesthalten.Enabled = TagTab IsNot Nothing

            chkLockTag.Visible = TagTab IsNot Nothing

            tsbWriteTagToActiveFile.Enabled = Not TagTab Is Nothing AndAlso Not aktFileInfo Is Nothing AndAlso (TagTab.Select("Aktion<>0", "", DataViewRowState.CurrentRows).Length > 0)
            tsbWriteTagToAllSelectedFiles.Enabled = Not TagTab Is Nothing AndAlso lvAuswahl.SelectedIndices.Count > 0 AndAlso (TagTab.Select("Aktion<>0", "", DataViewRowState.CurrentRows).Length > 0)
            tsbAllFramesHold.Enabled = Not TagTab Is Nothing AndAlso TagTab.Select("", "", DataViewRowState.CurrentRows).Length > 0
            tsbAllFramesDelete.Enabled = tsbAllFramesHold.Enabled
            tsbAllFramesWrite.Enabled = tsbAllFramesHold.Enabled
            tsbRejectTagChanges.Enabled = Not TagTab Is Nothing AndAlso Not TagTab.GetChanges Is Nothing

            tsbAddFrame.Enabled = True
            tsbDeleteFrame.Enabled = Not TagTab Is Nothing AndAlso dgvTagFrames.SelectedRows.Count > 0
            Try
                If clsLiz.Instance.IstVollversion Then
                    Me.Text = String.Format("{0} [{1}]", My.Application.Info.Title, My.Resources.Strings.strFV)
                Else
                    Me.Text = String.Format("{0} [{1}]", My.Application.Info.Title, My.Resources.Strings.strFrV)
                End If
            Catch ex As Exception

            End Try

        Catch ex As Exception
        End Try

    End Sub

    Private Sub WriteTagToFile(ByVal MP3File As String)
        Try


            Dim aktmp3 As New MP3Main
            If aktmp3.ReadSF(MP3File) Then
                For Each aktDR As ID3V2Tag.tblFramesRow In TagTab.Select("", "", DataViewRowState.CurrentRows)
                    Try
                        If aktDR.Aktion = FrameStatus.Löschen Then
                            If aktDR.IsString Then
                                aktmp3.RemoveFrame(CType(aktDR.iFrameID, MP3Globals.V2TagFields), aktDR.FrameBeschreibung & "", True, Nothing)
                            Else
                                aktmp3.RemoveFrame(CType(aktDR.iFrameID, MP3Globals.V2TagFields), aktDR.FrameBeschreibung & "", False, System.Convert.FromBase64String(aktDR.FrameWert & ""))

                            End If

                        End If
                        If aktDR.Aktion = FrameStatus.Schreiben Then
                            If aktDR.IsString Then
                                aktmp3.AddOrUpdateFrame(CType(aktDR.iFrameID, MP3Globals.V2TagFields), aktDR.FrameWert & "", aktDR.FrameBeschreibung & "", "xxx")
                            Else
                                aktmp3.AddOrUpdateFrame(CType(aktDR.iFrameID, MP3Globals.V2TagFields), System.Convert.FromBase64String(aktDR.FrameWert & ""), aktDR.FrameBeschreibung & "", "xxx")
                            End If

                        End If

                    Catch ex As Exception

                    End Try

                Next
                aktmp3.V2ToV1()
                ' A failed write is passed on, so the caller does not count the file as tagged.
                If Not aktmp3.WriteSF() Then Throw New IOException(MP3File)
            Else
                Throw New IOException(MP3File)
            End If

        Catch ex As Exception
            Throw

        Finally
            Application.DoEvents()
        End Try
    End Sub

    Private Sub tsbWriteTagToActiveFile_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbWriteTagToActiveFile.Click
        Try
            If Not aktFileInfo Is Nothing AndAlso Not TagTab Is Nothing Then
                If dgvTagFrames.IsCurrentCellDirty Then dgvTagFrames.CommitEdit(DataGridViewDataErrorContexts.Commit)
                WriteTagToFile(aktFileInfo.FullName)
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub

    Private Sub tsbRejectTagChanges_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbRejectTagChanges.Click
        If Not TagTab Is Nothing Then
            TagTab.RejectChanges()
            dgvTagFrames.DataSource = Nothing
            dgvTagFrames.DataSource = TagTab
        End If
    End Sub

    Private Sub tsbAddFrame_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbAddFrame.Click
        Dim fraFrame As New frmFrame(Me)
        fraFrame.Owner = Me
        fraFrame.StartPosition = FormStartPosition.CenterParent
        If fraFrame.ShowDialog = Windows.Forms.DialogResult.OK Then
            dgvTagFrames.DataSource = Nothing
            dgvTagFrames.DataSource = TagTab

        End If

    End Sub

    Private Sub HoleRegDaten()
        Dim RegForm As New frmRegName
        If RegForm.ShowDialog = Windows.Forms.DialogResult.OK Then
            If RegForm.TBEmail.Text.Length > 0 AndAlso RegForm.TBRegName.Text.Length > 0 Then
                If clsLiz.Instance.GibtEsUserDaten(RegForm.TBEmail.Text, RegForm.TBRegName.Text) Then
                    clsLiz.Instance.SchreibeReg(RegForm.TBEmail.Text, RegForm.TBRegName.Text)
                    MsgBox(My.Resources.Strings.srtRegCompl, MsgBoxStyle.Information)
                Else
                    MsgBox(My.Resources.Strings.strRegWrong, MsgBoxStyle.Exclamation)
                End If
            Else
                MsgBox(My.Resources.Strings.strRegLeereFelder, MsgBoxStyle.Exclamation)

            End If
        End If

    End Sub

    Private Sub SchreibeAlleFrames()
        Try
            If dgvTagFrames.IsCurrentCellDirty Then dgvTagFrames.CommitEdit(DataGridViewDataErrorContexts.Commit)
            tsProgressBar.Maximum = lvAuswahl.SelectedItems.Count
            tsProgressBar.Value = 0
            tsProgressBar.Visible = True
            tsslButStop.Visible = True
            lvAuswahl.Enabled = False
            TagAbbruch = False
            dgvTagFrames.Enabled = False
            For Each aktlvit As ListViewItem In lvAuswahl.SelectedItems
                Try
                    If Not clsLiz.Instance.IstVollversion Then
                        MsgBox(My.Resources.Strings.strCheat, MsgBoxStyle.Critical)
                        Exit Sub
                    End If
                    If TagAbbruch Then Exit Sub
                    WriteTagToFile(DirectCast(aktlvit.Tag, FileInfo).FullName)
                    tsProgressBar.Value += 1
                Catch ex As Exception

                End Try
            Next
        Catch ex As Exception

        Finally
            tsProgressBar.Visible = False
            tsslButStop.Visible = False
            lvAuswahl.Enabled = True
            dgvTagFrames.Enabled = True
            MsgBox(String.Format(My.Resources.Strings.strTagResult, tsProgressBar.Value), MsgBoxStyle.Exclamation, IIf(TagAbbruch, My.Resources.Strings.strTagStopped, My.Resources.Strings.strTagComplete))
        End Try
    End Sub

    Private Sub tsbWriteTagToAllSelectedFiles_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbWriteTagToAllSelectedFiles.Click
        If Not TagTab Is Nothing Then
            If lvAuswahl.SelectedIndices.Count = 0 Then
                MsgBox(My.Resources.Strings.strSelectSFForTagging, MsgBoxStyle.Exclamation)
                Exit Sub
            End If
            If MsgBox(String.Format(My.Resources.Strings.strMultTag, lvAuswahl.SelectedItems.Count), MsgBoxStyle.DefaultButton2 Or MsgBoxStyle.Question Or MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then

                Try

                    If clsLiz.Instance.IstVollversion Then
                        SchreibeAlleFrames()
                    Else
                        If clsLiz.Instance.HatGültigeDaten Then
                            HoleRegDaten()
                        Else
                            Dim RegHinweis As New frmRegHinweis
                            RegHinweis.ShowDialog()
                        End If
                    End If


                Catch ex As Exception

                Finally

                End Try
            End If


        End If

    End Sub

    Private Sub tsbAuswahlLöschen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbAuswahlLöschen.Click
        If lvAuswahl.Items.Count > 0 Then
            If MsgBox(My.Resources.Strings.strEmptyBasket, MsgBoxStyle.DefaultButton2 Or MsgBoxStyle.Question Or MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                lvAuswahl.Items.Clear()

            End If
        End If
    End Sub

    Private Sub LBDateien_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles LBDateien.DragDrop
        Try
            Dim aktDateiinfo As FileInfo

            e.Effect = DragDropEffects.None

            If System.Array.IndexOf(e.Data.GetFormats(), "FileNameW") >= 0 Then
                Dim File As Object = e.Data.GetData("FileNameW", True)
                aktDateiinfo = New FileInfo(File(0))

                If (aktDateiinfo.Attributes And FileAttributes.Directory) = FileAttributes.Directory Then
                    If (New DirectoryInfo(aktDateiinfo.FullName).GetFiles("*.mp3").Length > 0) Then
                        LBDateien.DataSource = New DirectoryInfo(aktDateiinfo.FullName).GetFiles("*.mp3")
                    End If

                End If

            End If

        Catch ex As Exception

        End Try

    End Sub

    Private Sub LBDateien_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles LBDateien.DragEnter
        Try
            Dim aktDateiinfo As FileInfo

            e.Effect = DragDropEffects.None
            If System.Array.IndexOf(e.Data.GetFormats(), "FileNameW") >= 0 Then
                Dim File As Object = e.Data.GetData("FileNameW", True)
                aktDateiinfo = New FileInfo(File(0))

                If (aktDateiinfo.Attributes And FileAttributes.Directory) = FileAttributes.Directory Then
                    If (New DirectoryInfo(aktDateiinfo.FullName).GetFiles("*.mp3").Length > 0) Then
                        e.Effect = DragDropEffects.Link
                    End If
                End If
            End If

        Catch ex As Exception

        End Try

    End Sub

    Private Sub tsbAllInBasket_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbAllInBasket.Click
        Dim fi As FileInfo
        For Each fi In LBDateien.Items
            AuswahlAdd(fi)
        Next
    End Sub

    Private Sub tsbDeleteFrame_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbDeleteFrame.Click
        If TagTab IsNot Nothing AndAlso dgvTagFrames.SelectedRows.Count > 0 Then
            Dim aktDgvRow As DataGridViewRow
            Dim aktTagFrame As ID3V2Tag.tblFramesRow
            For Each aktDgvRow In dgvTagFrames.SelectedRows
                aktTagFrame = TagTab.FindByPK(CType(aktDgvRow.Cells("PK").Value, Guid))
                If Not aktTagFrame Is Nothing Then
                    aktTagFrame.Delete()
                End If

            Next
        End If
    End Sub

    Private Sub tsbDeleteTagInSelected_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbDeleteTagInSelected.Click
        If lvAuswahl.SelectedIndices.Count > 0 Then
            If MsgBox("Remove TAGs from all selected files?", MsgBoxStyle.DefaultButton2 Or MsgBoxStyle.Question Or MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                For Each aktlvit As ListViewItem In lvAuswahl.SelectedItems
                    Try
                        Dim aktMP3 As New MP3Main
                        If aktMP3.ReadSF(DirectCast(aktlvit.Tag, FileInfo).FullName) Then
                            aktMP3.WriteSF(MP3Main.TagWriteMode.None)
                        End If
                    Catch ex As Exception

                    End Try
                Next
            End If
        End If

    End Sub

    Private Sub tsbSelectAllEntries_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbSelectAllEntries.Click, tsbUnselectAllEntries.Click
        Dim Selected As Boolean = (sender Is tsbSelectAllEntries)
        For aktIndex As Integer = 0 To LBDateien.Items.Count - 1
            LBDateien.SetSelected(aktIndex, Selected)
        Next
    End Sub

    Private Sub dgvTagFrames_CellToolTipTextNeeded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellToolTipTextNeededEventArgs) Handles dgvTagFrames.CellToolTipTextNeeded
        Try
            If e.ColumnIndex >= 0 Then
                Dim tfr2 As ID3V2Tag.tblFramesRow = TagTab.FindByPK(CType(dgvTagFrames.Rows(e.RowIndex).Cells("PK").Value, Guid))
                Dim aktFrame As clsBasisV2Frame = Nothing
                If Not tfr2 Is Nothing Then
                    Select Case dgvTagFrames.Columns(e.ColumnIndex).Name
                        Case STR_AktionBild
                            Select Case tfr2.Aktion
                                Case FrameStatus.Halten : e.ToolTipText = My.Resources.Strings.strKeepFrame
                                Case FrameStatus.Schreiben : e.ToolTipText = My.Resources.Strings.strUpdateFrame
                                Case FrameStatus.Löschen : e.ToolTipText = My.Resources.Strings.strDeleteFrame
                            End Select
                        Case STR_Wert
                            If Not IsDBNull(tfr2("Frame")) Then aktFrame = DirectCast(tfr2("Frame"), clsBasisV2Frame)
                            If Not aktFrame Is Nothing AndAlso Not aktFrame.IsStringValue Then
                                Try
                                    Dim neuerTtext As String = ""
                                    If aktFrame.TextEncoding = 1 Then
                                        neuerTtext = System.Text.Encoding.Unicode.GetString(System.Convert.FromBase64String(aktFrame.Value))
                                    Else
                                        neuerTtext = System.Text.Encoding.Default.GetString(System.Convert.FromBase64String(aktFrame.Value))
                                    End If
                                    e.ToolTipText = neuerTtext
                                Catch ex As Exception

                                End Try
                            End If
                        Case Else

                    End Select
                End If
            End If

        Catch ex As Exception

        End Try


    End Sub

    Private Sub tsslButStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsslButStop.Click
        TagAbbruch = True
    End Sub

    Private Sub chkLockTag_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkLockTag.CheckedChanged
        If TagTab Is Nothing Then
            chkLockTag.Visible = False
        Else
            chkLockTag.Text = IIf(chkLockTag.Checked, My.Resources.Strings.strULockTag, My.Resources.Strings.strLockTag)
        End If
    End Sub

    Private Sub frmMain_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        If Not Mylicense Is Nothing Then
            Mylicense.Dispose()
            Mylicense = Nothing
        End If
    End Sub

    Private Sub frmMain_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        If e.KeyData = Keys.F1 AndAlso HelpProvider.HelpNamespace Is Nothing Then
            MsgBox(My.Resources.Strings.strNoHelp, MsgBoxStyle.Exclamation)
        End If

    End Sub

    Dim screenOffset As System.Drawing.Point
    Dim dragBoxFromMouseDown As Rectangle
    Dim indexOfItemUnderMouseToDrag As Integer

    Protected Sub LBDateien_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' Remembers the item under the mouse and a drag box around the point; MouseMove starts the
        ' drag once the mouse leaves the box, MouseUp clears it.
        indexOfItemUnderMouseToDrag = LBDateien.IndexFromPoint(e.X, e.Y)
        If indexOfItemUnderMouseToDrag <> ListBox.NoMatches Then
            Dim dragSize As Size = SystemInformation.DragSize
            dragBoxFromMouseDown = New Rectangle(New Point(e.X - dragSize.Width \ 2, e.Y - dragSize.Height \ 2), dragSize)
        Else
            dragBoxFromMouseDown = Rectangle.Empty
        End If
    End Sub

    Protected Sub LBDateien_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LBDateien.MouseMove

        If (e.Button And Windows.Forms.MouseButtons.Left) = MouseButtons.Left Then
            If dragBoxFromMouseDown <> Rectangle.Empty And Not dragBoxFromMouseDown.Contains(e.X, e.Y) Then

                ' Proceed with the drag and drop, passing in the list item.                   
                screenOffset = SystemInformation.WorkingArea.Location
                Dim aktlist As New List(Of String)
                Dim aktfi As FileInfo

                For Each aktfi In LBDateien.SelectedItems
                    aktlist.Add(aktfi.FullName)
                Next
                If aktlist.IndexOf(DirectCast(LBDateien.Items(indexOfItemUnderMouseToDrag), FileInfo).FullName) < 0 Then aktlist.Add(DirectCast(LBDateien.Items(indexOfItemUnderMouseToDrag), FileInfo).FullName)
                LBDateien.DoDragDrop(New DataObject("FileDrop", aktlist.ToArray), DragDropEffects.Move Or DragDropEffects.Link)
            End If
        ElseIf e.Button = MouseButtons.None Then
            Dim indexOfItemUnderMouse As Integer = LBDateien.IndexFromPoint(e.Location)
            If indexOfItemUnderMouse <> ListBox.NoMatches Then
                Dim aktFI As FileInfo = DirectCast(LBDateien.Items(indexOfItemUnderMouse), FileInfo)
                ToolTip.SetToolTip(LBDateien, String.Format("Folder: {1}{0}Size: {2}{0}Created: {3}", vbCrLf, aktFI.Directory, Format(aktFI.Length / 1000000, "0.000 MB"), aktFI.CreationTime))
            Else
                ToolTip.SetToolTip(LBDateien, "")
            End If
        End If
    End Sub

    Protected Sub LBDateien_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LBDateien.MouseUp

        dragBoxFromMouseDown = Rectangle.Empty


    End Sub
End Class
