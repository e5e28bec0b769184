/*
 * Builds all of its controls in OnLoad, so the caller must set msgText, linkDisplay and linkUrl
 * before showing the dialog; changes made after that are not picked up.
 */
using System.Diagnostics;
using System.Windows.Forms;

namespace Taldetro.CYRODOR.ActiveX
{
    /// <summary>
    /// Shows the server's message from validateAccess, with its link when it gives one.
    /// </summary>
    internal class NotificationDialog : Form
    {
        public string msgText;
        public string linkDisplay;
        public string linkUrl;

        protected override void OnLoad(System.EventArgs e)
        {
            var layout = new FlowLayoutPanel { Dock = DockStyle.Fill, FlowDirection = FlowDirection.TopDown, Padding = new Padding(12) };
            // The width is capped at 360 with height 0, so long messages wrap and grow downward.
            layout.Controls.Add(new Label { Text = msgText, AutoSize = true, MaximumSize = new System.Drawing.Size(360, 0) });
            if (!string.IsNullOrEmpty(linkUrl))
            {
                // Without linkDisplay, the raw URL is shown as the link text.
                var link = new LinkLabel { Text = string.IsNullOrEmpty(linkDisplay) ? linkUrl : linkDisplay, AutoSize = true };
                link.LinkClicked += (sender, args) => Process.Start(linkUrl);
                layout.Controls.Add(link);
            }
            var ok = new Button { Text = "OK", DialogResult = DialogResult.OK };
            layout.Controls.Add(ok);
            Controls.Add(layout);
            // Enter presses OK, which closes a modal ShowDialog with DialogResult.OK.
            AcceptButton = ok;
            Text = "CYRODOR";
            ClientSize = new System.Drawing.Size(400, 160);
            StartPosition = FormStartPosition.CenterScreen;
            base.OnLoad(e);
        }
    }
}
