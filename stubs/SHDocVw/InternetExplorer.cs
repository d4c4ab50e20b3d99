// Stands in for the browser automation (SHDocVw.InternetExplorer) through which the subscription
// check (MarsGlobal._CheckMaint) asks the vendor's site. A licence service: it always refuses.
using System;

namespace SHDocVw
{
    public class InternetExplorer
    {
        public bool Visible { get; set; }
        public bool Busy { get; private set; }
        public object Document { get; private set; }

        public void Navigate(string URL, object Flags = null, object TargetFrameName = null, object PostData = null, object Headers = null)
        {
            throw new InvalidOperationException("The subscription service refuses the check.");
        }

        public void Quit()
        {
            Document = null;
        }
    }

    public class InternetExplorerClass : InternetExplorer { }
}
