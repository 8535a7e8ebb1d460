' Stand-in for the Flash player ActiveX control (a renderer and a Windows DLL, not to be had here).
' A plain control with the members the program calls: it keeps the movie path and the variables
' handed to it and shows nothing of the movie.
Public Class AxShockwaveFlash
    Inherits Control
    Implements System.ComponentModel.ISupportInitialize

    Private ReadOnly variablen As New Dictionary(Of String, String)

    Public Property OcxState As AxHost.State

    Public Property Movie As String

    Public Sub SetVariable(ByVal name As String, ByVal value As String)
        variablen(name) = value
    End Sub

    Public Function GetVariable(ByVal name As String) As String
        Dim value As String = Nothing
        variablen.TryGetValue(name, value)
        Return value
    End Function

    Public Sub Rewind()
    End Sub

    Public Sub Play()
    End Sub

    Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
    End Sub

    Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
    End Sub
End Class
