' Keeps the frames of one tag in an ArrayList with a typed indexer, finds frames by ID and
' description, and joins their serialized bytes into one block. The enum lookup picks its ID table
' from the type of the first frame, V2FrIDs for clsV2Frame and V34FrIDs for clsV3Frame, and then
' goes through the string lookup. Searches return Nothing rather than an empty array when nothing
' matches.
Imports PrivaVio.Tools.MP3.MP3Globals
Imports System.Collections.Generic

Public NotInheritable Class clsV2Frames
    Inherits ArrayList

    Default Public Overloads Property Item(ByVal index As Integer) As clsBasisV2Frame
        Get
            ' Throws InvalidCastException if a non-frame object was added through the ArrayList
            ' methods.
            Item = CType(MyBase.Item(index), clsBasisV2Frame)
        End Get
        Set(ByVal value As clsBasisV2Frame)
            MyBase.Item(index) = value
        End Set
    End Property

    Public Function FindeFrames(ByVal iID As V2TagFields) As clsBasisV2Frame()
        Return FindeFrames(iID, "")
    End Function

    Public Function FindeFrames(ByVal iID As V2TagFields, ByVal Descr As String) As clsBasisV2Frame()
        FindeFrames = Nothing

        If Count > 0 Then
            ' The first item's type decides the ID table for the whole search; any other item type
            ' returns Nothing.
            If TypeOf Item(0) Is clsV2Frame Then
                FindeFrames = FindeFrames(V2FrIDs(iID), Descr)
            ElseIf TypeOf Item(0) Is clsV3Frame Then
                FindeFrames = FindeFrames(V34FrIDs(iID), Descr)
            Else
            End If
        Else
        End If

    End Function

    Public Function FindeFrames(ByVal ID As String) As clsBasisV2Frame()
        Return FindeFrames(ID, "")
    End Function

    Public Function FindeFrames(ByVal ID As String, ByVal Descr As String) As clsBasisV2Frame()
        FindeFrames = Nothing

        If Count = 0 Then
        Else
            Dim aktFrame As clsBasisV2Frame
            Dim aktFrameList As New List(Of clsBasisV2Frame)

            Try
                For Each aktFrame In Me
                    ' StrComp with CompareMethod.Text matches IDs regardless of case. For the
                    ' listed description-bearing IDs the description must match too, so the
                    ' one-argument overload finds only frames with an empty description. The
                    ' Select compares the ID as passed, case-sensitively.
                    If StrComp(aktFrame.ID, ID, CompareMethod.Text) = 0 Then
                        Select Case ID
                            Case "TXX", "COM", "WXX", "TXXX", "COMM", "WXXX"
                                If StrComp(Descr, aktFrame.Description, CompareMethod.Text) = 0 Then
                                    aktFrameList.Add(aktFrame)
                                End If
                            Case Else
                                aktFrameList.Add(aktFrame)
                        End Select
                    End If
                Next

                If aktFrameList.Count > 0 Then Return aktFrameList.ToArray
            Catch ex As Exception
            End Try
        End If

    End Function

    Public Function GibFramesData() As Byte()
        GibFramesData = Nothing

        Try
            If Count > 0 Then
                Dim datenListe As New List(Of Byte())
                Dim gesamtL As Integer

                Dim aktBytes() As Byte
                Dim Frame As clsBasisV2Frame

                For Each Frame In Me
                    ' Frames are written in list order, and frames whose GetFrameData gives
                    ' Nothing are left out. An empty list, or one with no output bytes, gives
                    ' Nothing.
                    aktBytes = Frame.GetFrameData
                    If Not aktBytes Is Nothing Then
                        datenListe.Add(aktBytes)
                        gesamtL += aktBytes.Length
                    End If
                Next

                If gesamtL > 0 Then
                    Dim BArr(0 To gesamtL - 1) As Byte
                    Dim idx As Integer = 0
                    For Each aktBytes In datenListe
                        Array.Copy(aktBytes, 0, BArr, idx, aktBytes.Length)
                        idx += aktBytes.Length
                    Next

                    Return BArr
                End If
            Else
            End If
        Catch ex As Exception
            ' Nothing would be taken as no frames, so a written tag would lose them all.
            Throw
        End Try
    End Function

End Class
