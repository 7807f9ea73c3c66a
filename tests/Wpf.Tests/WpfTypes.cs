using System;
using System.Reflection;
using System.Reflection.Emit;

namespace Wpf.Tests
{
    // Mono has no WPF: the program's logic classes name a few of its types (message box enums, the window a
    // class keeps), so the tests serve an empty PresentationFramework that holds just those.
    static class WpfTypes
    {
        static AssemblyBuilder framework;

        public static void Serve()
        {
            AppDomain.CurrentDomain.AssemblyResolve += (sender, e) =>
            {
                if (!e.Name.StartsWith("PresentationFramework,")) return null;
                if (framework != null) return framework;
                framework = AppDomain.CurrentDomain.DefineDynamicAssembly(new AssemblyName("PresentationFramework"), AssemblyBuilderAccess.Run);
                ModuleBuilder module = framework.DefineDynamicModule("PresentationFramework");
                foreach (string name in new[] { "MessageBoxButton", "MessageBoxResult" })
                    module.DefineEnum("System.Windows." + name, TypeAttributes.Public, typeof(int)).CreateType();
                module.DefineType("System.Windows.Window", TypeAttributes.Public).CreateType();
                return framework;
            };
        }
    }
}
