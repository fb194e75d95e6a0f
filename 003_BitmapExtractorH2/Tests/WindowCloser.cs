using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Forms;

namespace Bitmap_Extractor_H2.Tests
{
    /// <summary>
    /// Closes each shown window whose type name is listed, after noting it and handing it to
    /// Inspect, so a handler that opens a modal window returns to the test.
    /// </summary>
    public sealed class WindowCloser : IDisposable
    {
        public readonly List<Form> Closed = new List<Form>();
        public Action<Form> Inspect = F => { };
        private readonly Timer Ticker = new Timer { Interval = 100 };

        public WindowCloser(params string[] TypeNames)
        {
            Ticker.Tick += (s, e) => {
                foreach (Form F in Application.OpenForms.Cast<Form>().ToList())
                    if (F.Visible && !Closed.Contains(F) && TypeNames.Any(N => F.GetType().FullName.Contains(N))) {
                        Closed.Add(F);
                        Inspect(F);
                        F.Close();
                    }
            };
            Ticker.Start();
        }

        public void Dispose()
        {
            Ticker.Dispose();
        }
    }
}
