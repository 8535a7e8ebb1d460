Imports System.IO
Imports System.Reflection
Imports PrivaVio.Tools.MP3.MP3Globals

Public Class TagTests

    ''' <summary>
    ''' Rows marked Deleted stay in a DataTable until the changes are accepted or rejected, and
    ''' reading their fields throws, so every query in these tests skips them.
    ''' </summary>
    Private Shared Function Zeilen(f As frmMain) As ID3V2Tag.tblFramesRow()
        Return f.TagTab.Cast(Of ID3V2Tag.tblFramesRow).Where(Function(r) r.RowState <> DataRowState.Deleted).ToArray
    End Function

    ''' <summary>
    ''' Single throws when the frame ID is missing or present twice, so each lookup also checks that
    ''' the ID appears only once.
    ''' </summary>
    Private Shared Function Zeile(f As frmMain, id As String) As ID3V2Tag.tblFramesRow
        Return Zeilen(f).Single(Function(r) r.FrameID = id)
    End Function

    ''' <summary>
    ''' Columns are found by name, so the tests do not depend on the order of the grid columns.
    ''' </summary>
    Private Shared Function Spalte(f As frmMain, name As String) As Integer
        Return f.dgvTagFrames.Columns(name).Index
    End Function

    ''' <summary>
    ''' The grid row is found through its ID cell, because Rows() and the event arguments need
    ''' positions in the grid rather than in TagTab.
    ''' </summary>
    Private Shared Function GridZeile(f As frmMain, id As String) As Integer
        Return f.dgvTagFrames.Rows.Cast(Of DataGridViewRow).Single(Function(r) CStr(r.Cells("ID").Value) = id).Index
    End Function

    ''' <summary>
    ''' Fills the basket from folder o and clicks entry datei, which defaults to the first, with a
    ''' Pumpe call after each step; the caller owns the returned form and disposes it with Using.
    ''' </summary>
    Private Shared Function Geladen(o As String, Optional datei As Integer = 0) As frmMain
        Dim f As frmMain = Hauptfenster()
        InDenKorb(f, o)
        Pumpe(100)
        Klick(f.lvAuswahl, f.lvAuswahl.Items(datei))
        Pumpe(100)
        Return f
    End Function

    <Fact>
    Public Sub AClickShowsTheFramesAndTheLockKeepsThem()
        Using f As frmMain = Geladen(Ordner)
            Assert.Equal("Tag of: a", f.lblAktFile.Text)
            ' The test checks the order of the frames as well as which frames are present.
            Assert.Equal({"TIT2", "TPE1", "TALB", "APIC"}, Zeilen(f).Select(Function(r) r.FrameID).ToArray)
            Assert.Equal("Title/songname/content description", Zeile(f, "TIT2").FrameInhalt)
            Assert.Equal(CInt(V2TagFields.SongName), Zeile(f, "TIT2").iFrameID)
            Assert.False(Zeile(f, "APIC").IsString)
            ' The grid has to show the same four rows that remain in TagTab.
            Assert.Equal(4, f.dgvTagFrames.Rows.Count)

            f.chkLockTag.Checked = True
            Assert.Equal("Unlock tag", f.chkLockTag.Text)
            ' While the lock is checked, clicking the second file must leave the first file's tag
            ' on display.
            Klick(f.lvAuswahl, f.lvAuswahl.Items(1))
            Assert.Equal("Tag of: a", f.lblAktFile.Text)
            f.chkLockTag.Checked = False
            ' After unlocking, the same click loads b.
            Klick(f.lvAuswahl, f.lvAuswahl.Items(1))
            ' a V1-only file shows its tag as V2 frames
            Assert.Equal("Tag of: b", f.lblAktFile.Text)
            Assert.Equal("Titel B", Zeile(f, "TIT2").FrameWert)
            Assert.Equal("Rock", Zeile(f, "TCON").FrameWert)
        End Using
    End Sub

    <Fact>
    Public Sub ActionsCycleAndChangesCanBeRejected()
        Using f As frmMain = Geladen(Ordner)
            Dim aktion As Integer = Spalte(f, "AktionBild")
            Dim tit2 As Integer = GridZeile(f, "TIT2")
            ' Each click on the action image moves Aktion one step, 0 to 1 to 2 and back to 0, so
            ' three clicks from 0 yield 1, 2 and 0.
            For Each erwartet As Integer In {1, 2, 0}
                Ereignis(f.dgvTagFrames, "OnCellClick", New DataGridViewCellEventArgs(aktion, tit2))
                Assert.Equal(erwartet, CInt(Zeile(f, "TIT2").Aktion))
            Next
            f.dgvTagFrames.Rows(tit2).Cells("Wert").Value = "Neu"
            ' EndEdit on the DataRow commits the value typed into the grid cell, so that FrameWert
            ' can be read back.
            Zeile(f, "TIT2").EndEdit()
            Assert.Equal("Neu", Zeile(f, "TIT2").FrameWert)

            ' With no grid selection, AllFramesWrite sets Aktion to 1 on every row.
            f.dgvTagFrames.ClearSelection()
            f.tsbAllFramesWrite.PerformClick()
            Assert.True(Zeilen(f).All(Function(r) r.Aktion = 1))
            ' With TPE1 selected, AllFramesDelete marks only that row with 2, and the others keep
            ' their 1.
            f.dgvTagFrames.Rows(GridZeile(f, "TPE1")).Selected = True
            f.tsbAllFramesDelete.PerformClick()
            Assert.Equal(2, CInt(Zeile(f, "TPE1").Aktion))
            Assert.Equal(1, CInt(Zeile(f, "TALB").Aktion))
            Pumpe(300)
            ' Three rows with 1 and TPE1 with 2 give the counts 3 and 1.
            Assert.EndsWith("Frames to write: 3, to delete: 1", f.tsslInfo.Text)
            Assert.True(f.tsbWriteTagToActiveFile.Enabled)

            f.dgvTagFrames.Rows(GridZeile(f, "TPE1")).Selected = True
            ' DeleteFrame removes the selected row from the table instead of marking it, which
            ' leaves three rows.
            f.tsbDeleteFrame.PerformClick()
            Assert.Equal(3, Zeilen(f).Length)
            ' Rejecting the changes brings back the removed row, the original title and Aktion 0
            ' on all four rows.
            f.tsbRejectTagChanges.PerformClick()
            Assert.Equal(4, Zeilen(f).Length)
            Assert.Equal("Titel A", Zeile(f, "TIT2").FrameWert)
            Assert.True(Zeilen(f).All(Function(r) r.Aktion = 0))
        End Using
    End Sub

    <Fact>
    Public Sub ValuesOfTextFramesOnlyAreEditableAndBinaryValuesShowAsTooltip()
        Using f As frmMain = Geladen(Ordner)
            Dim wert As Integer = Spalte(f, "Wert")
            Dim beschreibung As Integer = Spalte(f, "Beschreibung")
            Pumpe(200)
            ' Only text frames get an editable value cell, and the description cell stays
            ' read-only even on a text frame.
            Assert.False(f.dgvTagFrames.Rows(GridZeile(f, "TIT2")).Cells(wert).ReadOnly)
            Assert.True(f.dgvTagFrames.Rows(GridZeile(f, "APIC")).Cells(wert).ReadOnly)
            Assert.True(f.dgvTagFrames.Rows(GridZeile(f, "TIT2")).Cells(beschreibung).ReadOnly)

            ' The event arguments are made through a non-public constructor found by Activator
            ' from the three arguments given.
            Dim e = CType(Activator.CreateInstance(GetType(DataGridViewCellToolTipTextNeededEventArgs), BindingFlags.Instance Or BindingFlags.NonPublic,
                                                   Nothing, {"", GridZeile(f, "APIC"), wert}, Nothing), DataGridViewCellToolTipTextNeededEventArgs)
            Ereignis(f.dgvTagFrames, "OnCellToolTipTextNeeded", e)
            ' The binary value of APIC shows up as the tooltip, and the expected text begins with
            ' a NUL character.
            Assert.Equal(ChrW(0) & "Bild", e.ToolTipText)
        End Using
    End Sub

    <Fact>
    Public Sub AddsAFrameAndRefusesAnEmptyValue()
        Using f As frmMain = Geladen(Ordner)
            ' The first dialog picks Comments without any value, clicks Add, then cancels; the
            ' refusal is the only message, and the table keeps its four rows.
            Dim leer As New Dialoge(DialogResult.OK, Sub(dlg)
                                                          Dim fr = CType(dlg, frmFrame)
                                                          fr.cmbFrameTypes.SelectedIndex = fr.cmbFrameTypes.FindStringExact("Comments")
                                                          fr.ButAddFrame.PerformClick()
                                                          fr.ButCancel.PerformClick()
                                                      End Sub)
            f.tsbAddFrame.PerformClick()
            leer.Dispose()
            Assert.Equal({"Please enter a value for the frame."}, leer.Meldungen)
            Assert.Equal(4, Zeilen(f).Length)

            Dim typen As String() = Nothing
            Using d As New Dialoge(DialogResult.OK, Sub(dlg)
                                                        Dim fr = CType(dlg, frmFrame)
                                                        ' The combo texts are captured while the dialog is
                                                        ' open, so the checks after it closes can use them.
                                                        typen = fr.cmbFrameTypes.Items.Cast(Of Object).Select(Function(x) fr.cmbFrameTypes.GetItemText(x)).ToArray
                                                        fr.cmbFrameTypes.SelectedIndex = fr.cmbFrameTypes.FindStringExact("Comments")
                                                        ' Choosing Comments enables the description box.
                                                        Assert.True(fr.TBDescription.Enabled)
                                                        fr.TBDescription.Text = "Notiz"
                                                        fr.TBValue.Text = "Hallo"
                                                        fr.ButAddFrame.PerformClick()
                                                    End Sub)
                f.tsbAddFrame.PerformClick()
            End Using
            ' Sorting the captured list by the current culture must not change it, so the dialog
            ' already lists the types in that order.
            Assert.Equal(typen.OrderBy(Function(t) t, StringComparer.CurrentCulture).ToArray, typen)
            Assert.DoesNotContain("Attached picture", typen)
            Dim neu = Zeile(f, "COMM")
            Assert.Equal({"Hallo", "Notiz"}, {neu.FrameWert, neu.FrameBeschreibung})
            ' The added frame is marked with Aktion 1.
            Assert.Equal(1, CInt(neu.Aktion))

            ' an existing frame asks before it is updated
            Using d As New Dialoge(DialogResult.Yes, Sub(dlg)
                                                         Dim fr = CType(dlg, frmFrame)
                                                         fr.cmbFrameTypes.SelectedIndex = fr.cmbFrameTypes.FindStringExact("Title/songname/content description")
                                                         fr.TBValue.Text = "Anders"
                                                         fr.ButAddFrame.PerformClick()
                                                     End Sub)
                f.tsbAddFrame.PerformClick()
                Assert.Equal({"A frame of this type is in the tag already." & vbCr & "Update it with the new value?"}, d.Meldungen)
            End Using
            Assert.Equal("Anders", Zeile(f, "TIT2").FrameWert)
        End Using
    End Sub

    <Fact>
    Public Sub WritesTheTagToTheShownFile()
        Dim o As String = Ordner()
        Dim datei As String = Path.Combine(o, "a.mp3")
        Using f As frmMain = Geladen(o)
            ' TIT2 is changed and marked for writing, TPE1 and APIC are marked for deletion, and a
            ' TXXX row with Aktion 1 is added straight to the table.
            Zeile(f, "TIT2").FrameWert = "Neuer Titel"
            Zeile(f, "TIT2").Aktion = 1
            Zeile(f, "TPE1").Aktion = 2
            Zeile(f, "APIC").Aktion = 2
            f.TagTab.AddtblFramesRow("TXXX", "", "Wert", "Feld", 1, Guid.NewGuid, V2TagFields.TXXX_User_defined_text_information_frame, True)
            Pumpe(300)
            f.tsbWriteTagToActiveFile.PerformClick()
            ' a file that cannot be read any more is reported, not passed over
            File.Move(datei, datei & ".weg")
            Using d As New Dialoge(DialogResult.OK)
                f.tsbWriteTagToActiveFile.PerformClick()
                Assert.Equal({datei}, d.Meldungen)
            End Using
            ' The file is moved back so that it can be read after the form is closed.
            File.Move(datei & ".weg", datei)
        End Using
        Dim m As New MP3Main
        Assert.True(m.ReadSF(datei))
        ' TPE1 and APIC are gone, while TALB stays in the file even though its Aktion was 0.
        Assert.Equal({"TIT2", "TALB", "TXXX"}, m.Frames.Cast(Of clsBasisV2Frame).Select(Function(x) x.ID).ToArray)
        Assert.Equal("Neuer Titel", m.GetFrameValue(V2TagFields.SongName))
        Assert.Equal("Wert", m.Frames.FindeFrames("TXXX", "Feld")(0).Value)
        ' The written title has to show up in the V1 tag as well.
        Assert.Equal("Neuer Titel", m.V1Tag.Titel)
        ' Matching the hash of the sound data to Md5(Audio) shows that the audio bytes were left
        ' unchanged.
        Assert.Equal(Md5(Audio), m.GetSounddataHash)
    End Sub

    <Fact>
    Public Sub UnpaidWriteToAllSelectedShowsTheRegistrationHint()
        Dim o As String = Ordner()
        ' The bytes of b.mp3 are kept so the test can show at the end that the unpaid write
        ' changed nothing.
        Dim vorher() As Byte = File.ReadAllBytes(Path.Combine(o, "b.mp3"))
        Dim log As String = XdgOpenLog()
        Using f As frmMain = Geladen(o)
            Zeile(f, "TIT2").Aktion = 1
            Using d As New Dialoge(DialogResult.OK)
                ' With nothing selected in the basket, the only result is a request to select
                ' files.
                f.tsbWriteTagToAllSelectedFiles.PerformClick()
                Assert.Equal({"Please select the files in the basket that are to get the tag."}, d.Meldungen)
            End Using
            f.tsbBasketSelAll.PerformClick()
            ' After selecting all entries, Yes answers the question for 3 files, the registration
            ' hint form is opened, and its OK button is clicked.
            Using d As New Dialoge(DialogResult.Yes, Sub(dlg) CType(dlg, frmRegHinweis).OK_Button.PerformClick())
                f.tsbWriteTagToAllSelectedFiles.PerformClick()
                Assert.Equal({"Write the tag to 3 selected file(s)?"}, d.Meldungen)
                Assert.Equal({"frmRegHinweis"}, d.Formulare)
            End Using
            ' WarteBis waits for the file at the path XdgOpenLog returned, and its trimmed text
            ' has to equal the ShareItKeyPage setting.
            WarteBis(Function() File.Exists(log))
            Assert.Equal(Global.PrivaVio.Audio.MP3.My.MySettings.Default.ShareItKeyPage, File.ReadAllText(log).Trim)
            Pumpe(100)
            ' The main window stays open after the hint.
            Assert.Contains(f, Application.OpenForms.Cast(Of Form))
        End Using
        ' b.mp3 has to be byte for byte as it was before.
        Assert.Equal(vorher, File.ReadAllBytes(Path.Combine(o, "b.mp3")))
    End Sub

    <Fact>
    Public Sub RegistrationDialogChecksItsFields()
        Using f As frmMain = Hauptfenster()
            ' HoleRegDaten is a non-public instance method, so it is called through reflection.
            Dim hole As MethodInfo = GetType(frmMain).GetMethod("HoleRegDaten", BindingFlags.Instance Or BindingFlags.NonPublic)
            ' An empty name gives the fill-in message, and a non-empty one gives the
            ' incorrect-data message, exactly one message in each case.
            For Each name As String In {"", "Jemand"}
                Using d As New Dialoge(DialogResult.OK, Sub(dlg)
                                                            Dim r = CType(dlg, frmRegName)
                                                            r.TBRegName.Text = name
                                                            r.TBEmail.Text = "jemand@privavio.example"
                                                            r.OK_Button.PerformClick()
                                                        End Sub)
                    hole.Invoke(f, Nothing)
                    Assert.Equal(If(name = "", "Please fill in the e-mail address and the registration name.",
                                    "The registration data are not correct."), d.Meldungen.Single)
                End Using
            Next
        End Using
    End Sub

    <Fact>
    Public Sub RemovesTheTagsFromTheSelectedFiles()
        Dim o As String = Ordner()
        Using f As frmMain = Hauptfenster()
            InDenKorb(f, o)
            f.lvAuswahl.Items(0).Selected = True
            f.lvAuswahl.Items(1).Selected = True
            Using d As New Dialoge(DialogResult.No)
                ' Answering No leaves a.mp3 different from Audio, so its tag is still in the file.
                f.tsbDeleteTagInSelected.PerformClick()
            End Using
            Assert.NotEqual(Audio, File.ReadAllBytes(Path.Combine(o, "a.mp3")))
            Using d As New Dialoge(DialogResult.Yes)
                f.tsbDeleteTagInSelected.PerformClick()
                Assert.Equal({"Remove TAGs from all selected files?"}, d.Meldungen)
            End Using
        End Using
        ' After Yes, both selected files must hold exactly the Audio bytes.
        Assert.Equal(Audio, File.ReadAllBytes(Path.Combine(o, "a.mp3")))
        Assert.Equal(Audio, File.ReadAllBytes(Path.Combine(o, "b.mp3")))
    End Sub

End Class
