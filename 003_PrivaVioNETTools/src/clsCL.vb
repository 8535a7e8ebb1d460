' Reads a licence file from a folder, checks that it belongs to this installation and is still
' valid, and answers whether single features are enabled. StartCheck runs Checker on a background
' thread that every 15 minutes calls HoleLiz to load the .LIZ file into MyDS and kpr, then SetzEs
' to split the feature list into LS. IstFreigegeben, GibKDat and KD read that shared state from
' the calling thread. Until a pass has produced a valid list, LS is Nothing and every feature
' reports as not enabled. MyDS being Nothing marks demo mode.
Option Explicit On

Imports System.Security.Cryptography
Imports PrivaVio.Sicherheit

Imports System.Xml
Imports System.Data
Imports System.IO
Imports System.Threading

Imports System.Reflection
Imports PrivaVio.NET.Tools.clsIO

''' <summary>
''' Klasse zur Behandlung von Lizenzen
''' </summary>
Public Class clsCL
    Const SW = "Software"
    Private MySNR As Guid
    Public ReadOnly Property SNR() As Guid
        Get
            Return MySNR
        End Get
    End Property
    ''' <summary>
    ''' Demo mode means no licence data set is held, either because no file has been read yet or
    ''' because HoleLiz or SetzEs discarded it after a serial mismatch or an error.
    ''' </summary>
    Public ReadOnly Property IstDemo() As Boolean
        Get
            Return MyDS Is Nothing
        End Get
    End Property
    ''' <summary>
    ''' Set to Date.MaxValue.Date in the constructor; a validity date equal to it means unlimited,
    ''' both for the licence and for single features.
    ''' </summary>
    Private ULDate As Date
    Private MyThread As Threading.Thread
    Private MyStartPfad As String
    Private MyExAss As Assembly
    Private MyRSA As clsRSA
    Private resman As Resources.ResourceManager
    ''' <summary>
    ''' Returns Nothing when no clsRSA instance exists, since the getter has no other return path.
    ''' </summary>
    Public ReadOnly Property AktRSA() As RSACryptoServiceProvider
        Get
            If Not MyRSA Is Nothing Then
                Return MyRSA.AktRSA
            End If
        End Get
    End Property
    ''' <summary>
    ''' Set to True at the end of every Checker pass, whether the licence proved valid or not, so it
    ''' only tells that at least one check has run.
    ''' </summary>
    Private myChecked As Boolean
    Public ReadOnly Property Checked() As Boolean
        Get
            Return myChecked
        End Get
    End Property
    Private MyDS As PrivaVio.NET.Tools.LizenzDaten
    ''' <summary>
    ''' Feature entries of the active licence, each holding fields separated by Chr(1); Nothing in
    ''' demo mode or while the licence is expired.
    ''' </summary>
    Private LS() As String
    Private LDatei As String
    ''' <summary>
    ''' False when StartCheck has not been called; a thread sleeping between checks is not in the
    ''' Running state, so this is usually False as well.
    ''' </summary>
    Public ReadOnly Property ThreadLäuft() As Boolean
        Get
            If Not MyThread Is Nothing Then
                Return MyThread.ThreadState = Threading.ThreadState.Running
            End If
        End Get
    End Property
    ''' <summary>
    ''' Starten eines Threads, der in bestimmten Abständen die Gültigkeit der Lizenz prüft
    ''' </summary>
    Public Sub StartCheck()
        ' A background thread does not keep the process alive, so the endless Checker loop ends
        ' with the application.
        MyThread = New Threading.Thread(New ThreadStart(AddressOf Checker))
        MyThread.Name = "CLThread"
        MyThread.IsBackground = True
        MyThread.Start()
    End Sub
    ''' <summary>
    ''' Row of the last licence file read; HoleLiz keeps it even when it then drops MyDS over a
    ''' serial mismatch.
    ''' </summary>
    Private kpr As PrivaVio.NET.Tools.LizenzDaten.KundenDatenRow
    ''' <summary>
    ''' SNR is the installation's serial number that a licence must carry, StartPfad the folder
    ''' with the .LIZ files and ExAss the assembly whose product name starts their names.
    ''' </summary>
    Public Sub New(ByVal SNR As Guid, ByVal StartPfad As String, ByVal ExAss As Assembly)
        MySNR = SNR
        MyStartPfad = StartPfad
        MyExAss = ExAss
        MyRSA = New clsRSA
        resman = My.Resources.ResourceManager
        ULDate = Date.MaxValue.Date
    End Sub
    ''' <summary>
    ''' Prüft in Endlosschleife, ob die Lizenz noch gültig ist
    ''' </summary>
    Private Sub Checker()
        ' Static in an instance method, so the expiry message appears at most once per clsCL
        ' instance rather than on every pass.
        Static LagMsged As Boolean
        Do
            Try
                HoleLiz()
                If Not kpr Is Nothing Then
                    If IsDate(kpr.GültigBis) Then
                        ' A licence counts as valid if its end date is not before the current
                        ' moment or equals the unlimited marker.
                        If kpr.GültigBis.CompareTo(Now) >= 0 Or kpr.GültigBis.Equals(ULDate) Then
                            SetzEs()
                            ' Leaving the Try here skips the reset of LS below, so only the valid
                            ' path keeps a feature list.
                            Exit Try
                        Else
                            If Not LagMsged Then
                                MsgBox(resman.GetString("strLAG"), MsgBoxStyle.Exclamation, Application.ProductName)
                                LagMsged = True
                            End If
                        End If
                    End If
                End If
                ' Reached when no licence row exists or it has expired; features stay withdrawn
                ' until a later pass finds a valid file.
                LS = Nothing
            Catch exT As Threading.ThreadAbortException
                Exit Do
            Catch ex As Exception
            End Try
            myChecked = True
            ' 900000 ms, that is one check every 15 minutes.
            Threading.Thread.Sleep(900000)
        Loop
    End Sub
    ''' <summary>
    ''' Wenn die Lizenz des Kunden aktiv ist, werden die freigeschalteten Features eingetragen
    ''' </summary>
    ''' <remarks>Ansonsten die Datasets zurückgesetzt (formal überflüssig)</remarks>
    Private Sub SetzEs()
        Try
            If IstDemo Then
                LS = Nothing
            Else
                ' The Lizenzen column holds Base64 text whose UTF-8 decoding is the feature list,
                ' with entries separated by Chr(2).
                Dim st As String = Text.Encoding.UTF8.GetString( _
                                   Convert.FromBase64String( _
                                   kpr.Lizenzen))
                LS = st.Split(Chr(2))
            End If
        Catch ex As Exception
            ' A malformed feature list drops the whole licence, which puts the instance into demo
            ' mode.
            LS = Nothing
            MyDS = Nothing
        End Try
    End Sub
    ''' <summary>
    ''' First customer row of the loaded licence, or Nothing in demo mode or when the table is
    ''' empty.
    ''' </summary>
    Public ReadOnly Property KD() As LizenzDaten.KundenDatenRow
        Get
            If MyDS IsNot Nothing Then
                If MyDS.KundenDaten.Count > 0 Then
                    Return MyDS.KundenDaten(0)
                End If
            End If
            Return Nothing
        End Get
    End Property
    ''' <summary>
    ''' Holt die Lizenz-XML-Datei, sofern vorhanden, und dekodiert diese
    ''' </summary>
    Private Sub HoleLiz()
        Trace.WriteLine( _
    String.Format("Hole Lizenzen: {0}, {1}", MyStartPfad, _
    String.Format("{0}*{1}", _
    MyExAss.GetCustomAttributes(GetType(AssemblyProductAttribute), True)(0).Product, _
     ".LIZ")))
        Dim LD As IO.FileInfo()
        ' File names must start with the product name of the assembly given to the constructor and
        ' end in .LIZ; when none matches, the state from the previous pass stays as it was.
        LD = (New DirectoryInfo(MyStartPfad)).GetFiles( _
                                String.Format("{0}*{1}", _
  MyExAss.GetCustomAttributes(GetType(AssemblyProductAttribute), True)(0).Product, _
   ".LIZ"))
        If LD.Length > 0 Then
            Trace.WriteLine(LD.Length & " LizDateien gefunden")
            ' Only the file that sorts first by creation time under clsIO.FileInfoSortierer is
            ' read.
            Array.Sort(LD, New clsIO.FileInfoSortierer(clsIO.WasDenn.CreationTime))
            Try
                Trace.WriteLine("Öffne: " & LD(0).FullName)
                Dim mr As New BinaryReader(New FileStream(LD(0).FullName, FileMode.Open))
                Dim ds As New DataSet
                ' The whole file is read as bytes, turned into a string by clsRSA.PWRSAES, and
                ' that string is parsed as an XML data set.
                ds.ReadXml(XmlReader.Create(New StringReader(MyRSA.PWRSAES( _
                            mr.ReadBytes(CInt(mr.BaseStream.Length))))))
                mr.Close()
                Trace.WriteLine("Lizenz gelesen!")
                MyDS = New LizenzDaten
                MyDS.KundenDaten.Clear()
                ' The first row of the first table is copied by position into a fresh typed table,
                ' so its column order must match KundenDaten.
                MyDS.KundenDaten.Rows.Add(ds.Tables(0).Rows(0).ItemArray)
                kpr = DirectCast(MyDS.KundenDaten.Rows(0), LizenzDaten.KundenDatenRow)
                ' The SNR column must parse as a Guid equal to the serial given to the
                ' constructor; a mismatch leaves the instance in demo mode.
                Dim aRSNR As New Guid(kpr.SNR)
                If aRSNR.Equals(MySNR) Then
#If TRACE Then
                    Trace.WriteLine("Gültige Lizenz!")
#End If
                Else
                    MyDS = Nothing
                End If
            Catch ex As Exception
#If TRACE Then
                Trace.WriteLine(ex.ToString)
#End If
                ' Any read, decode or parse error likewise discards the licence data.
                MyDS = Nothing
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Überprüft, ob eine bestimmte Funktion freigegeben ist. 
    ''' </summary>
    '''<remarks>Fehlermeldungen, sofern nicht ausgeschaltet, siehe Implementation<br></br>
    ''' IstFreg = True, wenn Lizenz gültig UND aktiv (enabled) </remarks>
    Public Function IstFreigegeben(ByVal was As System.Enum, Optional ByVal ShowMBox As Boolean = True) As Boolean
        ' IstFreig stays False unless a matching element enables the feature; FoundEl separates a
        ' missing entry from a disabled one.
        Dim IstFreig, FoundEl As Boolean
        Try
            If Not LS Is Nothing Then
                For Each Element As String In LS
                    ' Matching is by prefix and does not stop at the first hit, so when several
                    ' elements start with the enum name the last one decides the result.
                    If Element.StartsWith(was.ToString) Then
                        FoundEl = True
                        Dim es As String() = Element.Split(Chr(1))
                        ' Expected layout per element is name, enabled flag and end date separated
                        ' by Chr(1); a missing date makes the date parse fail below and yields
                        ' False.
                        If es.Length >= 2 Then
                            IstFreig = CBool(es(1))
                            If IstFreig Then
                                Try
                                    ' Example: flag True and a date not before today gives True; a
                                    ' date before today gives False and the strLAGFeat message.
                                    IstFreig = CDate(es(2)).CompareTo(Now.Date) >= 0 Or CDate(es(2)).Date.Equals(ULDate)
                                    If Not IstFreig Then
                                        If ShowMBox Then
                                            MsgBox(resman.GetString("strLAGFeat"), MsgBoxStyle.Exclamation, Application.ProductName)
                                        End If
                                    End If
                                Catch ex As Exception
                                    IstFreig = False
                                End Try
                            Else
                                If ShowMBox Then
                                    MsgBox(resman.GetString("strNL"), MsgBoxStyle.Exclamation, Application.ProductName)
                                End If
                            End If
                        End If
                    End If
                Next
                If Not FoundEl Then
                    If ShowMBox Then
                        MsgBox(resman.GetString("strNL"), MsgBoxStyle.Exclamation, Application.ProductName)
                    End If
                End If
            Else
                ' LS is Nothing in demo mode, before the first check or after expiry; the strTV
                ' message is shown and False returned.
                If ShowMBox Then
                    MsgBox(resman.GetString("strTV"), MsgBoxStyle.Exclamation, Application.ProductName)
                End If
            End If
        Catch ex As Exception

        End Try
        Return IstFreig
    End Function
    ''' <summary>
    ''' Returns a licence field by column name: GültigBis as the strUL text when unlimited,
    ''' otherwise as a short date, and any other column as a string; demo mode, an unknown column or
    ''' a conversion error gives an empty string.
    ''' </summary>
    Public Function GibKDat(ByVal Welche As String) As String
        If MyDS IsNot Nothing Then
            Try
                Select Case Welche
                    Case MyDS.KundenDaten.GültigBisColumn.ColumnName
                        If kpr.GültigBis.Date.Equals(ULDate) Then
                            Return resman.GetString("strUL")
                        Else
                            Return kpr.GültigBis.ToShortDateString
                        End If
                    Case Else
                        Return CStr(kpr(Welche))
                End Select
            Catch ex As Exception
            End Try
        End If
        Return ""
    End Function
End Class
