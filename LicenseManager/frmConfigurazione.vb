' A three-page wizard that records where the product's database file is. Avanti and Indietro move
' tabWizard between page 0 (install type), page 1 (database path, client only) and page 2
' (summary). Each page change resets the buttons, and entering page 2 rebuilds the summary. Fine
' saves either the chosen path (client) or GetLocalPathDatabase (server) under
' CONF_NAME_NOME_DATABASE and closes with OK. Load can end the dialog at once when automatic
' configuration succeeds.
Imports System.Reflection
Imports System.IO
Public Class frmConfigurazione

    Public Property AutomaticDBConfiguration As Boolean

    ''' <summary>
    ''' With the default True, Load may skip the wizard whenever CheckAutomaticDBConfiguration
    ''' returns True; passing False always shows the pages.
    ''' </summary>
    Sub New(Optional ByVal _automaticDBConfiguration As Boolean = True)
        Me.InitializeComponent()
        Me.AutomaticDBConfiguration = _automaticDBConfiguration
    End Sub

    Private Sub frmConfigurazione_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Se il database è locale non effettua la cofigurazione
        'Esce con il DialogResult OK
        If AutomaticDBConfiguration AndAlso ProductConfiguration.CheckAutomaticDBConfiguration() Then
            ' This ends a modal dialog with OK, but the rest of Load still runs first.
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
        End If
        Me.tabWizard.SelectedIndex = 0

        ' The designer text acts as a prefix, and the quoted database name is appended after it.
        Me.lblDescNomeDatabase.Text &= """" & License.CurrentProductInfo.ProductDB & """"
        ' The filter pattern is the database file name itself, so the dialog lists only files with
        ' exactly that name.
        Me.OpenFileDialog1.Filter = "File di database di " & License.CurrentProductInfo.Name & "|" & License.CurrentProductInfo.ProductDB
    End Sub

    Private Sub btnChiudi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnChiudi.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub btnSfogliaFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSfogliaFile.Click
        If Me.OpenFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            Me.txtPathDatabase.Text = Me.OpenFileDialog1.FileName
        End If
    End Sub

    Private Sub btnAvanti_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAvanti.Click
        Select Case Me.tabWizard.SelectedIndex
            ' A server install skips page 1 and goes straight to the summary, since its path is
            ' computed later.
            Case 0 'pagina scelta tipo installazione
                If Me.rdbClient.Checked = False And Me.rdbServer.Checked = False Then
                    MessageBox.Show("Selezionare il tipo di installazione che si desidera effettuare", "Attenzione", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If

                If Me.rdbClient.Checked = True Then
                    Me.tabWizard.SelectedIndex = 1 'procede alla pagine successiva
                Else
                    Me.tabWizard.SelectedIndex = 2
                End If
            Case 1

                ' Only emptiness is checked; the file's existence is not validated here.
                If Me.txtPathDatabase.Text = "" Then
                    MessageBox.Show("Selezionare il percorso dove risiede il database", "Attenzione", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Me.btnSfogliaFile.Focus()
                    Exit Sub
                End If

                Me.tabWizard.SelectedIndex = 2 'procede alla pagine successiva

            ' Avanti is hidden on page 2, so nothing happens here.
            Case 2

        End Select
    End Sub


    ''' <summary>
    ''' The buttons are shown and hidden only here, so any new page needs its own case.
    ''' </summary>
    Private Sub tabWizard_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabWizard.SelectedIndexChanged
        Select Case Me.tabWizard.SelectedIndex
            Case 0 'se è la prima pagina disabilito il comando indietro
                Me.btnIndietro.Enabled = False
                Me.btnIndietro.Visible = True
                Me.btnAvanti.Enabled = True
                Me.btnAvanti.Visible = True
                Me.btnFine.Visible = False
            Case 1
                Me.btnIndietro.Enabled = True
                Me.btnIndietro.Visible = True
                Me.btnAvanti.Enabled = True
                Me.btnAvanti.Visible = True
                Me.btnFine.Visible = False
            Case 2
                Me.btnIndietro.Enabled = True
                Me.btnIndietro.Visible = True
                Me.btnAvanti.Enabled = False
                Me.btnAvanti.Visible = False
                Me.btnFine.Visible = True
                ' The summary is rebuilt on every entry to page 2, so it reflects choices changed
                ' after going back.
                AggiornaRiepilogo()
        End Select
    End Sub


    Public Sub AggiornaRiepilogo()
        ' If neither option is checked, the label keeps its previous text.
        If Me.rdbClient.Checked = True Then
            Me.lblRiepilogo.Text = "-Tipo Installazione: Client" & vbCrLf & _
                                    "-File di database:" & Me.txtPathDatabase.Text
        ElseIf Me.rdbServer.Checked = True Then
            Me.lblRiepilogo.Text = "-Tipo Installazione: Server"
        End If

    End Sub

    Private Sub btnIndietro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnIndietro.Click
        Select Case Me.tabWizard.SelectedIndex
            Case 1
                Me.tabWizard.SelectedIndex = 0
            Case 2
                ' This mirrors the forward route: a client came through page 1, and a server came
                ' directly from page 0.
                If Me.rdbClient.Checked = True Then
                    Me.tabWizard.SelectedIndex = 1
                ElseIf Me.rdbServer.Checked = True Then
                    Me.tabWizard.SelectedIndex = 0
                End If
        End Select
    End Sub

    Private Sub btnFine_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFine.Click
        ' If neither option is checked, nothing is saved and the form stays open.
        Try
            If Me.rdbClient.Checked = True Then
                ProductConfiguration.Current.SaveConfiguration(ProductConfiguration.CONF_NAME_NOME_DATABASE, Me.txtPathDatabase.Text)
                Me.DialogResult = System.Windows.Forms.DialogResult.OK
            ElseIf Me.rdbServer.Checked = True Then
                ProductConfiguration.Current.SaveConfiguration(ProductConfiguration.CONF_NAME_NOME_DATABASE, GetLocalPathDatabase())
                Me.DialogResult = System.Windows.Forms.DialogResult.OK
            End If
        Catch ex As Exception
            ' On a save failure DialogResult is left unset, so the wizard stays open and Fine can
            ' be retried.
            MessageBox.Show("Si è verificato un errore, impossibile terminare la configurazione" & vbCrLf & "Dettagli errore:" & ex.Message, "Attenzione", MessageBoxButtons.OK, MessageBoxIcon.Stop)
        End Try

    End Sub

    Private Sub frmConfigurazione_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.Control = True And e.KeyCode = Keys.Tab Then
            ' Marks Ctrl+Tab as handled because it is the tab control's page-switch shortcut,
            ' which would bypass the Avanti checks.
            e.Handled = True
        End If
    End Sub

    Public Function GetLocalPathDatabase() As String
        ' A database file next to the entry executable takes priority.
        Dim dbPath As String = Path.Combine(Path.GetDirectoryName(Assembly.GetEntryAssembly().Location), License.CurrentProductInfo.ProductDB)
        ' The fallback is ApplicationData\AppDataDBPath\ProductDB, and it is returned without
        ' checking that it exists.
        If Not File.Exists(dbPath) Then dbPath = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), License.CurrentProductInfo.AppDataDBPath, License.CurrentProductInfo.ProductDB)
        Return dbPath
    End Function

    Private Sub lnkIstruzioni_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkIstruzioni.LinkClicked
        ' Opened by the desktop (xdg-open), which takes the path with the platform's separator.
        Process.Start("xdg-open", """" & Path.Combine(Fn.ExePath(), ProductConfiguration.ISTRUZIONI_CLIENT_SERVER).Replace("\"c, Path.DirectorySeparatorChar) & """")
    End Sub
End Class
