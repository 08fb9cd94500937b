''' <summary>
''' Shows two grids summarizing imported flows, one for Ruolo flows and one for TARSU flows. Both
''' are filled on load and refilled after a deletion. Each Carica method creates a data manager and
''' passes its summary to Fn.GrigliaRiempi. It then shows the grid's row count in a label and sets
''' column widths and headers by column name. The TARSU grid is filled only when the license check
''' for the LeggiTarsu product passes. The delete buttons act on the first selected row, after the
''' user answers Yes to a confirmation.
''' </summary>
Public Class frmRiepilogoFlussi
    Inherits LeggiRuoloForm

    ''' <summary>
    ''' Created anew for each load or delete and set back to Nothing afterwards, so it carries no
    ''' state between calls.
    ''' </summary>
    Dim mgrFlussi As RuoloEsplora

    'carica il riepilogo flussi importati
    Public Sub CaricaRiepilogoRuolo()

        mgrFlussi = New RuoloEsplora
        Fn.GrigliaRiempi(grdRiepilogoFlussiRuolo, mgrFlussi.OttieniRiepilogoFlussi)
        ' Read after filling, so the label matches the rows just bound; for example, a summary of
        ' 4 flows shows "4".
        lblNumeroFlussiImportatiRuolo.Text = grdRiepilogoFlussiRuolo.Rows.Count.ToString
        ' Must run after the grid is filled, because the named columns exist only once the data is
        ' bound.
        SettaGrigliaFlussiRuolo()
        mgrFlussi = Nothing
    End Sub

    'imposta le colonne della griglia
    Public Sub SettaGrigliaFlussiRuolo()
        With grdRiepilogoFlussiRuolo
            .Columns("TipoImport").Width = 70
            .Columns("TipoImport").HeaderText = "Tipo"
            .Columns("IDImport").Width = 65
            .Columns("IDImport").HeaderText = "Cod.Flusso"
            .Columns("NumeroRuoli").Width = 55
            .Columns("NumeroRuoli").HeaderText = "N°Ruoli"
            .Columns("DataInvioFornitura").Width = 75
            .Columns("DataInvioFornitura").HeaderText = "DataInvio"
            .Columns("CodiceEnteImpositore").Width = 90
            .Columns("CodiceEnteImpositore").HeaderText = "Cod.EnteImpos."
            .Columns("DescrizioneTipoRuolo").Width = 120
            .Columns("DescrizioneTipoRuolo").HeaderText = "Tipo ruolo"
            .Columns("NumeroRate").Width = 45
            .Columns("NumeroRate").HeaderText = "N°Rate"
            .Columns("TotaleImposta").Width = 125
            .Columns("TotaleImposta").HeaderText = "Tot.Imposta"
            .Columns("TotaleRecords").Width = 100
            .Columns("TotaleRecords").HeaderText = "Tot.Records"
            .Columns("NomeFile").Width = 135
            .Columns("NomeFile").HeaderText = "File"
            .Columns("DataImport").Width = 75
            .Columns("DataImport").HeaderText = "DataImport"
        End With


    End Sub

    'carica il riepilogo flussi importati
    Public Sub CaricaRiepilogoTarsu()
        ' When this check fails, the TARSU grid and its label are left untouched.
        If LicenseManager.ProductConnection.ProductConnectionIsValid(LicenseManager.ProductInfo.ProductType.LeggiTarsu) Then
            ' This local variable hides the form-level mgrFlussi field, so that field is not used
            ' here.
            Dim mgrFlussi As New Tarsu
            Fn.GrigliaRiempi(grdRiepilogoFlussoTarsu, mgrFlussi.OttieniRiepilogoFlussi)
            lblNumeroFlussiImportatiTarsu.Text = grdRiepilogoFlussoTarsu.Rows.Count.ToString
            SettaGrigliaFlussiTarsu()
            mgrFlussi = Nothing
        End If
    End Sub


    'imposta le colonne della griglia
    Public Sub SettaGrigliaFlussiTarsu()
        With grdRiepilogoFlussoTarsu
            .Columns("IDImport").Width = 110
            .Columns("IDImport").HeaderText = "Codice Flusso"
            .Columns("DataIniziale").Width = 100
            .Columns("DataIniziale").HeaderText = "Data iniziale"

            .Columns("N_File").Width = 115
            .Columns("N_File").HeaderText = "N° File"
            .Columns("N_File_Tot").Width = 115
            .Columns("N_File_Tot").HeaderText = "N° Files Totali"

            .Columns("comune").Width = 255
            .Columns("comune").HeaderText = "Comune"
            .Columns("provincia").Width = 70
            .Columns("provincia").HeaderText = "Prov."
            .Columns("cap").Width = 70
            .Columns("cap").HeaderText = "CAP"

        End With
    End Sub

    Private Sub frmRiepilogoFlussi_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        CaricaRiepilogoRuolo()
        ' The Ruolo summary always loads, while the TARSU summary depends on the license check.
        CaricaRiepilogoTarsu()
    End Sub

    Private Sub btnChiudi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnChiudi.Click
        Me.Close()
    End Sub

    Private Sub btnEliminaFlusso_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEliminaFlussoRuolo.Click

        ' Nothing happens without a selection. Only SelectedRows(0) is used, so even with several
        ' rows selected, just one flow is deleted.
        If grdRiepilogoFlussiRuolo.SelectedRows.Count > 0 Then
            If MessageBox.Show("Eliminare il flusso del RUOLO selezionato?", "Attenzione", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                mgrFlussi = New RuoloEsplora
                ' Deleting a Ruolo flow needs both IDImport and TipoImport from the row, while
                ' TARSU deletion passes only IDImport.
                mgrFlussi.EliminaFlusso(grdRiepilogoFlussiRuolo.SelectedRows(0).Cells("IDImport").Value.ToString, grdRiepilogoFlussiRuolo.SelectedRows(0).Cells("TipoImport").Value.ToString)
                mgrFlussi = Nothing
                ' Reloading refreshes both the grid and the count label, so the deleted flow
                ' disappears.
                CaricaRiepilogoRuolo()
            End If
        End If


    End Sub

    Private Sub btnEliminaFlussoTarsu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEliminaFlussoTarsu.Click
        If grdRiepilogoFlussoTarsu.SelectedRows.Count > 0 Then
            If MessageBox.Show("Eliminare il flusso TARSU selezionato?", "Attenzione", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                Dim myFlusso As New Tarsu
                myFlusso.EliminaFlusso(grdRiepilogoFlussoTarsu.SelectedRows(0).Cells("IDImport").Value.ToString)
                ' The reload runs the license check again before refilling the TARSU grid.
                CaricaRiepilogoTarsu()
            End If
        End If
    End Sub
End Class
