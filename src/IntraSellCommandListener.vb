''' <summary>
''' Listens on the global command-request event and answers a vorgang command asking to print
''' barcodes by showing a BarcodesDrucken form filled with that command's Typ and Nummer. Init must
''' run first: it initialises the vorgang with the database connection string and attaches the
''' handler, and Destroy detaches it again.
''' </summary>
Public Class IntraSellCommandListener
    Private vorgang As New IntraSell_DLL.IntraSellVorgang
    ''' <summary>
    ''' Shared, so the handler is attached once per process until Destroy detaches it; a later Init
    ''' attaches it again.
    ''' </summary>
    Private Shared InitDone As Boolean = False

    Public Sub New()

    End Sub

    Public Sub Init()
        If InitDone = False Then
            vorgang.Init(IntraSell_DLL.FunctionsDB.GetConnString)
            AddHandler IntraSell_Net_Base.ModuleGlobal.CommandRequestEvent, AddressOf CommandRequestHandler
            InitDone = True
        End If

    End Sub

    Public Sub Destroy()
        RemoveHandler IntraSell_Net_Base.ModuleGlobal.CommandRequestEvent, AddressOf CommandRequestHandler
        InitDone = False

    End Sub

    Public Sub CommandRequestHandler(cmd As IntraSell_Net_Base.IntraSellCommand)
        Try
            IntraSell_DLL.ModuleLog.WriteLog("CommandRequestHandler cmd: " & cmd.Serialize)
            ' Any other command type, or a vorgang command other than DRUCKE_BARCODE, is logged
            ' and otherwise ignored.
            If TypeOf cmd Is IntraSell_Net_Base.IntraSellVorgangCommand Then
                If cmd.command = IntraSell_Net_Base.IntraSellCommands.DRUCKE_BARCODE Then
                    Dim form As New BarcodesDrucken
                    form.Typ = CType(cmd, IntraSell_Net_Base.IntraSellVorgangCommand).Typ
                    form.Nummer = CType(cmd, IntraSell_Net_Base.IntraSellVorgangCommand).Nummer
                    form.Show()

                End If
            End If

        Catch ex As Exception
            ' Every exception, including one from Serialize or the form, is logged and swallowed
            ' here, so it does not propagate to whoever raised the event.
            IntraSell_DLL.ModuleLog.WriteLog("CommandRequestHandler Fehler: " & ex.Message)
            IntraSell_DLL.ModuleLog.WriteLog(ex)
        End Try
    End Sub

End Class
