Imports System.ComponentModel
Imports System.IO
Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Opens the real frmMain behind the registry licence check, under a design-time licence context,
''' and drives it through its own controls and handlers.
''' </summary>
Public Module Fenster

    Public Function Hauptfenster() As frmMain
        Dim f As frmMain = CType(LicenseManager.CreateWithContext(GetType(frmMain), New Design.DesigntimeLicenseContext), frmMain)
        f.Show()
        Pumpe(300)
        Return f
    End Function

    Public Sub Pumpe(ms As Integer)
        Dim bis As Date = Now.AddMilliseconds(ms)
        Do
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop While Now < bis
    End Sub

    Public Sub WarteBis(bedingung As Func(Of Boolean), Optional sekunden As Integer = 15)
        Dim bis As Date = Now.AddSeconds(sekunden)
        Do Until bedingung() OrElse Now > bis
            Pumpe(50)
        Loop
        Assert.True(bedingung())
    End Sub

    ''' <summary>Calls a control's protected On... method, as Windows Forms does for user input.</summary>
    Public Sub Ereignis(ziel As Object, methode As String, e As EventArgs)
        ziel.GetType.GetMethod(methode, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public, Nothing, {e.GetType}, Nothing).Invoke(ziel, {e})
    End Sub

    Public Sub Klick(lv As ListView, item As ListViewItem)
        Dim r As Rectangle = item.Bounds
        Ereignis(lv, "OnMouseClick", New MouseEventArgs(MouseButtons.Left, 1, r.X + 5, r.Y + r.Height \ 2, 0))
    End Sub

    ''' <summary>A folder with two MP3 files (one tagged, one V1 only), one untagged and a text file.</summary>
    Public Function Ordner() As String
        Dim o As String = Path.Combine(Path.GetTempPath, "afttest_" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(o)
        File.WriteAllBytes(Path.Combine(o, "a.mp3"), Tag(3, {Frame("TIT2", Text("Titel A")), Frame("TPE1", Text("Artist A")),
                                                           Frame("TALB", Text("Album A")), Frame("APIC", Text("Bild"))}).Concat(Audio).ToArray)
        File.WriteAllBytes(Path.Combine(o, "b.mp3"), Audio.Concat(V1("Titel B", "Artist B", 17)).ToArray)
        File.WriteAllBytes(Path.Combine(o, "c.mp3"), Audio)
        File.WriteAllText(Path.Combine(o, "d.txt"), "kein mp3")
        Return o
    End Function

    ''' <summary>Puts a fake xdg-open first in PATH; it appends its arguments to the returned log file.</summary>
    Public Function XdgOpenLog() As String
        Dim o As String = Path.Combine(Path.GetTempPath, "aftxdg_" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(o)
        Dim log As String = Path.Combine(o, "log")
        File.WriteAllText(Path.Combine(o, "xdg-open"), "#!/bin/sh" & vbLf & "echo ""$@"" >> '" & log & "'" & vbLf)
        Process.Start("chmod", "+x " & Path.Combine(o, "xdg-open")).WaitForExit()
        Environment.SetEnvironmentVariable("PATH", o & ":" & Environment.GetEnvironmentVariable("PATH"))
        Return log
    End Function

    Public Sub InDenKorb(f As frmMain, ordner As String)
        f.LBDateien.DataSource = New DirectoryInfo(ordner).GetFiles("*.mp3").OrderBy(Function(x) x.Name).ToArray
        f.tsbAllInBasket.PerformClick()
    End Sub

End Module

''' <summary>
''' Answers the dialogs a test's action opens: message boxes get the given answer and their texts
''' are kept; other dialogs go to Behandle.
''' </summary>
Public Class Dialoge
    Implements IDisposable

    Public ReadOnly Meldungen As New List(Of String)
    Public ReadOnly Formulare As New List(Of String)
    Private ReadOnly uhr As New Timer With {.Interval = 50}
    Private ReadOnly antwort As DialogResult
    Private ReadOnly behandle As Action(Of Form)

    Public Sub New(antwort As DialogResult, Optional behandle As Action(Of Form) = Nothing)
        Me.antwort = antwort
        Me.behandle = behandle
        AddHandler uhr.Tick, AddressOf Tick
        uhr.Start()
    End Sub

    Private Sub Tick(sender As Object, e As EventArgs)
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray
            If Not f.Visible OrElse f.Tag IsNot Nothing Then Continue For
            If f.GetType.Name = "MessageBoxForm" Then
                f.Tag = "beantwortet"
                Meldungen.Add(CStr(f.GetType.GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(f)))
                f.DialogResult = antwort
            ElseIf f.Modal Then
                f.Tag = "behandelt"
                Formulare.Add(f.Name)
                ' run after this tick, so that a message box the handler opens is answered too
                If behandle Is Nothing Then f.DialogResult = DialogResult.Cancel Else f.BeginInvoke(behandle, f)
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        uhr.Stop()
        uhr.Dispose()
    End Sub
End Class
