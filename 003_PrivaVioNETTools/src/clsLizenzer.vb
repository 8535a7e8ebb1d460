' Holds one shared OleDb connection to the PrivaVio database and writes a program's list of enum
' names and values into tblProgFreiEnums. PrivaVioConn and InitPwDB both set the connection
' string, test it by opening and closing, and fall back to the built-in standard string when the
' opened connection does not report Open. SchreibeEnumsInPrivavioDB initialises the standard
' connection itself when neither was called first, then keeps the connection open for the duration
' of its writes.
Option Explicit On
Imports System.Data.Odbc
Imports System.Data.SqlClient
Imports System.Data.OleDb

''' <summary>
''' Klasse zur Kommunikation mit der PrivaVio-Datenbank
''' </summary>
Public Class clsLizenzer
    ''' <summary>
    ''' Built-in connection string, used as the default and as the fallback by both initialisers.
    ''' </summary>
    Const StdConnStr = "Data Source=\\dbserver.example\daten\PrivaVio\PrivaVio.mdb;" & _
      "Provider=Microsoft.Jet.OLEDB.4.0;Jet OLEDB:System database=\\dbserver.example\daten\PrivaVio\privavio.mdw;" & _
      "User ID=dbuser;Password=<password>;Jet OLEDB:Database Password=<database-password>"
    Private Shared MyPrivaVioConn As String
    ''' <summary>
    ''' The setter replaces the shared connection and tests it at once; connection errors only show
    ''' a message box and are not passed to the caller, so the stored string may be one that failed.
    ''' </summary>
    Public Shared Property PrivaVioConn() As String
        Get
            Return MyPrivaVioConn
        End Get
        Set(ByVal value As String)
            MyPrivaVioConn = value
            MyPrivaVioDB = New OleDbConnection(value)
            Try
                MyPrivaVioDB.Open()
                If MyPrivaVioDB.State <> ConnectionState.Open Then
                    MyPrivaVioConn = StdConnStr
                    MyPrivaVioDB.ConnectionString = MyPrivaVioConn
                    MyPrivaVioDB.Open()
                    If MyPrivaVioDB.State <> ConnectionState.Open Then
                        Throw New Exception("Keine Verbindung zur PrivaVio-Datenbank möglich!")
                    End If
                    ' The connection is closed after the test; callers open it again when they
                    ' need it.
                    MyPrivaVioDB.Close()
                Else
                    MyPrivaVioDB.Close()
                End If
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical)
            End Try
        End Set
    End Property
    Private Shared MyPrivaVioDB As OleDbConnection
    ''' <summary>
    ''' Speichern aller Module für die entsprechende Anwendung
    ''' </summary>
    ''' <param name="KeyProgNam">Name der entsprechenden Anwendung, zu der die Module gehören</param>
    ''' <param name="strEnums">Namen der Module, die gespeichert werden sollen</param>
    ''' <param name="valEnums">Werte der Enums, die gespeichert werden sollen</param>
    Public Shared Function SchreibeEnumsInPrivavioDB(ByVal KeyProgNam As String, ByVal strEnums As String(), ByVal valEnums As Integer()) As Boolean
        If MyPrivaVioDB Is Nothing Then InitPwDB(clsLizenzer.StdConnStr)
        ' Existing rows of the program are deleted first, so each call replaces its whole list
        ' rather than adding to it.
        Dim Com As New OleDbCommand("DELETE FROM tblProgFreiEnums WHERE KeyProgName = ?", MyPrivaVioDB)
        Com.Parameters.AddWithValue("KeyProgName", KeyProgNam)
        MyPrivaVioDB.Open()

        Com.ExecuteNonQuery()
        Com.Parameters.Clear()
        ' OleDb binds ? placeholders by position, so the parameters must be added in the column
        ' order of the VALUES list.
        Com.CommandText = "INSERT INTO tblProgFreiEnums (KeyProgName, EnumBezeichnung, EnumWert, Stand) " & _
                            "VALUES(?,?,?,?)"
        With Com.Parameters
            .Add("KeyProgName", OleDbType.VarWChar)
            .Add("EnumBezeichnung", OleDbType.VarWChar)
            .Add("EnumWert", OleDbType.Integer)
            .Add("Stand", OleDbType.Date)
        End With

        ' strEnums and valEnums are paired by index; valEnums needs at least as many entries as
        ' strEnums, otherwise indexing fails partway through the inserts.
        For i As Int32 = 0 To strEnums.Length - 1
            With Com.Parameters
                .Item("KeyProgName").Value = KeyProgNam
                .Item("EnumBezeichnung").Value = strEnums(i)
                .Item("EnumWert").Value = valEnums(i)
                ' Each row gets the time of its own insert as Stand.
                .Item("Stand").Value = Now
            End With
            Com.ExecuteNonQuery()
        Next
        MyPrivaVioDB.Close()
    End Function
    ''' <summary>
    ''' Unlike the PrivaVioConn setter, failures are rethrown, carrying only the original message.
    ''' </summary>
    Public Shared Sub InitPwDB(Optional ByVal Conn As String = StdConnStr)
        MyPrivaVioConn = Conn
        MyPrivaVioDB = New OleDbConnection(Conn)
        Try
            MyPrivaVioDB.Open()
            If MyPrivaVioDB.State <> ConnectionState.Open Then
                MyPrivaVioConn = StdConnStr
                MyPrivaVioDB.ConnectionString = MyPrivaVioConn
                MyPrivaVioDB.Open()
                If MyPrivaVioDB.State <> ConnectionState.Open Then
                    Throw New Exception("Keine Verbindung zur PrivaVio-Datenbank möglich!")
                End If
                MyPrivaVioDB.Close()
            Else
                MyPrivaVioDB.Close()
            End If
        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try
    End Sub
End Class
