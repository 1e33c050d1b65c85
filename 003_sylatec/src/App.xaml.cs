/*
 * Lets only one copy of the app run: startup goes on only when this process owns the named mutex,
 * and otherwise the app shuts down.
 */
using System.Windows;
using System.Windows.Media.Animation;
using System.Threading;
namespace sylatec
{
    public partial class App : Application
    {
        #region 实例互斥

        private static Mutex mutex;
        protected override void OnStartup(StartupEventArgs e)
        {
            mutex = new Mutex(true, "OnlyRun_Visual");
            // A zero timeout returns at once, and gives false while another process holds the
            // name.
            if (mutex.WaitOne(0, false))
            {
                base.OnStartup(e);
            }
            else
            {
                Shutdown();
            }
        }
        #endregion
    }
}
