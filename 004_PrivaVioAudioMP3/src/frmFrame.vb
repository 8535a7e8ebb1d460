''' <summary>
''' A dialog for adding an ID3v2 text (T…), URL (W…) or COMM frame to the main form's frame table,
''' or for overwriting a matching frame already there. On load, the frame IDs and descriptions from
''' MP3Globals are filtered, sorted by description and bound to the combo box. The selection then
''' decides whether the description box can be edited. The add button looks up existing rows through
''' the shared myFMain.TagTab and asks whether to update them. If there is no match, it appends a
''' new row. DialogResult is set to OK only after a row has been written.
''' </summary>
Public Class frmFrame
    Private myFMain As frmMain
    Private Class Frame
        Private myID As String
        Private myDescription As String
        ''' <summary>
        ''' This is the position in both MP3Globals arrays, and it is stored as the key in the
        ''' table's iFrameID column.
        ''' </summary>
        Private myiFrameID As Integer
        Property ID() As String
            Get
                Return myID
            End Get
            Set(ByVal value As String)
                myID = value
            End Set
        End Property
        Property Description() As String
            Get
                Return myDescription
            End Get
            Set(ByVal value As String)
                myDescription = value
            End Set
        End Property
        Property iFrameID() As Integer
            Get
                Return myiFrameID
            End Get
            Set(ByVal value As Integer)
                myiFrameID = value
            End Set
        End Property

        Public Sub New(ByVal ID As String, ByVal Description As String, ByVal iFrameID As Integer)
            myID = ID
            myDescription = Description
            myiFrameID = iFrameID
        End Sub

        Public Class FrameSort
            Implements Generic.IComparer(Of Frame)
            Public Function Compare(ByVal x As Frame, ByVal y As Frame) As Integer _
                                    Implements System.Collections.Generic.IComparer(Of Frame).Compare
                ' Orders frames alphabetically by description using culture-sensitive string
                ' comparison, so the combo lists them by readable name rather than by ID.
                Return x.Description.CompareTo(y.Description)
            End Function
        End Class
    End Class

    Public Sub New(ByVal FMain As frmMain)

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        myFMain = FMain
    End Sub
    Private Sub frmFrame_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        InitFrameCombo()
        ' The handler is attached only after the DataSource is bound, so it does not run while the
        ' list is being filled.
        AddHandler cmbFrameTypes.SelectedValueChanged, AddressOf cmbFrameTypes_SelectedValueChanged
    End Sub
    Private Sub InitFrameCombo()
        Dim tmpFl As New List(Of Frame)
        ' The loop bound comes from FrameDescription, so V34FrIDs must have at least as many
        ' entries.
        For i As Integer = 0 To PrivaVio.Tools.MP3.MP3Globals.FrameDescription.Length - 1
            ' The first matching case wins. For example, "TIT2" and "COMM" fall through to Add,
            ' while an ID such as "APIC" hits Case Else and is skipped.
            Select Case True
                Case PrivaVio.Tools.MP3.MP3Globals.V34FrIDs(i).StartsWith("T"), _
                        PrivaVio.Tools.MP3.MP3Globals.V34FrIDs(i).StartsWith("W")  'T, W
                Case PrivaVio.Tools.MP3.MP3Globals.V34FrIDs(i).Equals("COMM")
                Case Else
                    Continue For
            End Select
            tmpFl.Add(New Frame(PrivaVio.Tools.MP3.MP3Globals.V34FrIDs(i), _
                                PrivaVio.Tools.MP3.MP3Globals.FrameDescription(i), i))
        Next
        tmpFl.Sort(New Frame.FrameSort)
        ' The display and value members are set before the DataSource, so the first binding
        ' already shows descriptions.
        Me.cmbFrameTypes.DisplayMember = "Description"
        Me.cmbFrameTypes.ValueMember = "ID"
        Me.cmbFrameTypes.DataSource = tmpFl
    End Sub

    Private Sub cmbFrameTypes_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim myFrame As Frame = CType(cmbFrameTypes.SelectedItem, Frame)
        If Not myFrame Is Nothing Then
            Dim tmp As String = myFrame.ID
            If Not String.IsNullOrEmpty(tmp) Then
                ' The description box is enabled only for user-defined frames ending in "XXX"
                ' (such as TXXX or WXXX) and for COMM. An empty ID leaves the box's state
                ' unchanged.
                TBDescription.Enabled = tmp.EndsWith("XXX") Or tmp.Equals("COMM")
            End If
        End If
    End Sub
    Private Sub ButAddFrame_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButAddFrame.Click
        Dim myFrame As Frame = CType(cmbFrameTypes.SelectedItem, Frame)
        If Not myFrame Is Nothing Then
            If String.IsNullOrEmpty(TBValue.Text) Then
                MsgBox(My.Resources.Strings.strVFieldEmpty, MsgBoxStyle.Exclamation)
                Exit Sub
            End If
            ' The table is created lazily here, so the check that follows always passes.
            If myFMain.TagTab Is Nothing Then myFMain.TagTab = New ID3V2Tag.tblFramesDataTable
            If Not myFMain.TagTab Is Nothing Then
                'vorhandene Frame suchen
                Dim rows() As ID3V2Tag.tblFramesRow
                ' Frames with an editable description can repeat as long as their descriptions
                ' differ. The filter is therefore narrowed to frame index plus description, with
                ' quotes doubled for the filter syntax: "it's" becomes 'it''s'.
                rows = myFMain.TagTab.Select("iFrameID=" & myFrame.iFrameID)
                If rows.Length > 0 And TBDescription.Enabled Then
                    rows = myFMain.TagTab.Select(String.Format( _
                                                                "iFrameID={0} AND FrameBeschreibung='{1}'", _
                                                                myFrame.iFrameID, _
                                                                TBDescription.Text.Replace("'", "''")))
                End If
                ' Choosing No writes nothing, and the form still closes. Choosing Cancel keeps the
                ' dialog open for editing.
                If rows.Length > 0 Then 'Entscheide!
                    ' DefaultButton3 makes Cancel the default.
                    Select Case MsgBox(My.Resources.Strings.StrUniqueFrameHint & vbCr & _
                                       My.Resources.Strings.strUpdateFramewithCData, MsgBoxStyle.Question Or _
                                                                                     MsgBoxStyle.YesNoCancel Or _
                                                                                     MsgBoxStyle.DefaultButton3)
                        Case MsgBoxResult.Yes
                            ' Only the first matching row is overwritten. Appending "" turns a
                            ' Nothing text into an empty string.
                            rows(0).FrameWert = TBValue.Text & ""
                            rows(0).FrameBeschreibung = TBDescription.Text & ""
                            Me.DialogResult = Windows.Forms.DialogResult.OK
                        Case MsgBoxResult.Cancel
                            Exit Sub
                    End Select
                Else
                    ' A new row is marked for writing (FrameStatus.Schreiben) and gets a fresh
                    ' Guid.
                    myFMain.TagTab.AddtblFramesRow(myFrame.ID, _
                                myFrame.Description, _
                                TBValue.Text & "", _
                                TBDescription.Text & "", _
                                frmMain.FrameStatus.Schreiben, _
                                Guid.NewGuid, _
                                myFrame.iFrameID, True)
                    Me.DialogResult = Windows.Forms.DialogResult.OK
                End If
            End If
        End If
        ' This line is also reached when no frame is selected, so the dialog closes without
        ' setting OK.
        Me.Close()
    End Sub

    Private Sub ButCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
End Class
