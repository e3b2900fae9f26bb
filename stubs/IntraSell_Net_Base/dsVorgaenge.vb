' Stand-in for the host's typed DataSet dsVorgaenge, hand-written: a document, its lines and its
' customer. The columns are those of the tables that ModuleBuchVorgangDaten reads.
Public Class dsVorgaenge
    Inherits DataSet

    Public ReadOnly buchvorgang As New buchvorgangDataTable
    Public ReadOnly _buchvorgang_artikel As New DataTable("buchvorgang-artikel")
    Public ReadOnly ofadressen As New DataTable("ofadressen")

    Public Sub New()
        Tables.AddRange({buchvorgang, _buchvorgang_artikel, ofadressen})
    End Sub

    Public Class buchvorgangDataTable
        Inherits DataTable

        Public Sub New()
            MyBase.New("buchvorgang")
        End Sub

        Protected Overrides Function NewRowFromBuilder(builder As DataRowBuilder) As DataRow
            Return New buchvorgangRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Type
            Return GetType(buchvorgangRow)
        End Function
    End Class

    Public Class buchvorgangRow
        Inherits DataRow

        Friend Sub New(builder As DataRowBuilder)
            MyBase.New(builder)
        End Sub

        Public ReadOnly Property Zustellzeit As String
            Get
                Return Me("Zustellzeit")
            End Get
        End Property

        Public ReadOnly Property ZustellzeitBestaetigt As String
            Get
                Return Me("ZustellzeitBestaetigt")
            End Get
        End Property

        Public ReadOnly Property System As String
            Get
                Return Me("System")
            End Get
        End Property

        Public Function IsZustellzeitNull() As Boolean
            Return IsNull("Zustellzeit")
        End Function

        Public Function IsZustellzeitBestaetigtNull() As Boolean
            Return IsNull("ZustellzeitBestaetigt")
        End Function
    End Class
End Class
