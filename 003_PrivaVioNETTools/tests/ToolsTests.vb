Imports System.Threading
Imports Spalte = PrivaVio.NET.Tools.clsArrayHelper.MultiSort.SortSpaltenDetail

''' <summary>A real SMTP receiver on 127.0.0.1: Debian's aiosmtpd, storing each mail in a maildir.</summary>
Public Class SmtpEmpfänger
    Implements IDisposable

    ''' <summary>
    ''' This is the port the receiver listens on. Tests pass it to clsEmailHelper.
    ''' </summary>
    Public ReadOnly Port As Integer
    Private ReadOnly ordner As String = Path.Combine(Path.GetTempPath, "smtp_" & Guid.NewGuid.ToString("N"))
    Private ReadOnly prozess As Process

    Public Sub New()
        ' Binding to port 0 makes the OS choose a free port. The listener is stopped at once so
        ' aiosmtpd can bind to that same port.
        Dim frei As New System.Net.Sockets.TcpListener(System.Net.IPAddress.Loopback, 0)
        frei.Start()
        Port = CType(frei.LocalEndpoint, System.Net.IPEndPoint).Port
        frei.Stop()
        prozess = Process.Start(New ProcessStartInfo("/usr/bin/python3", String.Format("-m aiosmtpd -n -l 127.0.0.1:{0} -c aiosmtpd.handlers.Mailbox {1}", Port, ordner)) With {.UseShellExecute = False})
        Dim bis As Date = Now.AddSeconds(20)
        ' Polls by connecting until aiosmtpd accepts. The exception filter stops catching after 20
        ' s, so a receiver that never comes up makes the constructor throw.
        Do
            Try
                Using c As New System.Net.Sockets.TcpClient("127.0.0.1", Port)
                End Using
                Exit Do
            Catch ex As System.Net.Sockets.SocketException When Now < bis
                Thread.Sleep(100)
            End Try
        Loop
    End Sub

    Public Function Mails(anzahl As Integer) As String()
        Dim neu As String = Path.Combine(ordner, "new")
        Dim bis As Date = Now.AddSeconds(20)
        ' Waits until the maildir's "new" folder holds at least anzahl files, or until 20 s pass.
        ' All stored mails are returned, not only the newest, so callers must pick out the one
        ' they want.
        Do Until (Directory.Exists(neu) AndAlso Directory.GetFiles(neu).Length >= anzahl) OrElse Now > bis
            Thread.Sleep(50)
        Loop
        Return Directory.GetFiles(neu).Select(Function(d) File.ReadAllText(d)).ToArray
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        prozess.Kill()
    End Sub
End Class

Public Class EmailTests

    <Fact>
    Public Sub SendsWithAttachmentsBccAndReplyToAndDropsBadAddresses()
        Using server As New SmtpEmpfänger
            Dim mail As New clsEmailHelper("127.0.0.1", server.Port)
            Dim anhang As String = Path.Combine(Path.GetTempPath, "anhang.txt")
            File.WriteAllText(anhang, "Inhalt")
            mail.AddAttachment(New MemoryStream(Text.Encoding.ASCII.GetBytes("Strom")), "strom.txt")
            ' One recipient and one Bcc address are malformed. The call still returns True, and
            ' the next assertion shows that only the two valid addresses were used as recipients.
            Assert.True(mail.SendeMail({"an@privavio.test", "kein-empfänger"}, "von@privavio.test", "Betreff", "Text", False,
                                       System.Net.Mail.MailPriority.High, {"bcc@privavio.test", "falsch"}, anhang, "antwort@privavio.test"))
            Dim m As String = server.Mails(1).Single
            Assert.Contains("X-RcptTo: an@privavio.test, bcc@privavio.test", m)
            Assert.Contains("From: von@privavio.test", m)
            Assert.Contains("Subject: Betreff", m)
            Assert.Contains("Reply-To: antwort@privavio.test", m)
            ' The X-RcptTo line is 45 characters long. Skipping 50 from its start passes that
            ' line, so this checks that the Bcc address appears nowhere else, for example in a
            ' header.
            Assert.DoesNotContain("bcc@privavio.test", m.Substring(m.IndexOf("X-RcptTo") + 50))
            Assert.Contains("filename=anhang.txt", m)
            Assert.Contains("filename=strom.txt", m)
            Assert.True(mail.SendeMail({"an@privavio.test"}, "von@privavio.test", "Zweite", "Text"))
            Dim zweite As String = server.Mails(2).Single(Function(x) x.Contains("Subject: Zweite"))
            Assert.Contains(Convert.ToBase64String(File.ReadAllBytes(anhang)), zweite)
            ' When no recipient address is valid, SendeMail throws instead of returning False.
            Assert.Throws(Of ArgumentException)(Function() mail.SendeMail({"falsch"}, "von@privavio.test", "b", "t"))
        End Using
    End Sub

    <Fact>
    Public Sub SendsAsyncAndReportsWithMailGesendet()
        Using server As New SmtpEmpfänger
            ' With SendAsync, SendeMail returns before delivery ends. Completion is reported
            ' through the MailGesendet event.
            Dim mail As New clsEmailHelper("127.0.0.1", server.Port) With {.SendAsync = True}
            Dim fertig As New ManualResetEventSlim
            Dim token As Object = Nothing
            AddHandler mail.MailGesendet, Sub(s, e)
                                              token = e.UserState
                                              fertig.Set()
                                          End Sub
            Assert.True(mail.SendeMail({"an@privavio.test"}, "von@privavio.test", "Asynchron", "Text"))
            Assert.True(fertig.Wait(20000))
            ' The event's UserState holds the subject of the mail.
            Assert.Equal("Asynchron", token)
            Assert.Contains("Subject: Asynchron", server.Mails(1).Single)
        End Using
    End Sub

End Class

Public Class CLTests

    <Fact>
    Public Sub WithoutAValidLicenceFileItIsADemo()
        Dim ordner As String = Path.Combine(Path.GetTempPath, "liz_" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(ordner)
        ' The licence file name is built from the assembly's product name plus "_1.LIZ".
        Dim produkt As String = GetType(clsCL).Assembly.GetCustomAttributes(GetType(Reflection.AssemblyProductAttribute), True).Cast(Of Reflection.AssemblyProductAttribute).Single.Product
        ' Runs twice: once with no licence file, and once with a 512-byte file of zeros under that
        ' name. Both cases must end in demo mode.
        For Each inhalt As Byte() In {Nothing, New Byte(511) {}}
            If inhalt IsNot Nothing Then File.WriteAllBytes(Path.Combine(ordner, produkt & "_1.LIZ"), inhalt)
            Dim cl As New clsCL(Guid.NewGuid, ordner, GetType(clsCL).Assembly)
            ' Checked stays False until StartCheck runs. The check then finishes in the
            ' background, so the loop below polls for up to 30 s.
            Assert.False(cl.Checked)
            cl.StartCheck()
            Dim bis As Date = Now.AddSeconds(30)
            Do Until cl.Checked OrElse Now > bis
                Thread.Sleep(50)
            Loop
            Assert.True(cl.Checked)
            Assert.True(cl.IstDemo)
            Assert.False(cl.IstFreigegeben(DayOfWeek.Monday, False))
            Assert.Equal("", cl.GibKDat("SNR"))
            ' A demo has no customer data: GibKDat returns an empty string and KD is Nothing.
            ' AktRSA is still set.
            Assert.Null(cl.KD)
            Assert.NotNull(cl.AktRSA)
        Next
    End Sub

End Class

Public Class RegelnTests

    <Fact>
    Public Sub MultiSortByColumnsDescendingAndTies()
        Dim zeilen As Object() = {New Object() {"b", 2, "erste"}, New Object() {"a", 9, "x"}, New Object() {"b", 1, "y"}, New Object() {"b", 2, "zweite"}, New Object() {Nothing, 5, "leer"}}
        ' Sorts by column 0 ascending, then column 1 descending. Nothing sorts first. Trace: leer,
        ' then a→x, then the b rows by 2, 2, 1, giving erste, zweite, y. The two rows tied at (b,
        ' 2) keep their input order.
        Dim sortiert = New clsArrayHelper.MultiSort({New Spalte(0), New Spalte(1, True)}, zeilen).Sort
        Assert.Equal({"leer", "x", "erste", "zweite", "y"}, sortiert.Select(Function(z) CStr(z(2))).ToArray)
        ' With no columns given, every column is compared in ascending order. So b1→y comes before
        ' the b2 rows, and those two are split by column 2, erste before zweite.
        Assert.Equal({"leer", "x", "y", "erste", "zweite"}, New clsArrayHelper.MultiSort(zeilen).Sort.Select(Function(z) CStr(z(2))).ToArray)
    End Sub

    <Fact>
    Public Sub CopyDataSetsBySameNamedTablesAndColumns()
        Dim quelle As New DataSet, ziel As New DataSet
        Dim q = quelle.Tables.Add("T")
        q.Columns.Add("A") : q.Columns.Add("B") : q.Columns.Add("Nur")
        q.Rows.Add("1", "2", "3")
        quelle.Tables.Add("Fremd").Columns.Add("A")
        Dim z = ziel.Tables.Add("T")
        z.Columns.Add("B") : z.Columns.Add("A") : z.Columns.Add("C")
        ' Tables and columns are matched by name, not by position. The source-only table Fremd and
        ' column Nur are ignored, and the target-only column C stays empty. That is why the row
        ' reads 2, 1, "" in the target's order B, A, C.
        clsData.CopyDataSets(quelle, ziel)
        Assert.Equal({"2", "1", ""}, z.Rows(0).ItemArray.Select(Function(v) v.ToString).ToArray)
        Assert.Equal(DataRowState.Unchanged, z.Rows(0).RowState)
        ' Copying a DataSet onto itself is rejected with ApplicationException.
        Assert.Throws(Of ApplicationException)(Sub() clsData.CopyDataSets(ziel, ziel))
    End Sub

    <Fact>
    Public Sub TimesAndFormats()
        ' Leftover milliseconds are cut off, not rounded: 3661999 ms gives 1:01:01.
        Assert.Equal("1:01:01", clsDateTimeToString.MSinTimeHMS(3661999))
        Assert.Equal("0:00:59", clsDateTimeToString.MSinTimeHMS(59999))
        Assert.True(clsFormatChecker.IsValidGUID(Guid.NewGuid.ToString))
        Assert.False(clsFormatChecker.IsValidGUID("keine"))
        Assert.True(clsFormatChecker.IsEmail("a.b@privavio.de"))
        Assert.False(clsFormatChecker.IsEmail("a@b"))
        Assert.False(clsFormatChecker.IsEmail(Nothing))
        ' The space and the question mark each become "_"; the dot before the extension stays.
        Assert.Equal("a_b_.txt", clsFormatChecker.ReplaceInvalidFileChars("a b?.txt"))
    End Sub

End Class

Public Class IOTests

    ''' <summary>
    ''' Builds a new temp tree with a.txt at the top and b.txt in Unter. Tests that copy need a file
    ''' at both levels.
    ''' </summary>
    Private Shared Function Ordner() As String
        Dim o As String = Path.Combine(Path.GetTempPath, "io_" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(Path.Combine(o, "Unter"))
        File.WriteAllText(Path.Combine(o, "a.txt"), "a")
        File.WriteAllText(Path.Combine(o, "Unter", "b.txt"), "b")
        Return o
    End Function

    ''' <summary>
    ''' Copying ends by raising FileCopyFinished, so this waits on that event. The Shared events are
    ''' unsubscribed afterwards so handlers do not pile up across copies.
    ''' </summary>
    Private Shared Function Kopiere(quelle As String, ziel As String, modus As clsIO.CopyMode) As List(Of String)
        Dim kopiert As New List(Of String)
        Dim fertig As New ManualResetEventSlim
        Dim info As clsIO.FileCopyInfoEventHandler = Sub(q, z, ok, fehler) kopiert.Add(If(q Is Nothing, "-", q.Name) & ":" & ok)
        Dim ende As clsIO.FileCopyFertigEventHandler = Sub() fertig.Set()
        AddHandler clsIO.FileCopyInfo, info
        AddHandler clsIO.FileCopyFertig, ende
        clsIO.FileCopyRecursive(quelle, ziel, modus)
        Assert.True(fertig.Wait(20000))
        RemoveHandler clsIO.FileCopyInfo, info
        RemoveHandler clsIO.FileCopyFertig, ende
        Return kopiert
    End Function

    <Fact>
    Public Sub CopiesRecursivelyInBothModesAndStopsWhenCancelled()
        Dim quelle As String = Ordner(), ziel As String = quelle & "_ziel"
        Assert.Equal({"a.txt:True", "b.txt:True"}, Kopiere(quelle, ziel, clsIO.CopyMode.NurNeue))
        Assert.Equal("b", File.ReadAllText(Path.Combine(ziel, "Unter", "b.txt")))
        File.WriteAllText(Path.Combine(quelle, "a.txt"), "neu")
        File.SetLastWriteTime(Path.Combine(quelle, "a.txt"), Now.AddHours(1))
        ' NurNeue skips files that already exist in the target, even when the source copy is
        ' newer. NeuOderNeuerBearbeitet, on the next line, copies only that newer a.txt.
        Assert.Empty(Kopiere(quelle, ziel, clsIO.CopyMode.NurNeue))
        Assert.Equal({"a.txt:True"}, Kopiere(quelle, ziel, clsIO.CopyMode.NeuOderNeuerBearbeitet))
        Assert.Equal("neu", File.ReadAllText(Path.Combine(ziel, "a.txt")))
        ' The paths differ only in case, and the copy is still refused as copying a folder onto
        ' itself.
        Assert.Throws(Of ApplicationException)(Sub() clsIO.FileCopyRecursive(quelle, quelle.ToUpper))

        ' cancelled after its first file, a copy stops there, and the next copy runs in full
        Dim abbruch As New clsIO
        Dim stopp As clsIO.FileCopyInfoEventHandler = Sub(q, z, ok, fehler) abbruch.Abbrechen = True
        AddHandler clsIO.FileCopyInfo, stopp
        Assert.Equal({"a.txt:True"}, Kopiere(quelle, quelle & "_halb", clsIO.CopyMode.NurNeue))
        RemoveHandler clsIO.FileCopyInfo, stopp
        Assert.Equal({"a.txt:True", "b.txt:True"}, Kopiere(quelle, quelle & "_neu", clsIO.CopyMode.NurNeue))

        ' a target subfolder that cannot be made is reported, and the copy still ends
        Dim gesperrt As String = quelle & "_gesperrt"
        Directory.CreateDirectory(gesperrt)
        ' A plain file named Unter stops the target subfolder from being created. The failure is
        ' reported with no source and False, and the finish event still fires.
        File.WriteAllText(Path.Combine(gesperrt, "Unter"), "eine Datei")
        Assert.Equal({"a.txt:True", "-:False"}, Kopiere(quelle, gesperrt, clsIO.CopyMode.NurNeue))
    End Sub

    <Fact>
    Public Sub EmptiesFindsWritesAndSorts()
        Dim o As String = Ordner()
        ' Separators are converted to forward slashes before the result is compared with
        ' Path.Combine's.
        Assert.Equal(Path.Combine(o, "Unter", "b.txt"), clsIO.FindFileRecursive(o, "b.txt").Replace("\", "/"))
        Assert.Null(clsIO.FindFileRecursive(o, "fehlt.txt"))
        Assert.True(clsIO.WriteStreamToFile(New MemoryStream(New Byte(4999) {}), Path.Combine(o, "c.bin")))
        Assert.Equal(5000, New FileInfo(Path.Combine(o, "c.bin")).Length)
        Dim dateien = New DirectoryInfo(o).GetFiles
        ' With Length and False, larger files come first: c.bin (5000 bytes) before a.txt (1
        ' byte).
        Array.Sort(dateien, New clsIO.FileInfoSortierer(clsIO.WasDenn.Length, False))
        Assert.Equal({"c.bin", "a.txt"}, dateien.Select(Function(d) d.Name).ToArray)
        Array.Sort(dateien, New clsIO.FileInfoSortierer())
        Assert.Equal({"a.txt", "c.bin"}, dateien.Select(Function(d) d.Name).ToArray)
        ' Only the files at the top level must be gone; the subfolder Unter must remain.
        clsIO.LeereOrdner(o)
        Assert.Empty(Directory.GetFiles(o))
        Assert.True(Directory.Exists(Path.Combine(o, "Unter")))
    End Sub

End Class
