Imports System.ComponentModel
Imports System.IO

Public Class StartTests

    <Fact>
    Public Sub RefusesToStartWithoutTheLicenceEntry()
        ' Building the form with New directly, rather than through Hauptfenster as every other
        ' test here does, has to end in a LicenseException.
        Assert.Throws(Of LicenseException)(Function() New frmMain)
    End Sub

    <Fact>
    Public Sub StatusBarTitleAndButtons()
        Using f As frmMain = Hauptfenster()
            Assert.Equal("AllFramesTagger [freeware]", f.Text)
            Assert.False(f.tsbAuswahlLöschen.Enabled)
            ' Once the basket is filled from Ordner and its first entry is selected, the status
            ' text has to count three files with one of them selected, and the buttons for the
            ' selection become enabled.
            InDenKorb(f, Ordner)
            f.lvAuswahl.Items(0).Selected = True
            Pumpe(300)
            Assert.Equal("Basket: 3 file(s), 1 selected", f.tsslInfo.Text)
            Assert.True(f.tsbAuswahlLöschen.Enabled)
            Assert.True(f.tsbDeleteTagInSelected.Enabled)
            Assert.False(f.tsbWriteTagToActiveFile.Enabled)
            ' The date-time panel only has to begin with a digit, so the check holds under any
            ' date format.
            Assert.Matches("^\d", f.tsslDatumZeit.Text)
        End Using
    End Sub

    <Fact>
    Public Sub HelpFallsBackToTheOnlineFileAndF1WithoutHelpSaysSo()
        Using f As frmMain = Hauptfenster()
            Assert.EndsWith("AllFramesTagger_eng.chm", f.HelpProvider.HelpNamespace)
            ' Clearing HelpNamespace makes F1 take the no-help path, and WarteBis waits until
            ' exactly one message is recorded before it is read.
            f.HelpProvider.HelpNamespace = Nothing
            Using d As New Dialoge(DialogResult.OK)
                Ereignis(f, "OnKeyUp", New KeyEventArgs(Keys.F1))
                WarteBis(Function() d.Meldungen.Count = 1)
                Assert.Equal("No help file found.", d.Meldungen(0))
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub FlashBannerGetsMovieAndUrlAndIsCentred()
        Using f As frmMain = Hauptfenster()
            Assert.Equal(Path.Combine(Path.GetDirectoryName(GetType(frmMain).Assembly.Location), "MMBanner_allframes.swf"), f.AxShockwaveFlash1.Movie)
            Assert.Equal("http://www.privavio.example/", f.AxShockwaveFlash1.GetVariable("PrivaVioURL"))
            f.Width = 1200
            Pumpe(200)
            ' The banner is centred when twice its left margin plus its width equals the panel
            ' width, give or take one pixel: for a panel of 900 and a width of 468, Left must be
            ' 216, and 432 + 468 - 900 = 0.
            Assert.InRange(f.AxShockwaveFlash1.Left * 2 + f.AxShockwaveFlash1.Width - f.scTagDetails.Panel1.Width, -1, 1)
        End Using
    End Sub

End Class
