// Stand-in for AxSHDocVw.AxWebBrowser, the ActiveX web browser wrapper, which does not exist on Mono.
// A plain Control with the members the project calls: it loads the page text of a URL or file and
// shows it, keeps a back/forward history and goes home to the first page it was sent to.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Net;
using System.Windows.Forms;

namespace AxSHDocVw
{
    public class AxWebBrowser : Control
    {
        private readonly List<string> m_history = new List<string>();
        private int m_current = -1;
        private WebClient m_client;
        private string m_page = "";

        public AxWebBrowser()
        {
            BackColor = SystemColors.Window;
        }

        /// <summary>The address of the page shown, "" before the first Navigate.</summary>
        public string LocationURL
        {
            get { return m_current < 0 ? "" : m_history[m_current]; }
        }

        public void Navigate(string URL)
        {
            m_history.RemoveRange(m_current + 1, m_history.Count - m_current - 1);
            m_history.Add(URL);
            m_current = m_history.Count - 1;
            load();
        }

        public void GoBack()
        {
            if (m_current <= 0) throw new InvalidOperationException("No page to go back to.");
            m_current--;
            load();
        }

        public void GoForward()
        {
            if (m_current >= m_history.Count - 1) throw new InvalidOperationException("No page to go forward to.");
            m_current++;
            load();
        }

        public void GoHome()
        {
            if (m_history.Count == 0) throw new InvalidOperationException("No home page.");
            Navigate(m_history[0]);
        }

        public void Stop()
        {
            if (m_client != null) m_client.CancelAsync();
        }

        private void load()
        {
            Stop();
            m_client = new WebClient();
            m_client.DownloadStringCompleted += (s, e) =>
            {
                if (e.Cancelled) return;
                m_page = e.Error != null ? e.Error.Message : e.Result;
                Invalidate();
            };
            m_page = "";
            Invalidate();
            m_client.DownloadStringAsync(new Uri(LocationURL, UriKind.RelativeOrAbsolute));
        }

        // AxHost's default size, which the ActiveX wrapper has until it is sized.
        protected override Size DefaultSize
        {
            get { return new Size(75, 23); }
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            TextRenderer.DrawText(e.Graphics, LocationURL + Environment.NewLine + m_page, Font, ClientRectangle,
                ForeColor, TextFormatFlags.WordBreak | TextFormatFlags.TextBoxControl);
        }
    }
}
