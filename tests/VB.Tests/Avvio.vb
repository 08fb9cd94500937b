Imports System.IO
Imports System.Reflection
Imports System.Reflection.Emit

''' <summary>
''' No exe starts the runner's test domain (GetEntryAssembly is Nothing): reading Exe runs once a
''' do-nothing Avvio.exe written in the test folder, which so becomes the entry executable's folder
''' (Config, Images), as beside a program.
''' </summary>
Module Avvio
    Public ReadOnly Exe As String = Esegui()

    Private Function Esegui() As String
        Dim cartella = AppDomain.CurrentDomain.BaseDirectory
        Dim ab = AppDomain.CurrentDomain.DefineDynamicAssembly(New AssemblyName("Avvio"), AssemblyBuilderAccess.Save, cartella)
        Dim tb = ab.DefineDynamicModule("Avvio", "Avvio.exe").DefineType("Avvio")
        Dim main = tb.DefineMethod("Main", MethodAttributes.Public Or MethodAttributes.Static, GetType(Void), Type.EmptyTypes)
        main.GetILGenerator().Emit(OpCodes.Ret)
        tb.CreateType()
        ab.SetEntryPoint(main)
        ab.Save("Avvio.exe")
        AppDomain.CurrentDomain.ExecuteAssembly(Path.Combine(cartella, "Avvio.exe"))
        Return Path.Combine(cartella, "Avvio.exe")
    End Function
End Module
