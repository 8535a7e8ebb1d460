Imports System.Runtime.InteropServices
Imports System.Drawing
Imports System.Windows.Forms

Public Class clsFormHelper

    Private Const LVM_GETEXTENDEDLISTVIEWSTYLE As Integer = &H1037
    Private Const LVM_SETEXTENDEDLISTVIEWSTYLE As Integer = &H1036
    Private Const LVS_EX_DOUBLEBUFFER As Integer = &H10000
    Private Const LVS_EX_BORDERSELECT As Integer = &H8000
   
#Region "Control Collection"
    <DllImport("user32.dll", EntryPoint:="SendMessage", CharSet:=CharSet.Auto, SetLastError:=True)> _
    Public Shared Function SendMessage(ByVal hWnd As IntPtr, ByVal msg As Integer, ByVal wParam As Integer, ByVal lParam As IntPtr) As IntPtr
    End Function
    Private Declare Function GetPixel Lib "gdi32" (ByVal hdc As Integer, ByVal x As Integer, ByVal y As Integer) As Integer
    Private Declare Function GetWindowDC Lib "user32" (ByVal hwnd As Integer) As Integer
    Private Declare Function ReleaseDC Lib "user32" (ByVal hwnd As Integer, ByVal hcd As Integer) As Integer

    ''' <summary>
    ''' Diese Collection wird innerhalb der besprochenen Prozedur gefüllt und als
    ''' rückgabewerte verwendet
    ''' </summary>
    ''' <remarks></remarks>
    Private Shared CtlCol As Microsoft.VisualBasic.Collection
    ''' <summary>
    ''' Gibt uns eine Liste aller Controls vom Typ Typ als CTRL zurück,
    ''' die sich auf Ebene StartCtrl befinden.
    ''' Ist StartCtrl zufällig selbst vom Typ Typ,
    ''' so wird diesem ebenfalls in die rückgabe Liste aufgenommen.
    ''' </summary>
    ''' <param name="Typ">Typ als SystemType X.GetType</param>
    ''' <param name="StartCtrl">Ausgangspunkt</param>
    ''' <returns>bringt alle Controls von typ Typ zurück,
    ''' die sich auf der Ebene von StartCtrl befinden</returns>
    ''' <remarks></remarks>
    Public Shared Function GibAlleControlsVomTyp(ByVal Typ As System.Type, ByVal StartCtrl As Control) As Microsoft.VisualBasic.Collection
        clsFormHelper.CtlCol = New Microsoft.VisualBasic.Collection
        ' Only the exact type matches, not derived types. Keys are control names, so two matching
        ' controls with the same Name make Add throw.
        If Typ.Equals(StartCtrl.GetType) = True Then clsFormHelper.CtlCol.Add(StartCtrl, StartCtrl.Name)

        SammelCTRLS(Typ, StartCtrl)

        Return clsFormHelper.CtlCol
    End Function

    Private Shared Sub SammelCTRLS(ByVal cTyp As Type, ByVal ctl As Control)
        Dim ctlA As Control
        For Each ctlA In ctl.Controls
            ' Recurses into every child, matching or not, so controls inside nested containers are
            ' found too.
            If cTyp.Equals(ctlA.GetType) = True Then clsFormHelper.CtlCol.Add(ctlA, ctlA.Name)
            SammelCTRLS(cTyp, ctlA)
        Next
    End Sub

    Public Shared Function GibAlleVorhandenenControls(ByVal StartCtrl As Control, Optional ByVal MitWurzelElement As Boolean = False) As Microsoft.VisualBasic.Collection
        clsFormHelper.CtlCol = New Microsoft.VisualBasic.Collection
        If MitWurzelElement = True Then clsFormHelper.CtlCol.Add(StartCtrl, StartCtrl.Name)
        SammelAlleCTRLS(StartCtrl)
        Return clsFormHelper.CtlCol
    End Function
    Private Shared Sub SammelAlleCTRLS(ByVal ctl As Control)
        Dim ctlA As Control
        For Each ctlA In ctl.Controls
            ' A control without a Name is skipped together with all its children.
            If ctlA.Name.Length > 0 Then
                clsFormHelper.CtlCol.Add(ctlA, ctlA.Name)
                SammelAlleCTRLS(ctlA)
            End If

        Next
    End Sub

#End Region

    ''' <summary>
    ''' Reads the current extended style and changes only the border-select and double-buffer bits,
    ''' so other extended styles stay as they are. Reading lv.Handle creates the handle if needed,
    ''' and any error is ignored.
    ''' </summary>
    Public Shared Sub ListViewDoubleBuffer(ByVal lv As System.Windows.Forms.ListView, ByVal An As Boolean)
        Try
            Dim LvStyle As IntPtr = SendMessage(lv.Handle, LVM_GETEXTENDEDLISTVIEWSTYLE, 0, IntPtr.Zero)
            If An = True Then
                'Item-Ränder aktivieren
                LvStyle = CType((CType(LvStyle, Integer) Or LVS_EX_BORDERSELECT), IntPtr)
                'Auf ListViewItemDisplay mit doppelter Puffergröße umstellen
                LvStyle = CType((CType(LvStyle, Integer) Or LVS_EX_DOUBLEBUFFER), IntPtr)
            Else
                'Item-Ränder deaktivieren
                LvStyle = CType((CType(LvStyle, Integer) And Not LVS_EX_BORDERSELECT), IntPtr)
                'Auf ListViewItemDisplay ohne doppelte Puffergröße umstellen
                LvStyle = CType((CType(LvStyle, Integer) And Not LVS_EX_DOUBLEBUFFER), IntPtr)
            End If
            'Style zurückschreiben
            SendMessage(lv.Handle, LVM_SETEXTENDEDLISTVIEWSTYLE, 0, LvStyle)
        Catch ex As System.Exception

        End Try
    End Sub


    ''' <summary>
    ''' x and y are relative to the top-left corner of the whole window, non-client area included,
    ''' because a window DC is used.
    ''' </summary>
    Public Shared Function GibFarbeUnterMaus(ByVal Hndl As IntPtr, ByVal x As Integer, ByVal y As Integer) As System.Drawing.Color
        Dim i As Integer
        Dim hwnd As Integer
        Dim hdc As Integer


        'Set the hwnd variable to the value of the window handle
        hwnd = Hndl.ToInt32
        'Retrieve the device context for the window
        hdc = GetWindowDC(hwnd)


        'Return the color of the pixel at location x,y of the window
        i = GetPixel(hdc, x, y)


        'Release the device context
        ReleaseDC(hwnd, hdc)

        ' GetPixel returns 0x00BBGGRR, red in the low byte. Example: &HFF8000 gives R=0, G=128,
        ' B=255. CLR_INVALID (-1), returned for a point outside the clip region, comes out as
        ' white.
        Return Color.FromArgb(i And 255, (i >> 8) And 255, (i >> 16) And 255)

    End Function

End Class
