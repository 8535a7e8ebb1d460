Imports System.ComponentModel

Public Class RuntimeRegistryLicense
    Inherits License

    Private licType As Type = Nothing

    Public Sub New(ByVal type As Type)
        Me.licType = type
    End Sub

    Public Overrides ReadOnly Property LicenseKey() As String
        Get
            ' Key is the GUID text of the type given to the constructor; constructing with Nothing
            ' makes this throw NullReferenceException.
            Return licType.GUID.ToString()
        End Get
    End Property

    ''' <summary>
    ''' Nothing is held, so disposal is empty.
    ''' </summary>
    Public Overrides Sub Dispose()
    End Sub
End Class
