''' <summary>
''' Typed DataSet of the barcode window, hand-written: one ArtikelChargen row for each line of the
''' document. Drucken holds the text "True" or "False".
''' </summary>
Public Class dsArtikelBarcodes
    Inherits DataSet

    ''' <summary>
    ''' Created together with the DataSet. The constructor adds this same instance to Tables, so the
    ''' property and a lookup of Tables("ArtikelChargen") give one table.
    ''' </summary>
    Public ReadOnly Property ArtikelChargen As New ArtikelChargenDataTable

    Public Sub New()
        Tables.Add(ArtikelChargen)
    End Sub

    Public Class ArtikelChargenDataTable
        Inherits DataTable

        Public Sub New()
            MyBase.New("ArtikelChargen")
            ' These six columns get no type, so DataTable makes them String columns. Drucken
            ' therefore stores text, not a Boolean.
            For Each name In {"ArtNr", "EAN", "Bezeichnung", "Hersteller", "Barcode", "Drucken"}
                Columns.Add(name)
            Next
            ' Stk is the only typed column, so a value set on it must convert to Integer or the
            ' set throws.
            Columns.Add("Stk", GetType(Integer))
        End Sub

        ''' <summary>
        ''' With GetRowType below, this makes every row the table builds an ArtikelChargenRow, so
        ''' any of its rows can be cast to that type for the typed properties.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(builder As DataRowBuilder) As DataRow
            Return New ArtikelChargenRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Type
            Return GetType(ArtikelChargenRow)
        End Function
    End Class

    Public Class ArtikelChargenRow
        Inherits DataRow

        Friend Sub New(builder As DataRowBuilder)
            MyBase.New(builder)
        End Sub

        Public Property ArtNr As String
            Get
                ' The column value comes back as Object and VB converts it to String on return. A
                ' DBNull value, such as a column never filled, makes that conversion throw
                ' InvalidCastException.
                Return Me("ArtNr")
            End Get
            Set(value As String)
                Me("ArtNr") = value
            End Set
        End Property

        Public Property EAN As String
            Get
                Return Me("EAN")
            End Get
            Set(value As String)
                Me("EAN") = value
            End Set
        End Property

        Public Property Bezeichnung As String
            Get
                Return Me("Bezeichnung")
            End Get
            Set(value As String)
                Me("Bezeichnung") = value
            End Set
        End Property

        Public Property Hersteller As String
            Get
                Return Me("Hersteller")
            End Get
            Set(value As String)
                Me("Hersteller") = value
            End Set
        End Property

        Public Property Barcode As String
            Get
                Return Me("Barcode")
            End Get
            Set(value As String)
                Me("Barcode") = value
            End Set
        End Property

        Public Property Stk As Integer
            Get
                ' Stk is an Integer column, so the value converts directly. A row whose Stk is
                ' DBNull throws here like the string getters.
                Return Me("Stk")
            End Get
            Set(value As Integer)
                Me("Stk") = value
            End Set
        End Property

        Public Property Drucken As String
            Get
                Return Me("Drucken")
            End Get
            Set(value As String)
                Me("Drucken") = value
            End Set
        End Property
    End Class
End Class
