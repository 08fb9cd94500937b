' Loads the program's settings from a per-user registry key into one shared instance and writes
' single values back to that key. Init builds the instance from on/off flags, the main database
' path, a list of LicenzaComune entries and, in the enterprise modes, SQL Server settings; Current
' calls Init on first access. Choosing a licence entry sets LicenzaUtilizzata, after which
' ConfNameNomeDatabase and ConfNameSqlDB return value names suffixed with that entry's index.
' Check validates the stored database path, may open the configuration form, and then reloads
' everything through Init.
Imports System.ComponentModel
Imports System.IO
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Serialization
Imports SharedUtils
Imports Microsoft.Win32

Public NotInheritable Class ProductConfiguration

    Public Const ISTRUZIONI_CLIENT_SERVER As String = "Documents\ManualeInstallazioneConfigurazione.pdf"

#Region "Path log"
    Public Const PATH_LOG As String = "LOG\"

    ''' <summary>
    ''' Returns the LOG\ folder beside the entry assembly's file and creates it first if needed, so
    ''' callers can write into it straight away; the result keeps the trailing backslash of
    ''' PATH_LOG.
    ''' </summary>
    Public Shared Function FullPathLog() As String
        Dim fullPath = Path.Combine(Path.GetDirectoryName(Reflection.Assembly.GetEntryAssembly.Location), PATH_LOG)
        If Not Directory.Exists(fullPath) Then
            Directory.CreateDirectory(fullPath)
        End If
        Return fullPath
    End Function
#End Region

#Region "Gestione singleton"

    ''' <summary>
    ''' Shared instance filled by Init; each Init call replaces it, so references taken earlier keep
    ''' their old values.
    ''' </summary>
    Private Shared istanza As ProductConfiguration

    Private Sub New()
    End Sub

    ''' <summary>
    ''' Loads lazily: the first read calls Init, and later reads return the same instance until Init
    ''' runs again.
    ''' </summary>
    Public Shared ReadOnly Property Current As ProductConfiguration
        Get
            If (istanza Is Nothing) Then
                Init()
            End If
            Return istanza
        End Get
    End Property

    ''' <summary>
    ''' Assigns the fresh instance before reading anything, because KeyReadCrypt writes back through
    ''' istanza. CreateSubKey makes the key when it is absent, so a first run yields empty values
    ''' rather than an error.
    ''' </summary>
    Public Shared Sub Init()
        istanza = New ProductConfiguration()
        Dim myKey = Registry.CurrentUser.CreateSubKey(License.CurrentProductInfo.PathConfig)
        istanza.NomeDatabase = myKey.GetValue(CONF_NAME_NOME_DATABASE)

        ' Online content defaults to on when the value is missing or empty; otherwise only "1"
        ' turns it on. The next three flags follow the same pattern but default to off.
        If myKey.GetValue(CONF_NAME_NOME_ONLINE_CONTENT) Is Nothing OrElse myKey.GetValue(CONF_NAME_NOME_ONLINE_CONTENT).ToString() = "" Then
            istanza.AbiltaContenutiOnline = True
        Else
            istanza.AbiltaContenutiOnline = myKey.GetValue(CONF_NAME_NOME_ONLINE_CONTENT) = "1"
        End If

        If myKey.GetValue(CONF_NAME_NOME_ABILITA_LOG_QUERY) Is Nothing OrElse myKey.GetValue(CONF_NAME_NOME_ABILITA_LOG_QUERY).ToString() = "" Then
            istanza.AbilitaLogQuery = False
        Else
            istanza.AbilitaLogQuery = myKey.GetValue(CONF_NAME_NOME_ABILITA_LOG_QUERY) = "1"
        End If

        If myKey.GetValue(CONF_NAME_ESPORTAZIONEMASSIVAPDF) Is Nothing OrElse myKey.GetValue(CONF_NAME_ESPORTAZIONEMASSIVAPDF).ToString() = "" Then
            istanza.EsportazioneMassivaPDFAbilitata = False
        Else
            istanza.EsportazioneMassivaPDFAbilitata = myKey.GetValue(CONF_NAME_ESPORTAZIONEMASSIVAPDF) = "1"
        End If

        If myKey.GetValue(CONF_NAME_CATASTO_ENTERPRISE) Is Nothing OrElse myKey.GetValue(CONF_NAME_CATASTO_ENTERPRISE).ToString() = "" Then
            istanza.CatastoEnterprise = False
        Else
            istanza.CatastoEnterprise = myKey.GetValue(CONF_NAME_CATASTO_ENTERPRISE) = "1"
        End If

        ' The licence count is stored as a base-2 digit string and parsed with Convert.ToInt64(…,
        ' 2): "11" gives 3, so entries 1 to 3 are read. A missing or empty value adds no entries.
        Dim numLicenze As String = myKey.GetValue(CONF_NAME_NUM_LICENZE_COMUNI)
        If numLicenze <> "" Then
            Dim numLicenze16 As Integer = CInt(Convert.ToInt64(numLicenze, 2))
            For i = 1 To numLicenze16
                Dim licenzaComune As New ProductConfiguration.LicenzaComune
                ' Each entry reads values whose names carry its 1-based index, e.g. NomeComune2,
                ' NomeDatabase2 and SQLServerDatabase2 for i = 2; Indice keeps that number for
                ' later suffixing.
                licenzaComune.NomeComune = myKey.GetValue(CONF_NAME_NOME_COMUNE & i.ToString)
                licenzaComune.NomeDataBase = myKey.GetValue(CONF_NAME_NOME_DATABASE & i.ToString)
                licenzaComune.SqlServerDataBase = myKey.GetValue(CONF_NAME_SQL_DB & i.ToString)
                licenzaComune.Indice = i
                istanza.ElencoLicenzeComune.Add(licenzaComune)
            Next
        End If

        ' GEDATEnterprise = "1" takes precedence: AccertaTu is only checked, and only set to True,
        ' when that flag is not "1".
        If myKey.GetValue(CONF_NAME_GEDAT_ENTERPRISE) IsNot Nothing AndAlso myKey.GetValue(CONF_NAME_GEDAT_ENTERPRISE) = "1" Then
            istanza.GEDATEnterpise = True
        ElseIf myKey.GetValue(CONF_NAME_ACCERTA_TU) IsNot Nothing AndAlso myKey.GetValue(CONF_NAME_ACCERTA_TU) = "1" Then
            istanza.AccertaTu = True
        Else
            istanza.GEDATEnterpise = False
        End If

        ' SQL Server settings are read only in the two enterprise modes, and all four values must
        ' then exist, since ToString is called on what GetValue returns.
        If istanza.GEDATEnterpise Or istanza.CatastoEnterprise Then
            istanza.SQLServerHost = myKey.GetValue(CONF_NAME_SQL_HOST).ToString()
            istanza.SQLServerDatabase = myKey.GetValue(CONF_NAME_SQL_DB).ToString()
            KeyReadCrypt(myKey, CONF_NAME_SQL_USERNAME, istanza.SQLServerUsername)
            KeyReadCrypt(myKey, CONF_NAME_SQL_PASSWORD, istanza.SQLServerPassword)
        End If
    End Sub

    ''' <summary>
    ''' Reads a value into destField. A value starting with "@!" has the prefix stripped and the
    ''' rest passed to Utils.Crypt.Unprotect; any other value is kept as read for this run and
    ''' written back as "@!" plus Utils.Crypt.Protect of it, so later reads take the first branch.
    ''' </summary>
    Shared Sub KeyReadCrypt(key As RegistryKey, name As String, ByRef destField As String)
        destField = key.GetValue(name).ToString()
        If destField.StartsWith("@!") Then
            destField = Utils.Crypt.Unprotect(destField.Substring("@!".Length))
        Else
            'Conversione a pseudo cifratura
            istanza.SaveConfiguration(name, "@!" & Utils.Crypt.Protect(destField))
        End If
    End Sub

#End Region

    Public Property AccertaTu As Boolean
    Public Property GEDATEnterpise As Boolean
    ''' <summary>
    ''' Filled by Init in index order; empty when no licence count is stored.
    ''' </summary>
    Public Property ElencoLicenzeComune As New List(Of LicenzaComune)
    ''' <summary>
    ''' Nothing until a licence entry's Utilizza runs; while set, its Indice suffixes the value
    ''' names built by ConfNameNomeDatabase, ConfNameSqlDB and ProductConnection.
    ''' </summary>
    Public Property LicenzaUtilizzata As LicenzaComune
    Public Property AbiltaContenutiOnline As Boolean
    Public Property NomeDatabase As String
    Public Property SQLServerHost As String
    Public Property SQLServerDatabase As String
    Public Property SQLServerUsername As String
    Public Property SQLServerPassword As String
    Public Property EsportazioneMassivaPDFAbilitata As Boolean
    Public Property CatastoEnterprise As Boolean
    Public Property AbilitaLogQuery As Boolean

    ''' <summary>
    ''' One licence entry built by Init from index-suffixed registry values.
    ''' </summary>
    Class LicenzaComune
        Public Property NomeDataBase As String
        Public Property SqlServerDataBase As String
        Public Property NomeComune As String
        Public Overrides Function ToString() As String
            Return NomeComune
        End Function
        Public Property Indice As Integer

        ''' <summary>
        ''' Makes this entry the active one, then rereads the database path and, in the enterprise
        ''' modes, the SQL database from the suffixed names. LicenzaUtilizzata must be set first:
        ''' with Indice 2 the names become NomeDatabase2 and SQLServerDatabase2, while before it
        ''' they are unsuffixed.
        ''' </summary>
        Public Sub Utilizza()
            Current.LicenzaUtilizzata = Me
            Dim myKey = Registry.CurrentUser.CreateSubKey(License.CurrentProductInfo.PathConfig)
            ProductConfiguration.istanza.NomeDatabase = myKey.GetValue(ConfNameNomeDatabase)
            If ProductConfiguration.istanza.GEDATEnterpise Or ProductConfiguration.istanza.CatastoEnterprise Then
                ProductConfiguration.istanza.SQLServerDatabase = myKey.GetValue(ConfNameSqlDB)
            End If
        End Sub
    End Class

    ''' <summary>
    ''' Folder part of NomeDatabase; Nothing when NomeDatabase is Nothing.
    ''' </summary>
    Public ReadOnly Property PathFile As String
        Get
            Return Path.GetDirectoryName(NomeDatabase)
        End Get
    End Property

    ''' <summary>
    ''' Returns True when the program may go on. OpenSubKey opens read-only and returns Nothing for
    ''' a missing key, which counts as no database set. A missing or blank path goes straight to the
    ''' configuration form; a path whose file is absent first asks the user, and answering No
    ''' returns False, as does closing the form without OK. On success Init reloads every setting.
    ''' </summary>
    Public Shared Function Check() As Boolean
        Dim configurazioneErrata = False
        Dim key As RegistryKey = Registry.CurrentUser.OpenSubKey(License.CurrentProductInfo.PathConfig)

        Dim nomeDb As Object = Nothing
        If key IsNot Nothing Then
            nomeDb = key.GetValue(CONF_NAME_NOME_DATABASE)
            key.Close()
        End If

        If nomeDb Is Nothing OrElse String.IsNullOrEmpty(nomeDb.ToString.Trim) Then
            configurazioneErrata = True
        ElseIf Not File.Exists(nomeDb) Then
            If MessageBox.Show("Non è stato trovato il file del database utilizzato al programma, riverificare la configurazione?", "Attenzione", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) <> Windows.Forms.DialogResult.Yes Then
                Return False
            End If
            configurazioneErrata = True
        End If
        If configurazioneErrata Then
            If New frmConfigurazione(True).ShowDialog() <> Windows.Forms.DialogResult.OK Then
                Return False
            End If
        End If
        Init()
        Return True
    End Function

#Region "Lettura/Scrittura Configurazione"

    ''' <summary>
    ''' Writes a string value under the current product's config key, creating the key if needed;
    ''' the in-memory properties are not updated.
    ''' </summary>
    Public Sub SaveConfiguration(confName As String, confValue As String)
        Registry.CurrentUser.CreateSubKey(License.CurrentProductInfo.PathConfig).SetValue(confName, confValue, RegistryValueKind.String)
    End Sub


    Public Const CONF_NAME_NOME_DATABASE As String = "NomeDatabase"
    Public Const CONF_NAME_NOME_ONLINE_CONTENT As String = "AbiltaContenutiOnline"
    Public Const CONF_NAME_NOME_ABILITA_LOG_QUERY As String = "AbilitaLogQuery"
    Public Const CONF_NAME_ACCERTA_TU As String = "AccertaTU"
    Public Const CONF_NAME_GEDAT_ENTERPRISE As String = "GEDATEnterprise"
    Public Const CONF_NAME_NUM_LICENZE_COMUNI As String = "LicenzaComuni"
    Public Const CONF_NAME_NOME_COMUNE As String = "NomeComune"
    Public Const CONF_NAME_SQL_HOST As String = "SQLServerHost"
    Public Const CONF_NAME_SQL_DB As String = "SQLServerDatabase"
    Public Const CONF_NAME_SQL_USERNAME As String = "SQLServerUsername"
    Public Const CONF_NAME_SQL_PASSWORD As String = "SQLServerPassword"
    Public Const CONF_NAME_ESPORTAZIONEMASSIVAPDF As String = "StampaPDFMassiva"
    Public Const CONF_NAME_CATASTO_ENTERPRISE As String = "Enterprise"
    Public Const CONF_NAME_SERIALE As String = "Seriale"

#End Region

    ''' <summary>
    ''' Value name for the main database path: "NomeDatabase" with no licence active,
    ''' "NomeDatabase3" when the active Indice is 3. Reading it goes through Current, so it can
    ''' trigger Init.
    ''' </summary>
    Public Shared ReadOnly Property ConfNameNomeDatabase
        Get
            Return CONF_NAME_NOME_DATABASE & If(Current.LicenzaUtilizzata IsNot Nothing, Current.LicenzaUtilizzata.Indice.ToString, String.Empty)
        End Get
    End Property
    Public Shared ReadOnly Property ConfNameSqlDB
        Get
            Return CONF_NAME_SQL_DB & If(Current.LicenzaUtilizzata IsNot Nothing, Current.LicenzaUtilizzata.Indice.ToString, String.Empty)
        End Get
    End Property


    ''' <summary>
    ''' Activates the entry whose NomeComune matches, falling back to the first entry when none
    ''' does; with no entries nothing changes.
    ''' </summary>
    Public Sub UtilizzaLicenza(nomeComune As String)
        If Current.ElencoLicenzeComune.Count > 0 Then
            Dim licenza = Current.ElencoLicenzeComune.FirstOrDefault(Function(x) x.NomeComune = nomeComune)
            If licenza Is Nothing Then
                licenza = Current.ElencoLicenzeComune(0)
            End If
            licenza.Utilizza()
        End If
    End Sub

    ''' <summary>
    ''' Products are tried in list order; for each stored path whose file exists, the current
    ''' product's database is searched for in that folder, then in the folder above it. The first
    ''' file found is saved as this product's database path and ends the loop; False means no
    ''' product yielded a file. CreateSubKey leaves an empty key behind for products that had none.
    ''' </summary>
    Public Shared Function CheckAutomaticDBConfiguration() As Boolean
        Dim findedAutDbPath As Boolean = False
        For Each product In ProductSettings.Current.ProductList
            Dim dbPath As Object
            Using key = Registry.CurrentUser.CreateSubKey(product.PathConfig)
                dbPath = key.GetValue(ConfNameNomeDatabase)
            End Using
            If Not String.IsNullOrWhiteSpace(dbPath) AndAlso File.Exists(dbPath) Then
                Dim dbNewPath = Fn.FindFileMaxSize(Path.GetDirectoryName(dbPath), License.CurrentProductInfo.ProductDB)
                If String.IsNullOrWhiteSpace(dbNewPath) Then
                    dbNewPath = Fn.FindFileMaxSize(Directory.GetParent(dbPath).Parent?.FullName, License.CurrentProductInfo.ProductDB)
                End If
                If Not String.IsNullOrWhiteSpace(dbNewPath) AndAlso File.Exists(dbNewPath) Then
                    Current.SaveConfiguration(ConfNameNomeDatabase, dbNewPath)
                    findedAutDbPath = True
                    Exit For
                End If
            End If
        Next
        Return findedAutDbPath
    End Function

End Class
