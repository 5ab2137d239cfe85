using System.Windows;

namespace Watch
{
    public partial class App : Application
    {
    }
}
