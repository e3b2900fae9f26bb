Imports IntraSell_Net_Base
Imports IntraSell_Net_Reports

''' <summary>
''' The host's part: starts the library as the host program does, for one job of the command line:
''' barcodes TYP NUMMER | kassabeleg TYP NUMMER FILENAME [QRPNG] | analyse
''' </summary>
Module Program
    Sub Main(args As String())
        Dim listener As New IntraSellCommandListener
        listener.Init()
        Select Case args(0)
            Case "barcodes"
                ModuleGlobal.RaiseCommandRequest(New IntraSellVorgangCommand With {.command = IntraSellCommands.DRUCKE_BARCODE, .Typ = args(1), .Nummer = args(2)})
            Case "kassabeleg"
                Call New ReportPrinter().PrintKassabelegStandard(args(1), args(2), args(3), If(args.Length > 4, args(4), Nothing))
            Case "analyse"
                Dim analyse As New Analyse
                analyse.AnalyseProduktfolgen()
                If analyse.StartTuppel IsNot Nothing Then Zeige(analyse.StartTuppel, 0)
        End Select
        ' The message loop runs while a window of the library is open.
        While Application.OpenForms.Count > 0
            Application.DoEvents()
            Threading.Thread.Sleep(50)
        End While
        listener.Destroy()
    End Sub

    ''' <summary>One line a node: its ArtNr indented by depth, its Gewichtung and Rechnungen.</summary>
    Sub Zeige(node As Analyse.Tuppel, tiefe As Integer)
        Console.WriteLine("{0}{1} Gewichtung {2} Rechnungen {3}", New String(" "c, tiefe * 2), node.ArtNr, node.Gewichtung, String.Join(",", CType(node.Rechnungen, List(Of Integer))))
        For Each folger As Analyse.Tuppel In node.Folgt
            Zeige(folger, tiefe + 1)
        Next
    End Sub
End Module
