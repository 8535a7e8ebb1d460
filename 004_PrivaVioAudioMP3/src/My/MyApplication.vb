' At startup, builds a Software\<company>\Classes path from the company name, then sets the UI
' culture from the first command-line argument that is a culture code CultureInfo accepts.
Imports System.Globalization
Imports System.Threading

Namespace My
    Partial Friend Class MyApplication

        Friend ClsOrdner As String

        Private Sub MyApplication_Startup(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.StartupEventArgs) Handles Me.Startup

            ClsOrdner = String.Format("Software\{0}\Classes", My.Application.Info.CompanyName)

            For Each param As String In My.Application.CommandLineArgs
                ' Like "??-??" matches any five characters with a hyphen in the middle, such as
                ' de-DE. A code that CultureInfo rejects throws, the error is ignored, and the
                ' next argument is tried.
                If param Like "??-??" Then
                    Try
                        Thread.CurrentThread.CurrentUICulture = New CultureInfo(param)
                        Exit Sub
                    Catch ex As Exception
                    End Try
                End If
            Next

        End Sub

        Private Sub MyApplication_UnhandledException(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.UnhandledExceptionEventArgs) Handles Me.UnhandledException
        End Sub
    End Class
End Namespace
