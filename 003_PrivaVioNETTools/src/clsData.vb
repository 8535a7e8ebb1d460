''' <summary>
''' Copies rows between two DataSets, matching tables and columns by name. For each source table
''' that has a table of the same name in the destination, GibGleicheSpalten collects the column
''' names found in both tables. Each source row is then copied into a new destination row, field by
''' field for those columns only. Tables with no common column are skipped. A row whose copy or
''' Rows.Add throws is left out, and the loop goes on with the next row. At the end AcceptChanges
''' marks every destination row as Unchanged, so the copied rows will not show up as additions.
''' Passing the same instance twice, or any other error, ends in an ApplicationException that
''' carries only the original message.
''' </summary>
Public Class clsData
    ''' <summary>
    ''' kopiert alle gleichnamigen Tabellen und Spalten aus srcds in destds,
    ''' dabei werden nur gleichnamige Tabelleen,Spalten über einen PK und FK beziehung
    ''' verfügt
    ''' </summary>
    ''' <param name="srcds">Quelle</param>
    ''' <param name="destds">ziel</param>
    ''' <remarks></remarks>
    Public Shared Sub CopyDataSets(ByVal srcds As DataSet, ByVal destds As DataSet)
        Try
            If srcds Is destds Then Throw New ApplicationException("Source and destination must be different!")
            If (Not TypeOf srcds Is DataSet) Or (Not TypeOf destds Is DataSet) Then Throw New ApplicationException("Source and destination must be of type dataset!")
            Dim tab As DataTable
            For Each tab In srcds.Tables
                '---------------------------
                If destds.Tables.Contains(tab.TableName) Then
                    '------------------------------------------
                    'so jetzt hätten wir zwei Tabellen die den selben Namen haben
                    '------------------------------------------
                    Dim destTab As DataTable = destds.Tables(tab.TableName)
                    '-------------------------------------
                    'checken welche Spalten gleichen Namens sind
                    '-------------------------------------
                    Dim Colls As List(Of String) = GibGleicheSpalten(tab, destTab)
                    If Colls.Count > 0 Then
                        Dim r As DataRow
                        For Each r In tab.Rows
                            Dim newRow As DataRow
                            Try
                                newRow = destTab.NewRow
                                Dim co As String
                                For Each co In Colls
                                    newRow(co) = r(co)
                                Next
                                destTab.Rows.Add(newRow)
                            Catch ex As Exception

                            End Try
                        Next
                    End If
                End If
            Next
            destds.AcceptChanges()
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Sub

    Private Shared Function GibGleicheSpalten(ByVal srctab As DataTable, ByVal desttab As DataTable) As List(Of String)
        Dim Colls As New List(Of String)
        Try
            Dim crow As DataColumn
            For Each crow In srctab.Columns
                If desttab.Columns.Contains(crow.ColumnName) Then
                    Colls.Add(crow.ColumnName)
                End If
            Next
        Catch ex As Exception

        End Try
        Return Colls
    End Function
End Class
