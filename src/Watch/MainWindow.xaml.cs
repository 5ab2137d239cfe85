/*
 * Runs a clock-and-launcher window. A timer started in the constructor rewrites the time label
 * every three seconds and puts the window back to its normal state, while the Loaded handlers fill
 * the time, month and day labels once when they appear. Each icon's mouse-down handler passes a
 * URI scheme or shell app path to Process.Start, and the shell picks the app that opens it.
 */
using System;
using System.Diagnostics;
using System.Windows;
using System.Windows.Input;
using System.Windows.Threading;
using System.Threading.Tasks;

namespace Watch
{
    /// <summary>
    /// Interaction logic for MainWindow.xaml
    /// </summary>
    public partial class MainWindow : Window
    {
        
        private void TimeTick(object sender, EventArgs e)
        {
            // ToShortTimeString follows the current culture's short time pattern, so only hours
            // and minutes show, and the minute can lag by up to one three-second interval.
            TimeLabel.Content = DateTime.Now.ToShortTimeString();
            // Runs on every tick, so a minimize or maximize is undone within at most three
            // seconds.
            WatchWindow.WindowState = WindowState.Normal;
        }

        public MainWindow()
        {
            InitializeComponent();
            // The timer is only a local, but a running DispatcherTimer is kept alive by its
            // dispatcher and ticks on the UI thread, so TimeTick can set controls directly.
            DispatcherTimer clockTimer = new DispatcherTimer();
            clockTimer.Tick += TimeTick;
            // The arguments are hours, minutes and seconds. The first tick comes only after one
            // full interval.
            clockTimer.Interval = new TimeSpan(0, 0, 3);
            clockTimer.Start();
        }

        private void Window_Loaded(object sender, RoutedEventArgs e)
        {
        }

        private void TimeLabel_Loaded(object sender, RoutedEventArgs e)
        {
            // Fills the label at load, so it is not blank until the timer's first tick.
            TimeLabel.Content = DateTime.Now.ToShortTimeString();
        }

        private void Photos_MouseDown(object sender, MouseButtonEventArgs e)
        {
            Process.Start("ms-photos://");
        }

        private void Monthlabel_Loaded(object sender, RoutedEventArgs e)
        {
            // Shows the month as a bare integer, such as 3, with no leading zero or name. The
            // timer never refreshes it.
            Monthlabel.Content = DateTime.Now.Month;
        }

        private void DayLabel_Loaded(object sender, RoutedEventArgs e)
        {
            DayLabel.Content = DateTime.Now.Day;
        }

        private void Calendar_MouseDown(object sender, MouseButtonEventArgs e)
        {
            Process.Start(@"shell:appsFolder\microsoft.windowscommunicationsapps_8wekyb3d8bbwe!microsoft.windowslive.calendar");
        }

        private void DayLabel_MouseDown(object sender, MouseButtonEventArgs e)
        {
            // Starts the same shell app path as Calendar_MouseDown, so the day label acts as a
            // second calendar button.
            Process.Start(@"shell:appsFolder\microsoft.windowscommunicationsapps_8wekyb3d8bbwe!microsoft.windowslive.calendar");
        }

        private void Mail_MouseDown(object sender, MouseButtonEventArgs e)
        {
                Process.Start(@"shell:appsFolder\microsoft.windowscommunicationsapps_8wekyb3d8bbwe!microsoft.windowslive.mail");
            
        }

        private void Itunes_MouseDown(object sender, MouseButtonEventArgs e)
        {
            
                Process.Start(@"Itunes:");
           
        }

        private void Maps_MouseDown(object sender, MouseButtonEventArgs e)
        {
            
                Process.Start(@"bingmaps:");
           
        }

        private void Settings_MouseDown(object sender, MouseButtonEventArgs e)
        {
            Process.Start(@"shell:appsFolder\windows.immersivecontrolpanel_cw5n1h2txyewy!microsoft.windows.immersivecontrolpanel");
        }

        private void Skype_MouseDown(object sender, MouseButtonEventArgs e)
        {
            Process.Start(@"skype:");
        }

        private void Camera_MouseDown(object sender, MouseButtonEventArgs e)
        {
            Process.Start(@"microsoft.windows.camera:");
        }

        private void Weather_MouseDown(object sender, MouseButtonEventArgs e)
        {
            
                Process.Start(@"msnweather:");
          
        }

        private async void Window_StateChanged(object sender, EventArgs e)
        {
            await Task.Delay(1000);
        }

        private void Time_MouseDown(object sender, MouseButtonEventArgs e)
        {
            Process.Start("ms-clock://");
        }

        private void Vk_MouseDown(object sender, MouseButtonEventArgs e)
        {
            // A web address, so the shell opens it in the default browser.
            Process.Start(@"https://vk.com/im");
        }
    }
}
