Public Class Analyse

    Dim settings = New IntraSell_DLL.ClassSettings

    ''' <summary>
    ''' Node of the product sequence graph: one article, the nodes that follow it, a weight starting
    ''' at 0, and the document numbers it appeared on.
    ''' </summary>
    Class Tuppel
        Public ArtNr
        Public Folgt = New List(Of Tuppel)
        Public Gewichtung = 0
        Public Rechnungen = New List(Of Integer)
    End Class

    Public StartTuppel As Tuppel

    Public Sub AnalyseProduktfolgen()


        Dim conn As MySql.Data.MySqlClient.MySqlConnection
        Dim command As MySql.Data.MySqlClient.MySqlCommand
        conn = New MySql.Data.MySqlClient.MySqlConnection(settings.Read("intrasell_daten_2_ConnectionString"))
        Debug.Write("Open " & conn.ConnectionString)
        conn.Open()

        ' Ordering by Nummer keeps all lines of one document next to each other.
        Dim commandText As String = "select Nummer, ArtNr from `buchVorgang-Artikel` where Typ ='AR' Order by Nummer"
        command = New MySql.Data.MySqlClient.MySqlCommand(commandText, conn)

        Try
            Dim records = IntraSell_DLL.ModuleCommons.OpenRecordsetInMemory(command)
            For Each d In records.Rows
                AddToGraph(d("ArtNr"), d("Nummer"))
            Next

        Finally
            command.Connection.Close()
        End Try

    End Sub

    Public Sub AddToGraph(ArtNr, Nummer)

        ' The first row read becomes the start node.
        If StartTuppel Is Nothing Then
            StartTuppel = New Tuppel With {.ArtNr = ArtNr}

            StartTuppel.Rechnungen.Add(Nummer)

        Else

            ' Walk along the followers that already carry this document's Nummer to the last node
            ' of this document, the start node itself where none does.
            Dim p = StartTuppel
            Dim naechster = StartTuppel
            While Not naechster Is Nothing
                p = naechster
                naechster = Nothing
                For Each t As Tuppel In p.Folgt
                    If t.Rechnungen.Contains(Nummer) Then
                        naechster = t
                    End If
                Next
            End While
            ' Among that node's followers, the node of this ArtNr (a new one where there is none)
            ' gains weight and this document's Nummer.
            Dim folger As Tuppel = Nothing
            For Each t As Tuppel In p.Folgt
                If t.ArtNr = ArtNr Then folger = t
            Next
            If folger Is Nothing Then
                folger = New Tuppel With {.ArtNr = ArtNr}
                p.Folgt.Add(folger)
            End If
            folger.Gewichtung += 1
            folger.Rechnungen.Add(Nummer)

        End If


    End Sub

End Class
