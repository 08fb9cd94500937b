Imports System.IO
Imports System.Reflection
Imports System.Reflection.Emit
Imports LicenseManager
Imports Microsoft.VisualBasic.PowerPacks
Imports Microsoft.Win32
Imports Xunit

''' <summary>
''' The programs' start (License.Init, License.Check) and LicenseManager's jobs, on a registry key
''' that the tests own and delete.
''' </summary>
<Collection("Licenza")>
Public Class LicenseManagerTests
    Inherits AmbienteLicenza

    ''' <summary>
    ''' The same mail goes into the serials and into the activation form, so a refusal can only come
    ''' from the product, the mail or the expiry.
    ''' </summary>
    Const MAIL As String = "uffici@comune.example"

    ''' <summary>
    ''' Init runs for each test, so that ProductConfiguration.Current reads the registry key as the
    ''' test left it.
    ''' </summary>
    Sub New()
        ProductConfiguration.Init()
    End Sub

    ''' <summary>
    ''' Builds an encrypted serial from product IDs, mail and an optional expiry; the town is always
    ''' "Comune di prova", which SerialeScadutoFermaLAvvio reads back.
    ''' </summary>
    Private Shared Function Seriale(prodotti As String, mail As String, scadenza As Date?) As String
        Return New SerialInfo With {.ProductIDString = prodotti, .Comune = "Comune di prova", .Mail = mail, .ExpireDate = scadenza}.Cripta()
    End Function

    <Fact>
    Sub SenzaSerialeLAvvioChiedeLAttivazione()
        ' esito starts True, so False after the call shows that Check returned False.
        Dim esito = True
        ' With no serial saved, Check(Nothing) opens the activation form frmMailSeriale.
        Dim aperte = Rispondendo(DialogResult.Cancel, Sub() esito = License.Check(Nothing))
        Assert.False(esito)
        Assert.IsType(Of frmMailSeriale)(aperte.Single)
    End Sub

    <Fact>
    Sub SerialeRifiutatoNonVieneSalvato()
        ' Another product's serial; one of this product with another mail (and expired).
        For Each s In {Seriale("5", MAIL, Nothing), Seriale("7", "altro@comune.example", Date.Today.AddDays(-1))}
            Using frm As New frmMailSeriale
                frm.Show()
                Trova(frm, "txtMail").Text = MAIL
                Trova(frm, "txtSeriale").Text = s
                ' Each rejected serial gives exactly one message, the form does not end with OK,
                ' and no serial is written to the registry.
                Dim aperte = Rispondendo(DialogResult.Cancel, Sub() Clic(frm, "btnConferma"))
                Assert.Single(aperte)
                Assert.NotEqual(DialogResult.OK, frm.DialogResult)
                Assert.Null(LeggiChiave(ProductConfiguration.CONF_NAME_SERIALE))
            End Using
        Next
    End Sub

    <Fact>
    Sub SerialeScadutoFermaLAvvio()
        ' A serial for product 7 that expired yesterday is saved straight into the configuration,
        ' skipping the activation form.
        ProductConfiguration.Current.SaveConfiguration(ProductConfiguration.CONF_NAME_SERIALE, Seriale("7", MAIL, Date.Today.AddDays(-1)))
        ' A delegate of its own, so that Assert.Same can check that frmSubscription was given this
        ' exact backup action.
        Dim backup As Action = Sub() Return
        Dim esito = True
        Dim aperte = Rispondendo(DialogResult.Cancel, Sub() esito = License.Check(backup))
        Assert.False(esito)
        Assert.Same(backup, DirectCast(aperte.Single, frmSubscription).BackupAction)
        ' The expired serial is still decrypted: its town is readable after the check.
        Assert.Equal("Comune di prova", License.CurrentSerialInfo.Comune)
    End Sub

    <Fact>
    Sub LicenzeComunaliEValoriCifrati()
        ' The test writes into the key it owns; the values are read only after
        ' ProductConfiguration.Init.
        Using key = Registry.CurrentUser.CreateSubKey(CHIAVE)
            ' LicenzaComuni says 10, but only the two numbered town entries make up the list.
            key.SetValue("LicenzaComuni", "10")
            key.SetValue("NomeComune1", "ROMA") : key.SetValue("NomeDatabase1", "roma.mdb")
            key.SetValue("NomeComune2", "MILANO") : key.SetValue("NomeDatabase2", "milano.mdb")
            key.SetValue("GEDATEnterprise", "1")
            key.SetValue("SQLServerHost", "localhost") : key.SetValue("SQLServerDatabase", "GEDAT")
            key.SetValue("SQLServerUsername", "utente")
            ' "@!" marks a value encrypted with Crypt.Protect; SQLServerUsername is written
            ' without it.
            key.SetValue("SQLServerPassword", "@!" & SharedUtils.Utils.Crypt.Protect("segreta"))
            ProductConfiguration.Init()
            Dim conf = ProductConfiguration.Current
            Assert.Equal({"ROMA", "MILANO"}, conf.ElencoLicenzeComune.Select(Function(l) l.NomeComune))
            ' UtilizzaLicenza picks the database of the named town: MILANO gives milano.mdb.
            conf.UtilizzaLicenza("MILANO")
            Assert.Equal("milano.mdb", conf.NomeDatabase)
            ' An unknown town gives the first licence's database (roma.mdb), not the one chosen
            ' before (milano.mdb).
            conf.UtilizzaLicenza("TORINO")
            Assert.Equal("roma.mdb", conf.NomeDatabase)
            Assert.Equal("segreta", conf.SQLServerPassword)
            Assert.Equal("utente", conf.SQLServerUsername)
            ' The plain username was stored again encrypted, and reads back.
            Assert.StartsWith("@!", LeggiChiave("SQLServerUsername"))
            ProductConfiguration.Init()
            Assert.Equal("utente", ProductConfiguration.Current.SQLServerUsername)
            ' GEDATEnterprise "1" makes the licence type GedatEnterprise.
            Assert.Equal(License.BundleType.GedatEnterprise, License.GetLicenseType)
            ' With GEDATEnterprise "0" and AccertaTU "1", after Init the type becomes
            ' AnyAdministrator.
            key.SetValue("GEDATEnterprise", "0") : key.SetValue("AccertaTU", "1")
            ProductConfiguration.Init()
            Assert.Equal(License.BundleType.AnyAdministrator, License.GetLicenseType)
        End Using
    End Sub

    <Fact>
    Sub ComandoAdAltroProdottoPassaPerComandiDat()
        ' Gedat's link points at the test program, so the command for Gedat is written to the
        ' commands file of this folder.
        ProductLink.SaveProductLink(ProductInfo.ProductType.Gedat, Avvio.Exe)
        Try
            ProductLink.SendAction(ProductInfo.ProductType.Gedat, New ProductLink.Azione With {.Comando = ProductLink.GEPRA_CMD_RICERCA_INCROCIATA_CF, .Parametri = New List(Of String) From {"RSSMRA80A01H501U", "ROSSI"}}, "utente", "pwd")
            Dim letta As ProductLink.Azione = Nothing
            ' GetAction fills letta with the pending command; after SetActionAsRead it sets it to
            ' Nothing.
            ProductLink.GetAction(letta)
            Assert.Equal(ProductLink.GEPRA_CMD_RICERCA_INCROCIATA_CF, letta.Comando)
            Assert.Equal({"RSSMRA80A01H501U", "ROSSI"}, letta.Parametri)
            ProductLink.SetActionAsRead()
            ProductLink.GetAction(letta)
            Assert.Null(letta)
        Finally
            File.Delete(Path.Combine(cartella, ProductLink.FILE_COMANDI))
        End Try
    End Sub

    <Fact>
    Sub AlPrimoAvvioIlCollegamentoSiCercaESiSalva()
        ' Deleting the whole key makes this look like a first start, with no saved links.
        Registry.CurrentUser.DeleteSubKeyTree(CHIAVE)
        ' With no link saved, the LeggiRuolo.exe in the program folder is found and its path is
        ' stored under LinkLeggiRuolo.
        Dim exe = ProductLink.GetProductLink(ProductInfo.ProductType.LeggiRuolo)
        Assert.Equal(Path.Combine(cartella, "LeggiRuolo.exe"), exe)
        Assert.Equal(exe, LeggiChiave("LinkLeggiRuolo"))
    End Sub

    ''' <summary>
    ''' GetParams reads the process's own arguments: a program written here runs it with a short one before /L_.
    ''' </summary>
    <Fact>
    Sub UnArgomentoCortoNonFermaLaLetturaDeiParametri()
        ' A small exe is built in the program folder; its Main prints what GetParams returns for
        ' CMD_COMANDO_LICENZA.
        Dim ab = AppDomain.CurrentDomain.DefineDynamicAssembly(New AssemblyName("Parametri"), AssemblyBuilderAccess.Save, cartella)
        Dim tb = ab.DefineDynamicModule("Parametri", "Parametri.exe").DefineType("Parametri")
        Dim main = tb.DefineMethod("Main", MethodAttributes.Public Or MethodAttributes.Static, GetType(Void), Type.EmptyTypes)
        Dim il = main.GetILGenerator()
        il.Emit(OpCodes.Ldstr, ProductLink.CMD_COMANDO_LICENZA)
        il.Emit(OpCodes.Call, GetType(ProductLink).GetMethod("GetParams"))
        il.Emit(OpCodes.Call, GetType(Console).GetMethod("WriteLine", {GetType(String)}))
        il.Emit(OpCodes.Ret)
        tb.CreateType()
        ab.SetEntryPoint(main)
        ab.Save("Parametri.exe")
        ' It runs under mono with "-a /L_ROMA"; the output ROMA shows that the short "-a" before
        ' it is passed over.
        Using p = Process.Start(New ProcessStartInfo("mono", """" & Path.Combine(cartella, "Parametri.exe") & """ -a /L_ROMA") With {.UseShellExecute = False, .RedirectStandardOutput = True})
            Assert.Equal("ROMA", p.StandardOutput.ReadToEnd().Trim())
        End Using
    End Sub

    <Fact>
    Sub DatabaseInUnaCartellaDellaRadiceNonFaCercareInTuttoIlDisco()
        ' The temporary folder sits under the root: the search above it would scan the whole disk.
        Dim db = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString() & ".mdb")
        File.WriteAllText(db, "")
        Try
            ' A random product database name that exists nowhere, so only the configured path can
            ' be found.
            License.CurrentProductInfo.ProductDB = Guid.NewGuid().ToString() & ".mdb"
            ScriviChiave("NomeDatabase", db)
            ' The configured database is a file in the temporary folder, and the check returns
            ' False.
            Assert.False(ProductConfiguration.CheckAutomaticDBConfiguration())
        Finally
            File.Delete(db)
        End Try
    End Sub

    <Fact>
    Sub CollegamentiElencaIProdottiCollegatiConIlPercorso()
        ' Only Gedat has a link, so the repeater shows one row.
        ProductLink.SaveProductLink(ProductInfo.ProductType.Gedat, "/opt/Gedat/Gedat.exe")
        Using frm As New frmConfigureLink
            frm.Show()
            Dim riga = Trova(frm, "repConnection").Controls.OfType(Of DataRepeaterItem).Single
            Assert.Equal("GE.DA.T", riga.Controls("lblProductName").Text)
            Assert.Equal("/opt/Gedat/Gedat.exe", riga.Controls("txtDatabaseExe").Text)
            Assert.NotNull(DirectCast(riga.Controls("pbxProductIcon"), PictureBox).BackgroundImage)
            ' btnClean empties the path in the row and leaves LinkGedat in the registry as an
            ' empty string.
            DirectCast(riga.Controls("btnClean"), Button).PerformClick()
            Assert.Equal("", riga.Controls("txtDatabaseExe").Text)
            Assert.Equal("", LeggiChiave("LinkGedat"))
        End Using
    End Sub
End Class
