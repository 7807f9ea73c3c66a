using System;
using System.IO;
using System.Reflection;
using System.Reflection.Emit;
using RCP;
using Xunit;

// The database tests point Constants.dbnamestring at their own files one after another.
[assembly: CollectionBehavior(DisableTestParallelization = true)]

namespace Wpf.Tests
{
    // DatabaseControl's methods name WPF's message-box enums in their guards, and Calendarcontrol keeps a window;
    // Mono has no PresentationFramework: the tests lend it those types (no guard shows a box here).
    static class TestDatabase
    {
        static readonly Lazy<Assembly> wpf = new Lazy<Assembly>(() =>
        {
            var assembly = AppDomain.CurrentDomain.DefineDynamicAssembly(new AssemblyName("PresentationFramework"), AssemblyBuilderAccess.Run);
            var module = assembly.DefineDynamicModule("PresentationFramework");
            foreach (string name in new[] { "MessageBoxButton", "MessageBoxResult" })
                module.DefineEnum("System.Windows." + name, TypeAttributes.Public, typeof(int)).CreateType();
            module.DefineType("System.Windows.Window", TypeAttributes.Public).CreateType();
            return assembly;
        });

        static TestDatabase()
        {
            AppDomain.CurrentDomain.AssemblyResolve += (s, e) => e.Name.StartsWith("PresentationFramework,") ? wpf.Value : null;
        }

        // Called first by a class whose type names the window: the static constructor lends the types.
        internal static void LendWpf() { }

        // Connects db to a new database file, as the start connects it (and makes its tables).
        internal static DatabaseControl Open(DatabaseControl db)
        {
            Constants.dbnamestring = Path.Combine(Path.GetTempPath(), "rcp" + Guid.NewGuid().ToString("N") + ".db");
            Assert.True(db.connect(false));
            return db;
        }

        internal static Worker Worker(DatabaseControl db)
        {
            var worker = new Worker("Jan", "Kowalski", new System.Collections.Generic.List<Token>(), 20, "", "", "", "", 0, true);
            Assert.True(db.addWorker(worker));
            int id = 0;
            Assert.True(db.getLastRowID(ref id));
            worker.updateID(id);
            return worker;
        }
    }
}
