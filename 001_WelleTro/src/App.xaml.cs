using System.Windows;

namespace WelleTro
{
    /// <summary>
    /// The start: App.xaml opens MainWindow (StartupUri).
    /// </summary>
    public partial class App : Application
    {
    }
}
