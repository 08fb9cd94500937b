using System;
using System.IO;
using System.Reflection;
using System.Reflection.Emit;

namespace CSharp.Tests
{
    // No exe starts the runner's test domain (GetEntryAssembly is null): reading Exe runs once a do-nothing Avvio.exe
    // written in the test folder, which so becomes the entry executable's folder (Print\Layout), as beside Enc.exe.
    static class Avvio
    {
        public static readonly string Exe = Esegui();

        static string Esegui()
        {
            string cartella = AppDomain.CurrentDomain.BaseDirectory;
            var ab = AppDomain.CurrentDomain.DefineDynamicAssembly(new AssemblyName("Avvio"), AssemblyBuilderAccess.Save, cartella);
            var tb = ab.DefineDynamicModule("Avvio", "Avvio.exe").DefineType("Avvio");
            var main = tb.DefineMethod("Main", MethodAttributes.Public | MethodAttributes.Static, typeof(void), Type.EmptyTypes);
            main.GetILGenerator().Emit(OpCodes.Ret);
            tb.CreateType();
            ab.SetEntryPoint(main);
            ab.Save("Avvio.exe");
            AppDomain.CurrentDomain.ExecuteAssembly(Path.Combine(cartella, "Avvio.exe"));
            return Path.Combine(cartella, "Avvio.exe");
        }
    }
}
