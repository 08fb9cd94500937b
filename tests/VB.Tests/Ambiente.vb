Imports System.IO
Imports LeggiRuolo
Imports LicenseManager
Imports Microsoft.Win32
Imports Xunit

''' <summary>
''' Leggi Ruolo named as the running product (License.Init) on the tests' registry key, deleted afterwards.
''' </summary>
Public MustInherit Class AmbienteLicenza
    Implements IDisposable

    ' The entry executable's folder (Avvio) first: the product list is read from it.
    Protected ReadOnly cartella As String = Path.GetDirectoryName(Avvio.Exe)

    Protected Sub New()
        License.Init(ProductInfo.ProductType.LeggiRuolo)
        License.CurrentProductInfo.PathConfig = CHIAVE
    End Sub

    Overridable Sub Dispose() Implements IDisposable.Dispose
        Registry.CurrentUser.DeleteSubKeyTree(CHIAVE, False)
        ProductSettings.Init()
    End Sub
End Class

''' <summary>
''' Leggi Ruolo after the licence check (Programma.Prepara), on copies of the build's files (named from the test
''' folder) in a folder of its own, also above the database, where the product connection looks for Leggi Tarsu's.
''' </summary>
Public MustInherit Class AmbienteLeggiRuolo
    Inherits AmbienteLicenza

    Protected ReadOnly cartellaDati As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString(), "Dati")).FullName

    Protected Sub New(ParamArray copie() As String)
        For Each nome In copie
            File.Copy(Path.Combine(cartella, nome), Path.Combine(cartellaDati, Path.GetFileName(nome)))
        Next
        ScriviChiave("NomeDatabase", Path.Combine(cartellaDati, "LeggiRuolo.mdb"))
        Assert.True(Programma.Prepara())
    End Sub

    Overrides Sub Dispose()
        For Each f In Application.OpenForms.Cast(Of Form).ToList
            f.Close()
        Next
        Directory.Delete(Path.GetDirectoryName(cartellaDati), True)
        MyBase.Dispose()
    End Sub

    Protected Sub ImportaTarsu(testo As String)
        Dim file = Path.Combine(cartellaDati, "flusso.txt")
        IO.File.WriteAllText(file, testo)
        Using frm As New frmImportTarsu
            frm.ImportaFile(file)
        End Using
    End Sub
End Class

''' <summary>
''' The tests' registry key, and the user's part in the windows.
''' </summary>
Module Finestre
    Public Const CHIAVE As String = "Software\Misanor\VB.Tests"
    ''' <summary>The modal windows met by the last Rispondendo.</summary>
    Public aperte As New List(Of Form)
    ''' <summary>What the user types in Usa's file dialogs.</summary>
    Public ReadOnly digitare As New Queue(Of String)

    ' Each key closed at once: Mono writes it now, not on a timer that may outlive it.
    Sub ScriviChiave(nome As String, valore As Object)
        Using k = Registry.CurrentUser.CreateSubKey(CHIAVE)
            k.SetValue(nome, valore)
        End Using
    End Sub

    Function LeggiChiave(nome As String) As Object
        Using k = Registry.CurrentUser.OpenSubKey(CHIAVE)
            Return k.GetValue(nome)
        End Using
    End Function

    ''' <summary>
    ''' Runs azione answering with risposta each modal window it opens (Leggi Ruolo's own windows, unless
    ''' ancheLeggiRuolo, are left to close themselves); returns them, as aperte.
    ''' </summary>
    Function Rispondendo(risposta As DialogResult, azione As Action, Optional ancheLeggiRuolo As Boolean = False) As List(Of Form)
        Dim viste As New List(Of Form)
        aperte = viste
        Using t As New Timer With {.Interval = 50}
            AddHandler t.Tick, Sub()
                                   For Each f In Application.OpenForms.Cast(Of Form).Where(Function(x) x.Modal AndAlso Not viste.Contains(x)).ToList
                                       viste.Add(f)
                                       If ancheLeggiRuolo OrElse Not TypeOf f Is LeggiRuoloForm Then f.DialogResult = risposta
                                   Next
                               End Sub
            t.Start()
            azione()
        End Using
        Return viste
    End Function

    ''' <summary>
    ''' Shows frm modally, as frmMain does, and does the user's steps one by one whenever no dialog is open and pronto
    ''' holds. Message boxes are answered with their default button (their titles are returned); in the file dialog
    ''' the user types what digitare holds (the folder, then the file names) and presses Open.
    ''' </summary>
    Function Usa(frm As Form, pronto As Func(Of Boolean), ParamArray passi() As Action) As List(Of String)
        Dim titoli As New List(Of String)
        Dim occupato = False, i = 0, tick = 0
        Using t As New Timer With {.Interval = 100}
            AddHandler t.Tick, Sub()
                                   Dim dialogo = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f IsNot frm AndAlso f.Modal)
                                   Dim nome = dialogo?.Controls.OfType(Of ComboBox).FirstOrDefault(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown)
                                   If nome IsNot Nothing Then
                                       nome.Text = digitare.Dequeue()
                                       dialogo.BeginInvoke(Sub() dialogo.Controls.OfType(Of Button).Single(Function(b) b.Text = "Open").PerformClick())
                                   ElseIf dialogo IsNot Nothing Then
                                       titoli.Add(dialogo.Text)
                                       DirectCast(dialogo.AcceptButton, Button).PerformClick()
                                   ElseIf Not occupato AndAlso pronto() OrElse tick > 600 Then
                                       occupato = True
                                       Dim passo As Action = If(i < passi.Length AndAlso tick <= 600, passi(i), AddressOf frm.Close)
                                       i += 1
                                       frm.BeginInvoke(Sub()
                                                           passo()
                                                           occupato = False
                                                       End Sub)
                                   End If
                                   tick += 1
                               End Sub
            AddHandler frm.Shown, Sub() t.Start()
            frm.ShowDialog()
        End Using
        Return titoli
    End Function

    Sub Attendi(condizione As Func(Of Boolean))
        Dim limite = Date.Now.AddSeconds(20)
        Do Until condizione() OrElse Date.Now > limite
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
    End Sub

    Function Trova(frm As Control, nome As String) As Control
        Return frm.Controls.Find(nome, True)(0)
    End Function

    Function Trova(Of T As Control)(frm As Control, nome As String) As T
        Return DirectCast(Trova(frm, nome), T)
    End Function

    Sub Clic(frm As Control, pulsante As String)
        Trova(Of Button)(frm, pulsante).PerformClick()
    End Sub

    Function Valori(riga As DataGridViewRow, ParamArray colonne() As String) As String
        Return String.Join("|", colonne.Select(Function(c) riga.Cells(c).Value))
    End Function

    Function Tabella(sql As String) As String
        Dim tbl As DataTable = Nothing
        Dichiarazioni.DB.ExecQry(sql, tbl)
        Return String.Join(" / ", tbl.Rows.Cast(Of DataRow).Select(Function(r) String.Join("|", r.ItemArray)))
    End Function
End Module
