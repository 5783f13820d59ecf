// Stand-in for PascalABC.NET's Timers unit: a timer that calls its procedure on the window's
// thread, through the Windows Forms timer.
using System;

namespace Timers
{
    public class Timer
    {
        readonly System.Windows.Forms.Timer timer = new System.Windows.Forms.Timer();

        public Timer(int ms, Action procedure)
        {
            timer.Interval = ms;
            timer.Tick += (sender, e) => procedure();
        }

        public void Start()
        {
            timer.Start();
        }

        public void Stop()
        {
            timer.Stop();
        }
    }
}
