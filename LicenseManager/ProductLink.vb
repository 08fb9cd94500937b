Imports Microsoft.Win32
Imports LicenseManager.Fn

''' <summary>
''' Lets one product find another product's executable, check which products are running, and pass
''' commands to a product through a Comandi.dat text file in that product's folder.
''' </summary>
Public Class ProductLink

    Private Const CAR_SEPARATORE As String = ","
    ''' <summary>
    ''' Stands in for a comma inside a parameter so that the comma-separated command line still
    ''' splits correctly; GetAction turns it back into a comma.
    ''' </summary>
    Private Const CAR_ESCAPESEPARATORE As String = "\o\"
    ''' <summary>
    ''' A line holding only this marker at the top of the command file means the last command was
    ''' consumed, and GetAction then returns Nothing.
    ''' </summary>
    Private Const CAR_AZIONE_LETTA As String = "*"

    ''' <summary>
    ''' One command: Comando is the first comma-separated field of a line, and Parametri holds the
    ''' remaining fields in order.
    ''' </summary>
    Public Class Azione
        Public Property Comando As String
        Public Property Parametri As New List(Of String)
    End Class

    ''' <summary>
    ''' Reads the product's executable path from the registry. If none is stored, it searches the
    ''' folder above this assembly's folder for the largest file with the product's EXE name and
    ''' stores what it finds. Any exception, including an unknown product ID in First, yields
    ''' Nothing.
    ''' </summary>
    Public Shared Function GetProductLink(pro As ProductInfo.ProductType) As String
        Try
            ' A missing key (first run) reads as no stored path.
            Dim val As Object = Nothing
            Using key = Registry.CurrentUser.OpenSubKey(License.CurrentProductInfo.PathConfig)
                If key IsNot Nothing Then val = key.GetValue(ProductSettings.Current.ProductList.First(Function(x) x.ProductID = pro).LinkRegistryName)
            End Using
            If val Is Nothing OrElse val = "" Then
                ' For example, with this assembly in C:\Suite\Tools the search covers every folder
                ' under C:\Suite. With it in C:\Tools the root would be C:\, which FindFileMaxSize
                ' refuses, returning Nothing.
                val = FindFileMaxSize(ProductLinkRoot, ProductSettings.Current.GetProductInfo(pro).ProductEXE)
                If val IsNot Nothing AndAlso val <> "" Then
                    ' Storing the found path lets later calls skip the recursive search.
                    SaveProductLink(pro, val)
                End If
            End If
            Return val
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' The folder that contains the folder this assembly lives in, or Nothing if it cannot be
    ''' worked out.
    ''' </summary>
    Private Shared ReadOnly Property ProductLinkRoot As String
        Get
            Try
                Return IO.Directory.GetParent(Reflection.Assembly.GetExecutingAssembly().Location).Parent.FullName
            Catch ex As Exception
                Return Nothing
            End Try
        End Get
    End Property

    ''' <summary>
    ''' CreateSubKey opens the key or creates it, so this also works on first run. Unlike the
    ''' readers here, it lets exceptions reach the caller.
    ''' </summary>
    Public Shared Sub SaveProductLink(pro As ProductInfo.ProductType, path As String)
        Registry.CurrentUser.CreateSubKey(License.CurrentProductInfo.PathConfig).SetValue(ProductSettings.Current.ProductList.First(Function(x) x.ProductID = pro).LinkRegistryName, path)
    End Sub

    ''' <summary>
    ''' Reports False instead of throwing when the settings cannot be read, for example when the
    ''' current product is missing.
    ''' </summary>
    Public Shared Function IsAnotherTypeRunning() As Boolean
        Try
            'Leggi tutti i tipi diversi da licenza corrente
            Dim altriProdotti = ProductSettings.Current.ProductList.Where(Function(x) x.ProductID <> License.CurrentProductInfo.ProductID).ToList
            'rispondi true se uno è in esecuzione
            Return altriProdotti.Any(Function(x) IsRunning(x.ProductID))
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Shared Function IsRunning(pro As ProductInfo.ProductType) As Boolean
        Try
            ' Matches by process name, the EXE name without its extension. Prog.exe counts as
            ' running if any process named Prog exists, whatever its folder.
            Return Process.GetProcessesByName(IO.Path.GetFileNameWithoutExtension(ProductSettings.Current.ProductList.First(Function(y) y.ProductID = pro).ProductEXE)).Length > 0
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Shared Sub SendAction(pro As ProductInfo.ProductType, azioneInviare As Azione, user As String, password As String)
        Dim exePath As String = GetProductLink(pro)
        Dim pInfo As ProductInfo = ProductSettings.Current.GetProductInfo(pro)
        ' Both checks throw before anything is written, so no command file is created for a
        ' product whose executable is not found.
        If exePath Is Nothing OrElse exePath.Trim = "" Then Throw New Exception("Impossibile inviare un azione: configurare il collegamento con il prodotto " + pInfo.Name)
        If Not IO.File.Exists(exePath) Then Throw New Exception("Impossibile inviare un azione: non è stato trovato l'eseguibile del prodotto " + pInfo.Name)

        Dim fp As String = IO.Directory.GetParent(exePath).FullName & "\" & FILE_COMANDI

        Dim contenuto As String = ""
        contenuto = azioneInviare.Comando
        For i As Integer = 0 To azioneInviare.Parametri.Count - 1
            ' Example: Comando "EsploraDati_DEN" with the parameter "A, B" becomes the line
            ' "EsploraDati_DEN,A\o\ B".
            contenuto = contenuto & CAR_SEPARATORE & azioneInviare.Parametri(i).Replace(CAR_SEPARATORE, CAR_ESCAPESEPARATORE)
        Next

        Dim contenutoOld As String = ""
        If IO.File.Exists(fp) Then contenutoOld = IO.File.ReadAllText(fp)

        ' The new command is prepended, so it becomes the first line and is what GetAction reads
        ' next. Older lines, including earlier read markers, stay below it and are not read again.
        IO.File.WriteAllText(fp, contenuto + vbCrLf & contenutoOld)

        'Se il prodotto è chiuso, aprilo
        OpenIfClosed(pro, user, password)

    End Sub

    Public Const FILE_COMANDI As String = "Comandi.dat"

    ''' <summary>
    ''' Reads only the first line of Comandi.dat beside this assembly. It leaves azioneLetta as
    ''' Nothing when the file is missing, when the line is blank or the read marker, or when any
    ''' error occurs.
    ''' </summary>
    Public Shared Sub GetAction(ByRef azioneLetta As Azione)

        azioneLetta = Nothing
        Try
            Dim filename As String = IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.GetModules()(0).FullyQualifiedName) + "\" + FILE_COMANDI

            If Not IO.File.Exists(filename) Then Exit Sub

            Dim sr As New IO.StreamReader(filename)
            Dim cmd As String = sr.ReadLine
            sr.Close()

            If cmd = Nothing OrElse cmd.Trim = "" OrElse cmd.Trim = CAR_AZIONE_LETTA Then Exit Sub

            ' Splitting on the comma and then restoring escaped commas in each parameter reverses
            ' SendAction's encoding. For example, "Apri,A\o\ B" gives Comando "Apri" and one
            ' parameter "A, B".
            Dim parti As String() = cmd.Split(CAR_SEPARATORE)
            azioneLetta = New Azione
            azioneLetta.Comando = parti(0)
            If parti.Length > 1 Then
                For i As Integer = 1 To parti.Length - 1
                    azioneLetta.Parametri.Add(parti(i).Replace(CAR_ESCAPESEPARATORE, CAR_SEPARATORE))
                Next
            End If
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Marks the current command as consumed by prepending the marker line, so the next GetAction
    ''' returns Nothing until a new command is prepended. Call it after handling a command from
    ''' GetAction.
    ''' </summary>
    Public Shared Sub SetActionAsRead()
        Dim filename As String = IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.GetModules()(0).FullyQualifiedName) + "\" + FILE_COMANDI
        Dim contenuto As String = ""
        If IO.File.Exists(filename) Then contenuto = IO.File.ReadAllText(filename)
        IO.File.WriteAllText(filename, CAR_AZIONE_LETTA & vbCrLf & contenuto)
    End Sub

    ''' <summary>
    ''' Prefixes for the command-line arguments that OpenIfClosed passes when starting a product and
    ''' that GetParams reads back inside it.
    ''' </summary>
    Public Const CMD_COMANDO_LICENZA As String = "/L_"
    Public Const CMD_COMANDO_USERNAME As String = "/U_"
    Public Const CMD_COMANDO_PASSWORD As String = "/P_"


    ''' <summary>
    ''' Command names sent as Comando. Several products share the same strings, so the meaning
    ''' depends on which product receives them.
    ''' </summary>
    Public Const GEPRA_CMD_RICERCA_INCROCIATA_CF As String = "RicercaIncrociata_CF"
    Public Const GEPRA_CMD_RICERCA_INCROCIATA_DENOM As String = "RicercaIncrociata_DENOMINAZIONE"
    Public Const GEPRA_CMD_RICERCA_INCROCIATA_IDENT As String = "RicercaIncrociata_IDENTIFICATIVO"
    Public Const GEPRA_CMD_ACCERTAMENTO As String = "Accertamento"

    Public Const TARSU_CMD_ESPLORA_DATI_CF As String = "EsploraDati_CF"
    Public Const TARSU_CMD_ESPLORA_DATI_DENOMINAZIONE As String = "EsploraDati_DEN"
    Public Const TARSU_CMD_ESPLORA_DATI_IDIMMOBB As String = "EsploraDati_IMM"
    Public Const TARSU_CMD_APRI As String = "Apri"

    Public Const ICI_CMD_ESPLORA_DATI_CF As String = "EsploraDati_CF"
    Public Const ICI_CMD_ESPLORA_DATI_DENOMINAZIONE As String = "EsploraDati_DEN"
    Public Const ICI_CMD_APRI As String = "Apri"

    Public Const DOCFA_CMD_ESPLORA_DATI_CF As String = "EsploraDati_CF"
    Public Const DOCFA_CMD_ESPLORA_DATI_DENOMINAZIONE As String = "EsploraDati_DEN"
    Public Const DOCFA_CMD_ESPLORA_DATI_IDIMMOBB As String = "EsploraDati_IMM"
    Public Const DOCFA_CMD_APRI As String = "Apri"

    Public Const DDR_CMD_ESPLORA_DATI_CF As String = "EsploraDati_CF"
    Public Const DDR_CMD_ESPLORA_DATI_DENOMINAZIONE As String = "EsploraDati_DEN"
    Public Const DDR_CMD_APRI As String = "Apri"

    Public Const RUOLO_CMD_ESPLORA_DATI_CF As String = "EsploraDati_CF"
    Public Const RUOLO_CMD_ESPLORA_DATI_DENOMINAZIONE As String = "EsploraDati_DEN"
    Public Const RUOLO_CMD_APRI As String = "Apri"

    Public Const CATASTO_CMD_ESPLORA_DATI_CF As String = "EsploraDati_CF"
    Public Const CATASTO_CMD_ESPLORA_DATI_DENOMINAZIONE As String = "EsploraDati_DEN"
    Public Const CATASTO_CMD_ESPLORA_DATI_IDIMMOBB As String = "EsploraDati_IMM"
    Public Const CATASTO_CMD_APRI As String = "Apri"

    Public Const ENC_CMD_APRI As String = "Apri"
    Public Const ENC_CMD_ESPLORA_DATI_CF As String = "EsploraDati_CF"

    ''' <summary>
    ''' Returns the text after the first argument whose first three characters, upper-cased, equal
    ''' parName. For example, "/u_abc" with "/U_" gives "abc". parName must itself be upper case to
    ''' match, and Nothing means no such argument.
    ''' </summary>
    Public Shared Function GetParams(parName) As String
        Dim args As String() = Environment.GetCommandLineArgs
        For Each a As String In args
            If a.Length >= 3 AndAlso a.Substring(0, 3).ToUpper = parName Then
                Return a.Substring(3)
            End If
        Next
        Return Nothing
    End Function

    Public Shared Sub OpenIfClosed(pro As ProductInfo.ProductType, username As String, password As String)

        Dim pInfo As ProductInfo = ProductSettings.Current.ProductList.First(Function(x) x.ProductID = pro)
        Dim parametri As String = ""
        ' Credentials, plus the NomeComune of the license in use when the license list is not
        ' empty, are passed only under these two configuration flags. Otherwise the product starts
        ' with no arguments.
        If ProductConfiguration.Current.AccertaTu Or ProductConfiguration.Current.GEDATEnterpise Then
            parametri = CMD_COMANDO_USERNAME & username & " " & CMD_COMANDO_PASSWORD & password
            If ProductConfiguration.Current.ElencoLicenzeComune.Count > 0 Then
                parametri += " " & CMD_COMANDO_LICENZA & ProductConfiguration.Current.LicenzaUtilizzata.NomeComune
            End If
        End If

        ' A process whose main module path contains the EXE name counts as open, and nothing is
        ' started. Processes whose module cannot be read throw and are skipped.
        For Each p In Process.GetProcesses
            Try
                If p.MainModule.FileName.Contains(ProductSettings.Current.GetProductInfo(pro).ProductEXE) Then
                    Exit Sub
                End If
            Catch ex As Exception
            End Try
        Next
        ' Calls GetProductLink again, so this can trigger the registry lookup or the folder
        ' search.
        Process.Start(GetProductLink(pro), parametri)


    End Sub

End Class
