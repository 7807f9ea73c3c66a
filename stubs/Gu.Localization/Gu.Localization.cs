// Stand-in for Gu.Localization: only Translator.Culture, which RCP sets to switch its language, and
// Translator.Cultures, the cultures RCP has resources for, which it offers in its language list.
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Resources;

namespace Gu.Localization
{
    public static class Translator
    {
        public static CultureInfo Culture
        {
            get { return CultureInfo.CurrentUICulture; }
            set { CultureInfo.CurrentUICulture = value; }
        }

        // The neutral language of the program and each culture with a satellite folder beside it.
        public static IReadOnlyList<CultureInfo> Cultures
        {
            get
            {
                Assembly program = Assembly.GetEntryAssembly();
                var neutral = program.GetCustomAttribute<NeutralResourcesLanguageAttribute>();
                string dir = Path.GetDirectoryName(program.Location);
                return CultureInfo.GetCultures(CultureTypes.AllCultures)
                    .Where(c => c.Name != "" && (c.Name == neutral?.CultureName || File.Exists(Path.Combine(dir, c.Name, program.GetName().Name + ".resources.dll"))))
                    .ToList();
            }
        }
    }
}
