''' <summary>
''' Wird als Hilfe für Arrays verwendet,
''' um schein zu sein
''' </summary>
''' <remarks></remarks>
Public Class clsArrayHelper

    ''' <summary>
    ''' Sorts rows, each given as an Object array, by several columns. The rows are filed into a
    ''' tree with one level per sort column. Each level keys its children in a SortedList ordered by
    ''' a Sorter, so reading the leaves in key order yields the sorted rows. A leaf appends rows as
    ''' they arrive, so rows that are equal on every sort column keep their input order.
    ''' </summary>
    Public Class MultiSort

        Private SortArray() As SortSpaltenDetail
        Private Werte As List(Of Object())
        Private SListe As SortierteSpalte
        ''' <summary>
        ''' The caller's list is kept by reference and read only; Sort returns a new list.
        ''' </summary>
        Public Sub New(ByVal SortArray() As SortSpaltenDetail, ByVal Werte As List(Of Object()))
            Me.SortArray = SortArray
            Me.Werte = Werte

        End Sub

        ''' <summary>
        ''' Each element must be an Object array, because each one is one row.
        ''' </summary>
        Public Sub New(ByVal SortArray() As SortSpaltenDetail, ByVal Werte As Object())
            Me.SortArray = SortArray
            Me.Werte = New List(Of Object())
            Dim x As Object()
            For Each x In Werte
                Me.Werte.Add(x)
            Next

        End Sub

        ''' <summary>
        ''' Sorts ascending by every field of the first row, in field order: with three fields, rows
        ''' are ordered by field 0, ties by field 1, then by field 2. An empty Werte throws at
        ''' Werte(0).
        ''' </summary>
        Public Sub New(ByVal Werte As Object())
            Dim SortCol As New List(Of SortSpaltenDetail)
            For a As Integer = 0 To CType(Werte(0), Object()).Length - 1
                SortCol.Add(New SortSpaltenDetail(a))
            Next
            Me.SortArray = SortCol.ToArray
            'Ohne Werte hat es keinen Sinn also checken wir das im aufrufenden Client
            Me.Werte = New List(Of Object())
            Dim x As Object()
            For Each x In Werte
                Me.Werte.Add(x)
            Next
        End Sub


        ''' <summary>
        ''' Works like the array overload but keeps the caller's list by reference.
        ''' </summary>
        Public Sub New(ByVal Werte As List(Of Object()))
            Dim SortCol As New List(Of SortSpaltenDetail)
            For a As Integer = 0 To Werte(0).Length - 1
                SortCol.Add(New SortSpaltenDetail(a))
            Next
            Me.SortArray = SortCol.ToArray
            Me.Werte = Werte
        End Sub

        Public Function [Sort]() As List(Of Object())
            ' A new tree is built on each call, so calling Sort again after the list changes gives
            ' a fresh result.
            Me.SListe = New SortierteSpalte(0, SortArray)
            Dim I As Object()
            For Each I In Werte
                SListe.Add(I)
            Next
            Dim l As New List(Of Object())
            ' Without sort columns the root is a leaf, and the rows keep their order.
            If SListe.SList Is Nothing Then l.AddRange(Werte) Else GibWerteListe(SListe, l)
            Return l
        End Function
        ''' <summary>
        ''' Walks the tree depth first. Inner nodes have Werte Nothing and a SList; leaves hold the
        ''' rows, and they are emitted in each level's key order.
        ''' </summary>
        Private Sub GibWerteListe(ByVal Spw As SortierteSpalte, ByVal l As List(Of Object()))
            Dim sl As SortierteSpalte
            For Each sl In Spw.SList.Values
                If sl.Werte Is Nothing Then
                    GibWerteListe(sl, l)
                Else
                    Dim i As Object()
                    For Each i In sl.Werte
                        l.Add(i)
                    Next
                End If
            Next
        End Sub


        ''' <summary>
        ''' Describes one sort column: the field index, whether the order is reversed, and an
        ''' optional type to convert values to before comparing.
        ''' </summary>
        Public Class SortSpaltenDetail

            Private myIndex As Integer = 0
            Private myAbwärts As Boolean = False
            Private myDataType As System.Type

            Public Property Index() As Integer
                Get
                    Return myIndex
                End Get
                Set(ByVal value As Integer)
                    myIndex = value
                End Set
            End Property

            Public Property Abwärts() As Boolean
                Get
                    Return myAbwärts
                End Get
                Set(ByVal value As Boolean)
                    myAbwärts = value
                End Set
            End Property

            Public Property DataType() As System.Type
                Get
                    ' A DataType of Nothing reads back as Object, which Sorter treats as meaning
                    ' no conversion.
                    If Me.myDataType Is Nothing Then Return GetType(Object)
                    Return Me.myDataType
                End Get
                Set(ByVal value As System.Type)
                    Me.myDataType = value
                End Set
            End Property

            Public Sub New(ByVal Index As Integer, Optional ByVal Abwärts As Boolean = False, Optional ByVal DataType As System.Type = Nothing)
                Me.Index = Index
                Me.Abwärts = Abwärts
                Me.DataType = DataType
            End Sub

        End Class

        ''' <summary>
        ''' A tree node at depth SortIndex. It groups incoming rows by the value of the field for
        ''' column SortIndex, and once depth reaches the column count it stores the rows themselves.
        ''' </summary>
        Private Class SortierteSpalte
            Public Shared ReadOnly LeerWert As New Object
            Public SList As SortedList(Of Object, SortierteSpalte)
            Public Werte As List(Of Object()) = Nothing
            Private SortIndex As Integer
            Private SortSpaltenArray() As SortSpaltenDetail

            ''' <summary>
            ''' With two columns, the row {"b", 1} goes from the root under key "b", then under key
            ''' 1, and is stored in the depth-2 node's Werte.
            ''' </summary>
            Public Sub Add(ByVal Werte() As Object)
                If (Not Me.SortSpaltenArray Is Nothing) AndAlso (Me.SortIndex <= (Me.SortSpaltenArray.Length - 1)) Then
                    Dim indx As Integer = Me.SortSpaltenArray(Me.SortIndex).Index
                    ' SortedList takes no Nothing key, so an empty value is keyed by LeerWert.
                    Dim key As Object = If(Werte(indx), LeerWert)
                    If Me.SList.ContainsKey(key) = False Then
                        Me.SList.Add(key, New SortierteSpalte(Me.SortIndex + 1, Me.SortSpaltenArray))
                    End If
                    Me.SList(key).Add(Werte)
                Else
                    If Me.Werte Is Nothing Then
                        Me.Werte = New List(Of Object())
                    End If
                    Me.Werte.Add(Werte)
                End If
            End Sub

            Public Sub New(ByVal StartIndex As Integer, ByVal SortSpaltenArray() As SortSpaltenDetail)
                Me.SortIndex = StartIndex
                Me.SortSpaltenArray = SortSpaltenArray
                ' SList is created only while StartIndex is below the column count. A node at the
                ' last depth keeps SList Nothing and acts as a leaf, and Sort depends on this for
                ' an empty column array.
                If (Not Me.SortSpaltenArray Is Nothing) AndAlso (SortSpaltenArray.Length > StartIndex) Then
                    Me.SList = New SortedList(Of Object, SortierteSpalte)(New Sorter(SortSpaltenArray(StartIndex).Abwärts, SortSpaltenArray(StartIndex).DataType))
                End If
            End Sub
        End Class

        Private Class Sorter
            Implements IComparer(Of Object)

            Private Abwärts As Boolean
            Private DataType As Type
            Public Sub New(ByVal Abwärts As Boolean, ByVal Typ As Type)
                Me.Abwärts = Abwärts
                Me.DataType = Typ
            End Sub

            ''' <summary>
            ''' Compares late-bound, as DataType when one is set; LeerWert compares as Nothing. If the
            ''' comparison throws, for example on mismatched types, the values count as equal.
            ''' SortedList then treats them as the same key, and their rows end up in one group.
            ''' </summary>
            Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer(Of Object).Compare
                Dim Vgl As Integer = 0
                If x Is SortierteSpalte.LeerWert Then x = Nothing
                If y Is SortierteSpalte.LeerWert Then y = Nothing
                Try
                    ' With DataType Integer, "10" and "9" are converted first and compare as 10 >
                    ' 9; without conversion, strings compare as text, where "10" sorts before "9".
                    If Not Me.DataType Is GetType(Object) Then x = CTypeDynamic(x, Me.DataType) : y = CTypeDynamic(y, Me.DataType)
                    If x < y Then
                        Vgl = -1
                    ElseIf x = y Then
                        Vgl = 0
                    ElseIf x > y Then
                        Vgl = 1
                    End If
                Catch ex As System.Exception
                    Vgl = 0
                End Try

                ' Negating the result reverses the key order of this column only, so columns can
                ' mix ascending and descending order.
                If Me.Abwärts = True Then Vgl *= -1
                Return Vgl
            End Function
        End Class


    End Class


End Class
