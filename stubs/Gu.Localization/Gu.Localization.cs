// Stand-in for Gu.Localization: only Translator.Culture, which RCP sets to switch its language.
using System.Globalization;

namespace Gu.Localization
{
    public static class Translator
    {
        public static CultureInfo Culture
        {
            get { return CultureInfo.CurrentUICulture; }
            set { CultureInfo.CurrentUICulture = value; }
        }
    }
}
