Imports System.IO
Imports MySql.Data.MySqlClient

' Windows Forms under Mono is not thread-safe: one test at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Seeds the MySQL tables through Query and watches printer output through the PDF folder, the log
''' file and the open forms.
''' </summary>
Module TestHelpers
    ''' <summary>Runs sql with the values as @p0, @p1, ...</summary>
    Function Query(sql As String, ParamArray values() As Object) As DataTable
        Dim cmd As New MySqlCommand(sql)
        For i = 0 To values.Length - 1
            ' Nothing is sent as DBNull.Value, so optional helper arguments left out are written
            ' as SQL NULL.
            cmd.Parameters.AddWithValue("p" & i, If(values(i), DBNull.Value))
        Next
        Return IntraSell_DLL.ModuleCommons.OpenRecordsetInMemory(cmd)
    End Function

    Sub Artikel(artNr As Integer, barcode As String)
        ' Supplier 1 is written first because every article made here has herstellernr 1.
        Query("replace into lieferantenadressen (idnr, Firma) values (@p0, @p1)", 1, "Herst")
        ' EAN is "900" plus the number, for example 9201 gives 9009201, and the price is always
        ' 9.9.
        Query("replace into grartikel (ArtNr, Bezeichnung, EAN, Barcode, herstellernr, Preis) values (@p0, @p1, @p2, @p3, @p4, @p5)",
              artNr, "Artikel " & artNr, "900" & artNr, barcode, 1, 9.9)
    End Sub

    ''' <summary>A new document typ-nummer (customer 1) without lines.</summary>
    Sub Vorgang(typ As String, nummer As Integer, Optional zustellzeit As String = Nothing, Optional bestaetigt As String = Nothing, Optional system As String = Nothing)
        ' Replace into touches only the header, so the old lines are deleted first and a reused
        ' number starts empty.
        Query("delete from `buchvorgang-artikel` where Typ=@p0 and Nummer=@p1", typ, nummer)
        Query("replace into buchvorgang (Typ, Nummer, KundNr, Zustellzeit, ZustellzeitBestaetigt, System) values (@p0, @p1, @p2, @p3, @p4, @p5)",
              typ, nummer, 1, zustellzeit, bestaetigt, system)
        ' Customer 1 gets an address row, since every document made here has KundNr 1.
        Query("replace into ofadressen (idnr, Name) values (@p0, @p1)", 1, "Kunde Eins")
    End Sub

    Sub Zeile(typ As String, nummer As Integer, artNr As Integer, stk As Integer, Optional referenz As String = Nothing)
        ' A plain insert, so two calls add two lines; each line costs 10 at MwSt 20.
        Query("insert into `buchvorgang-artikel` (Typ, Nummer, ArtNr, Bezeichnung, Stk, Preis, MwSt, Referenz) values (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7)",
              typ, nummer, artNr, "Zeile " & artNr, stk, 10, 20, referenz)
    End Sub

    ReadOnly PdfFolder As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "PDF")

    Function PdfCount() As Integer
        ' A missing folder counts as 0 PDFs.
        Return If(Directory.Exists(PdfFolder), Directory.GetFiles(PdfFolder, "*.pdf").Length, 0)
    End Function

    ''' <summary>
    ''' The PDFs that the printer made since before: waits up to 60 s for expected of them, then
    ''' 3 s more, so that one too many shows as well.
    ''' </summary>
    Function NewPdfs(before As Integer, expected As Integer) As Integer
        Dim until = Now.AddSeconds(60)
        ' Polls every 200 ms until the expected count is reached or 60 s pass: with before 5 and
        ' expected 1 it stops at 6, and with expected 0 it stops at once.
        While PdfCount() < before + expected AndAlso Now < until
            Threading.Thread.Sleep(200)
        End While
        Threading.Thread.Sleep(3000)
        ' The difference can exceed expected, or fall short if the deadline passed.
        Return PdfCount() - before
    End Function

    Function LogText() As String
        Dim file = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "IntraSell.log")
        ' A missing log gives an empty string.
        Return If(IO.File.Exists(file), IO.File.ReadAllText(file), "")
    End Function

    Function Find(Of T As Control)(form As Form, name As String) As T
        ' Searches nested controls too, and a name with no match makes indexing the empty result
        ' throw.
        Return CType(form.Controls.Find(name, True)(0), T)
    End Function

    Function OpenForm(Of T As Form)() As T
        ' Gives the most recently opened form of that type, or Nothing if none is open.
        Return Application.OpenForms.OfType(Of T)().LastOrDefault()
    End Function

    Sub CloseForms()
        ' ToList copies the forms first because each Close removes a form from OpenForms during
        ' the loop.
        For Each form In Application.OpenForms.Cast(Of Form)().ToList()
            form.Close()
        Next
    End Sub
End Module
