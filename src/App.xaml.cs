/*
 * Defines the WPF application class; its constructor adds no startup logic.
 */
namespace RCP {
    
    
    /// <summary>
    /// App
    /// </summary>
    public partial class App : System.Windows.Application {
        
        public App() {
        }
    }
}
