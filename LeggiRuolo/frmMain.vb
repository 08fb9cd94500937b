''' <summary>
''' Main window of the program. On load it applies version updates, builds one menu entry per
''' municipal license, fills the user, build and license labels, and then starts a background worker
''' that polls for commands sent by other products. Choosing a license entry puts that license in
''' use, rebuilds both database connections and applies updates again; the same path runs at load
''' for the entry whose database matches the open connection. Each command the worker reads gets a
''' new thread, which marshals onto the UI thread to open frmEsplora or bring the window forward.
''' The Disconnetti flag decides whether closing shows the login form again or ends the program.
''' </summary>
Public Class frmMain

    ''' <summary>
    ''' Set only by a confirmed Logout in Esci_Click, and read in FormClosing to choose between
    ''' showing the login form again and closing it.
    ''' </summary>
    Private Disconnetti As Boolean = False

#Region "Menu"
#Region "File"

    Private Sub EsciToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EsciToolStripMenuItem.Click
        Me.Close()
    End Sub

#End Region
#Region "Form Load"
    Private Sub frmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Updates are applied before licenses and connections are set up; a failure ends the program.
        EseguiAggiornamentiVersione()

        ' Runs before the labels are filled. For the license that matches the open database, it
        ' already puts that license in use, reconnects and sets lblLicenzaSelezionata.
        InizializzaLicenzeComuni()
        InizializzaInformazioniVersioneLicenzaUtente()

        ' Started last, so no external command is handled before updates, licenses and labels are
        ' in place.
        Me.bckComandi.RunWorkerAsync()
    End Sub
    ''' <summary>
    ''' Called at load and after every license switch. Any exception from Applica shows its message
    ''' and ends the process with exit code 1, so a caller never continues after a failed update.
    ''' </summary>
    Sub EseguiAggiornamentiVersione()
        Try
            AggiornamentiVersione.Applica()
        Catch ex As System.Exception
            MessageBox.Show("La procedura di applicazione degli aggiornamenti non è riuscita, il software verrà chiuso, dettagli:" & ex.Message)
            ' Ends at once: under Mono Application.Exit, called while frmMain is being shown, leaves it open.
            Environment.Exit(1)
        End Try
    End Sub
    Sub InizializzaInformazioniVersioneLicenzaUtente()
        ' The timestamp is taken once at load and is not refreshed afterwards.
        lblDescrizioneLogIn.Text = "Utente attualmente connesso:" & Sicurezza.Username & " in data " & Date.Now.ToString
        Me.Text = "Leggi Ruolo  v. 4.1 Build " & AggiornamentiVersione.BUILD

        ' Both branches show CurrentSerialInfo.Comune in upper case. Only the prefix differs,
        ' depending on whether the configuration lists per-municipality licenses.
        If LicenseManager.ProductConfiguration.Current.ElencoLicenzeComune.Count > 0 Then
            lblInfoLicenza.Text = "Prodotto concesso in licenza a: " + LicenseManager.License.CurrentSerialInfo.Comune.ToUpper
        Else
            lblInfoLicenza.Text = "Prodotto concesso in licenza al Comune di: " + LicenseManager.License.CurrentSerialInfo.Comune.ToUpper
        End If
    End Sub

#End Region
#Region "Licenza"

    Private Sub itemLicenza_Sub_Click(ByVal sender As Object, ByVal e As EventArgs)
        ' Unchecks every entry already in the dropdown so that only the clicked one stays checked.
        ' Each item is cast to ToolStripMenuItem, and InizializzaLicenzeComuni fills the dropdown
        ' only with that type.
        For Each item As ToolStripMenuItem In tlsiLicenza.DropDownItems
            item.Checked = False
        Next

        DirectCast(sender, ToolStripMenuItem).Checked = True

        ' The Tag holds the LicenzaComune attached when the entry was built. The order matters:
        ' the license is put in use first, then both connections are rebuilt, the label reads the
        ' new LicenzaUtilizzata, and updates run again, exiting the process if they fail.
        DirectCast(DirectCast(sender, ToolStripMenuItem).Tag, LicenseManager.ProductConfiguration.LicenzaComune).Utilizza()

        Dichiarazioni.InizializzaConnessioneDatabase()
        Dichiarazioni.InizializzaConnessioneDatabaseProdotti()

        SettaInformazioniLicenzaSelezionata()
        EseguiAggiornamentiVersione()
    End Sub
    Sub InizializzaLicenzeComuni()
        ' With no per-municipality licenses, the menu and the selected-license label are hidden
        ' and no license is selected here.
        If LicenseManager.ProductConfiguration.Current.ElencoLicenzeComune.Count = 0 Then
            tlsiLicenza.Visible = False
            lblLicenzaSelezionata.Visible = False
        Else
            tlsiLicenza.Visible = True
            lblLicenzaSelezionata.Visible = True
            For Each licenza As LicenseManager.ProductConfiguration.LicenzaComune In LicenseManager.ProductConfiguration.Current.ElencoLicenzeComune
                Dim menu As New ToolStripMenuItem
                menu.Text = licenza.NomeComune
                menu.Tag = licenza

                ' The entry whose database name equals the open one is selected at once by calling
                ' the click handler directly. At that moment the entry is not yet in the dropdown,
                ' so the uncheck loop only touches entries added earlier. For example, with three
                ' licenses and a match on the second, the first stays unchecked, the second is
                ' checked, and the third is added unchecked.
                If Dichiarazioni.DB.DatabaseName = licenza.NomeDataBase Then
                    menu.Checked = True
                    itemLicenza_Sub_Click(menu, New EventArgs)
                End If

                ' The handler is attached after the direct call, so that call is not doubled;
                ' later user clicks go through the same path.
                AddHandler menu.Click, AddressOf itemLicenza_Sub_Click
                tlsiLicenza.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {menu})
            Next
        End If
    End Sub

    Sub SettaInformazioniLicenzaSelezionata()
        ' LicenzaUtilizzata is Nothing until a license has been put in use, and in that case the
        ' label is blanked.
        If LicenseManager.ProductConfiguration.Current.LicenzaUtilizzata Is Nothing Then
            lblLicenzaSelezionata.Text = ""
        Else
            lblLicenzaSelezionata.Text = "Licenza Selezionata: " + LicenseManager.ProductConfiguration.Current.LicenzaUtilizzata.NomeComune.ToUpper
        End If
    End Sub
#End Region
#Region "Sicurezza"
    Private Sub CambioPasswordToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CambioPasswordToolStripMenuItem.Click
        Dim x As New frmModificaPassword
        x.ShowDialog()
    End Sub
#End Region

#Region "Info?"
    Private Sub InformazioniSulProgrammaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InformazioniSulProgrammaToolStripMenuItem.Click
        Dim X As New frmInfo
        X.ShowDialog()
    End Sub

#End Region


#End Region

#Region "Start and close form"
    Private Sub Esci_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEsci.Click
        ' Disconnetti is set only on Yes, and before Close, so FormClosing sees it.
        If MessageBox.Show("Si è sicuri di voler disconnettere?", "Attezione", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
            Disconnetti = True
            Me.Close()
        End If
    End Sub
    Private Sub frmMain_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Only the Logout button sets Disconnetti, so closing from the menu or the window ends the
        ' whole application: closing the hidden login form, the main form, ends the message loop
        ' (Application.Exit here would raise FormClosing again under Mono).
        If Disconnetti Then
            RisorseGlobali.frmLogIn.Visible = True
        Else
            RisorseGlobali.frmLogIn.Close()
        End If
    End Sub
#End Region

#Region "Import flussi"
    'Controlla Aggiornamenti
    Private Sub btnControllaAggiornamenti_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnControllaAggiornamenti.Click
        Try
            Dim classeaggiornamento As New Updater.Classi.Aggiornamento

            ' Unlike the load-time updates, a failure here only shows a warning and the program
            ' keeps running.
            classeaggiornamento.ControllaAggiornamento(AggiornamentiVersione.BUILD, True)

        Catch ex As Exception
            MessageBox.Show("Impossibile controllare la presenza di aggiornamenti." _
                            & vbCrLf & "-" & ex.Message & vbCrLf & vbCrLf & "Scaricare il pacchetto 'Live upate' sul sito http://www.fornitore.example", _
                            "Attenzione", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    'import flussi ruolo
    Private Sub btnImportFlussi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImportFlussiRuolo.Click
        Dim x As New frmImport
        x.ShowDialog()
    End Sub
    Private Sub btnRiepilogoFlussi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRiepilogoFlussi.Click
        Dim X As New frmRiepilogoFlussi
        X.ShowDialog()
    End Sub
    Private Sub EsguiImportVariazioniToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EsguiImportVariazioniToolStripMenuItem.Click
        Dim x As New frmImport
        x.ShowDialog()
    End Sub
    Private Sub RiepToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RiepToolStripMenuItem.Click
        Dim X As New frmRiepilogoFlussi
        X.ShowDialog()
    End Sub


#End Region

    'esplora dati
    Private Sub btnEsploraDati_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEsploraDati.Click
        ' Shown with Me as owner, like the frmEsplora windows opened by commands, so
        ' ChiudiFormFiglio can find and close it before a command opens a new one.
        Dim X As New frmEsplora
        X.ShowDialog(Me)
    End Sub

    Private Sub ToolStripMenuItemInfoVersione_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemInfoVersione.Click
        Dim x As New frmInfoVersione
        x.ShowDialog()
    End Sub

    Private Sub ToolStripMenuItemBackupDB_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItemBackupDB.Click
        Dim frmBackup As New Backup.frmBackup
        ' The backup dialog is initialized with this product's type before it is shown.
        frmBackup.Init(LicenseManager.ProductInfo.ProductType.LeggiRuolo)
        frmBackup.ShowDialog()
    End Sub

    Private Sub ToolStripConfigurazioneIniziale_Click(sender As Object, e As EventArgs) Handles ConfigurazioneIniziale.Click
        Dim f As New LicenseManager.frmConfigurazione
        f.Icon = My.Resources.LeggiRuoloIcona
        ' The configuration is reloaded and the main connection rebuilt only on OK. Unlike a
        ' license switch, the products connection is not re-initialized here.
        If f.ShowDialog() = DialogResult.OK Then
            LicenseManager.ProductConfiguration.Init()
            Dichiarazioni.InizializzaConnessioneDatabase()
        End If
    End Sub

    Private Sub ToolStripMenuItemConfigurazioneConnession_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItemConfigurazioneConnession.Click
        Dim f As New LicenseManager.frmConfigureConnection
        f.Icon = My.Resources.LeggiRuoloIcona
        f.ShowDialog()
    End Sub

    Private Sub btnEsportaCSV_Click(sender As Object, e As EventArgs) Handles btnEsportaCSV.Click
        Dim f As New frmReportConfronto
        f.ShowDialog()
    End Sub

    Private Sub btnImportFlussiTarsu_Click(sender As Object, e As EventArgs) Handles btnImportFlussiTarsu.Click
        ' Import needs a valid connection to the Leggi Tarsu product. Without one, the user is
        ' pointed to the connection menu and no dialog opens.
        If Not LicenseManager.ProductConnection.ProductConnectionIsValid(LicenseManager.ProductInfo.ProductType.LeggiTarsu) Then
            MessageBox.Show("Per poter importare i dati è necessario connettere Leggi Tarsu." & vbCrLf & "Andare nel menù File->Configurazione connessione prodotti", "Attenzione", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        Dim f As New frmImportTarsu
        f.ShowDialog()
    End Sub

    Private Sub btnSync_Click(sender As Object, e As EventArgs) Handles btnSync.Click
        ' There are three outcomes: no Tarsu connection gives a warning, stale cross-references
        ' offer to open the sync dialog, and an up-to-date state gives an information message.
        If LicenseManager.ProductConnection.ProductConnectionIsValid(LicenseManager.ProductInfo.ProductType.LeggiTarsu) Then
            If Not RuoloEsplora.RuoloTarsuSincronizzati Then
                If MessageBox.Show("Gli incroci tra Leggi Tarsu e Leggi Ruolo non risultano aggiornati." & vbCrLf & "Avviare la sincronizzazione ora?", "Attenzione", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                    Dim f As New frmSincronizzaTarsuRuolo
                    f.ShowDialog()
                End If
            Else
                MessageBox.Show("La sincronizzazione con Tarsu è aggiornata", "Completato", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Else
            MessageBox.Show("Impossibile controllare lo stato della sincronizzazione:" & vbCrLf & _
                            "Non è stata trovata una connessione con Tarsu", "Attenzione", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
    End Sub

    Private Sub ToolStripMenuItemConfigurazioneCollegamento_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItemConfigurazioneCollegamento.Click
        Dim f As New LicenseManager.frmConfigureLink
        f.Icon = My.Resources.LeggiRuoloIcona
        f.ShowDialog()
    End Sub

#Region "Thread"

    ''' <summary>
    ''' Until the form closes, reads the newest command that another product wrote in Comandi.dat,
    ''' marks it read and hands it to its EvadiRuolo_CMD_* method on a thread of its own, so that
    ''' the commands go on being read while the window it opens is shown.
    ''' </summary>
    Private Sub bckComandi_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bckComandi.DoWork
        Dim azione As LicenseManager.ProductLink.Azione = Nothing
        ' The loop ends once the form has been disposed, checked at most every 500 ms. IsDisposed
        ' is read here from the worker thread.
        Do Until Me.IsDisposed
            LicenseManager.ProductLink.GetAction(azione)
            ' The command is marked read before it is dispatched, so it is handled once even while
            ' its window stays open. Commands with any other code are marked read and ignored.
            If azione IsNot Nothing Then
                LicenseManager.ProductLink.SetActionAsRead()
                Select Case azione.Comando
                    Case LicenseManager.ProductLink.RUOLO_CMD_ESPLORA_DATI_CF
                        AvviaThread(AddressOf EvadiRuolo_CMD_ESPLORA_DATI_CF, azione.Parametri)
                    Case LicenseManager.ProductLink.RUOLO_CMD_ESPLORA_DATI_DENOMINAZIONE
                        AvviaThread(AddressOf EvadiRuolo_CMD_ESPLORA_DATI_DENOMINAZIONE, azione.Parametri)
                    Case LicenseManager.ProductLink.RUOLO_CMD_APRI
                        AvviaThread(AddressOf EvadiRuolo_CMD_APRI, azione.Parametri)
                End Select
            End If
            System.Threading.Thread.Sleep(500)
        Loop
    End Sub

    Public Sub EvadiRuolo_CMD_ESPLORA_DATI_CF(ByVal par As Object)
        ' Called on a thread started by AvviaThread, so InvokeRequired is true and the method
        ' re-enters itself on the UI thread through Invoke. Invoke blocks that helper thread until
        ' the dialog closes, which is why each command has a thread of its own and bckComandi
        ' keeps polling.
        If Me.InvokeRequired Then
            Me.Invoke(New System.Threading.ParameterizedThreadStart(AddressOf EvadiRuolo_CMD_ESPLORA_DATI_CF), New Object() {par})
        Else
            ' Any frmEsplora already open and owned by Me is closed first. My.Forms.frmEsplora is
            ' used only for its type name.
            ChiudiFormFiglio(My.Forms.frmEsplora)
            Dim m As New frmEsplora()
            ' par is indexed by late binding. Here its first element goes in the second argument
            ' of frmEsplora.ShowDialog, while the name command passes it in the third and leaves
            ' the second empty.
            m.ShowDialog(Me, par(0))
        End If

    End Sub

    Public Sub EvadiRuolo_CMD_ESPLORA_DATI_DENOMINAZIONE(ByVal par As Object)
        If Me.InvokeRequired Then
            Me.Invoke(New System.Threading.ParameterizedThreadStart(AddressOf EvadiRuolo_CMD_ESPLORA_DATI_DENOMINAZIONE), New Object() {par})
        Else
            ChiudiFormFiglio(My.Forms.frmEsplora)
            Dim m As New frmEsplora()
            m.ShowDialog(Me, , par(0))
        End If

    End Sub

    Public Sub EvadiRuolo_CMD_APRI(ByVal par As Object)
        If Me.InvokeRequired Then
            Me.Invoke(New System.Threading.ParameterizedThreadStart(AddressOf EvadiRuolo_CMD_APRI), New Object() {par})
        Else
            ' Activation and BringToFront run on the UI thread; par is not used.
            Activate()
            Me.BringToFront()
        End If
    End Sub

    ''' <summary>
    ''' Each command gets a new thread started with its parameters. Nothing keeps a reference to the
    ''' thread or waits for it.
    ''' </summary>
    Public Sub AvviaThread(ByRef del As System.Threading.ParameterizedThreadStart, ByVal par As Object)
        Dim m As System.Threading.Thread = New System.Threading.Thread(del)
        m.Start(par)
    End Sub

    Public Sub ChiudiFormFiglio(ByVal formChiudere As Object)
        ' Mono leaves a form shown with ShowDialog(Me) out of OwnedForms (its Owner is set), and never ends the
        ' modal loop of a form disposed in it: the open forms owned by Me, copied to a list, are closed.
        For Each frm As Form In Application.OpenForms.Cast(Of Form).Where(Function(f) f.Owner Is Me).ToList
            ' Forms are matched by full type name, so every owned form of the same class as
            ' formChiudere is closed, whatever the instance.
            If frm.GetType.ToString = formChiudere.GetType.ToString Then
                frm.Close()
            End If
        Next

    End Sub
#End Region

    Private Sub btnSuggerimenti_Click(sender As Object, e As EventArgs) Handles btnSuggerimenti.Click
        ' Opens the suggestions page with xdg-open, which hands it to the desktop's default
        ' handler.
        Process.Start("xdg-open", "http://associazione.example/index.php?option=com_resource&view=article&article=19143&Itemid=353")
    End Sub

    Private Sub ToolStripMenuItemApriCartellaDatabase_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItemApriCartellaDatabase.Click
        ' Opens the parent of the folder that holds the database file, quoted for paths with
        ' spaces. For example, a database at /dati/lr/db/ruolo.fdb opens /dati/lr.
        Process.Start("xdg-open", """" & System.IO.Directory.GetParent(IO.Path.GetDirectoryName(LicenseManager.ProductConfiguration.Current.NomeDatabase)).FullName & """")
    End Sub
End Class
