' Stand-in for the host's IntraSell_Net_Base.ModuleBuchVorgangDaten: reads a document from the database.
Imports MySql.Data.MySqlClient
Public Module ModuleBuchVorgangDaten
    ''' <summary>Fills the document, its lines (in their order) and its customer.</summary>
    Public Sub LadeVorgangNummer(ds As dsVorgaenge, typ As String, nummer As Integer)
        Lese("select * from buchvorgang where Typ=@Typ and Nummer=@Nummer", typ, nummer, ds.buchvorgang)
        Lese("select * from `buchvorgang-artikel` where Typ=@Typ and Nummer=@Nummer order by Id", typ, nummer, ds._buchvorgang_artikel)
        Lese("select a.* from ofadressen a join buchvorgang v on a.idnr=v.KundNr where v.Typ=@Typ and v.Nummer=@Nummer", typ, nummer, ds.ofadressen)
    End Sub

    ''' <summary>
    ''' One line per VAT rate of the document's lines, with net (Stk * Preis), VAT and gross, e.g.
    ''' "20% Netto 10.00 MwSt 2.00 Brutto 12.00".
    ''' </summary>
    Public Function MWSTTabelle(typ As String, nummer As Integer) As String
        Dim zeilen As New List(Of String)
        For Each row As DataRow In Lese("select MwSt, sum(Stk*Preis) as Netto from `buchvorgang-artikel` where Typ=@Typ and Nummer=@Nummer group by MwSt order by MwSt", typ, nummer).Rows
            Dim netto As Decimal = row("Netto"), mwst As Decimal = netto * row("MwSt") / 100
            zeilen.Add(String.Format(Globalization.CultureInfo.InvariantCulture, "{0:0.##}% Netto {1:0.00} MwSt {2:0.00} Brutto {3:0.00}", row("MwSt"), netto, mwst, netto + mwst))
        Next
        Return String.Join(Environment.NewLine, zeilen)
    End Function

    ''' <summary>Fills the rows of the query into table, a new one where it is Nothing.</summary>
    Private Function Lese(sql As String, typ As String, nummer As Integer, Optional table As DataTable = Nothing) As DataTable
        table = If(table, New DataTable)
        Using conn As New MySqlConnection(IntraSell_DLL.FunctionsDB.GetConnString())
            Dim cmd As New MySqlCommand(sql, conn)
            cmd.Parameters.AddWithValue("Typ", typ)
            cmd.Parameters.AddWithValue("Nummer", nummer)
            Call New MySqlDataAdapter(cmd).Fill(table)
        End Using
        Return table
    End Function
End Module
