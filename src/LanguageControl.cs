/*
 * Declares a class with no members, so it holds no state and defines no behavior.
 */
namespace RCP
{
    public class LanguageControl
    {
    }
}
