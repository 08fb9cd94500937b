<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmImportTarsu
    Inherits LeggiRuoloForm

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lstEsito = New System.Windows.Forms.ListBox()
        Me.btnImporta = New System.Windows.Forms.Button()
        Me.btnChiudi = New System.Windows.Forms.Button()
        Me.ofdFlussi = New System.Windows.Forms.OpenFileDialog()
        Me.SuspendLayout()
        '
        'lstEsito
        '
        Me.lstEsito.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstEsito.HorizontalScrollbar = True
        Me.lstEsito.Location = New System.Drawing.Point(12, 12)
        Me.lstEsito.Name = "lstEsito"
        Me.lstEsito.Size = New System.Drawing.Size(560, 238)
        Me.lstEsito.TabIndex = 0
        '
        'btnImporta
        '
        Me.btnImporta.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnImporta.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnImporta.Location = New System.Drawing.Point(12, 262)
        Me.btnImporta.Name = "btnImporta"
        Me.btnImporta.Size = New System.Drawing.Size(160, 30)
        Me.btnImporta.TabIndex = 1
        Me.btnImporta.Text = "IMPORTA FLUSSI TARSU"
        Me.btnImporta.UseVisualStyleBackColor = True
        '
        'btnChiudi
        '
        Me.btnChiudi.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnChiudi.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnChiudi.ForeColor = System.Drawing.Color.Red
        Me.btnChiudi.Location = New System.Drawing.Point(488, 262)
        Me.btnChiudi.Name = "btnChiudi"
        Me.btnChiudi.Size = New System.Drawing.Size(84, 30)
        Me.btnChiudi.TabIndex = 2
        Me.btnChiudi.Text = "CHIUDI"
        Me.btnChiudi.UseVisualStyleBackColor = True
        '
        'ofdFlussi
        '
        Me.ofdFlussi.Filter = "Flussi Tarsu (*.txt)|*.txt|Tutti i file (*.*)|*.*"
        Me.ofdFlussi.Multiselect = True
        Me.ofdFlussi.Title = "Selezionare i flussi Tarsu"
        '
        'frmImportTarsu
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(584, 304)
        Me.Controls.Add(Me.btnChiudi)
        Me.Controls.Add(Me.btnImporta)
        Me.Controls.Add(Me.lstEsito)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmImportTarsu"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Import flussi Tarsu"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lstEsito As System.Windows.Forms.ListBox
    Friend WithEvents btnImporta As System.Windows.Forms.Button
    Friend WithEvents btnChiudi As System.Windows.Forms.Button
    Friend WithEvents ofdFlussi As System.Windows.Forms.OpenFileDialog

End Class
