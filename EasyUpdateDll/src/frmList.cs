/*
 * Lists the programs known to an EasyUpdate instance, shows each one's description and languages,
 * and downloads and launches the chosen installer. Rows in ListProg are added in the same order as
 * easy.listSoft, so a selected row index doubles as the index into that list. The Download object
 * reports start, progress and end through events, which the Set helpers route onto the form's
 * thread before touching the status label or progress bar. When a download ends, the saved file is
 * started and the whole application exits.
 */
using System;
using System.Windows.Forms;
using System.Diagnostics;

namespace EasyUpdateDll {
    public partial class frmList : Form {

        /// <summary>
        /// Supplies the software list and the local path that downloads are written to and launched
        /// from.
        /// </summary>
        EasyUpdate easy;
        /// <summary>
        /// Null whenever no row is selected; the link and download handlers check for this.
        /// </summary>
        Software currentSoft;
        Download dwnld;

        private delegate void SetTextCallback(string text);
        private delegate void SetIntCallback(int i);

        public frmList(EasyUpdate e) {
            easy = e;
            InitializeComponent();
            showlist();
            // Subscribed once here, so each start call reuses the same three handlers.
            dwnld = new Download();
            dwnld.start_dl+= new start_dlEvent(dwnld_start_dl);
            dwnld.progress +=new progressEvent(dwnld_progress);
            dwnld.end_dl +=new end_dlEvent(dwnld_end_dl);

        }

        void dwnld_end_dl(int actual_pos) {
            SetText("Download finish, setup begin ...");
            SetVal(0);
            Process P = new Process();
            P.EnableRaisingEvents = false;
            // Runs the file the download just wrote, since cmdDownload_Click targets this same
            // path.
            P.StartInfo.FileName = easy.downloadPath;
            P.Start();
            Application.Exit();
        }

        void dwnld_progress(int actual_pos) {
            SetVal(actual_pos);
        }

        void dwnld_start_dl(long totalfilelen, int resumepos, int timestart) {
            // The total file length becomes the bar's maximum so that positions from the progress
            // event fill it proportionally.
            SetMax((int)totalfilelen);
            SetText("Download file ...");
        }

        public void selectProg(int key) {
            // Selecting the row raises SelectedIndexChanged, which loads currentSoft and the
            // description.
            ListProg.Items[key].Selected = true;
            linkProg.Focus();
        }

        private void showlist() {
            ListProg.Items.Clear();
            for (int i = 0; i < easy.listSoft.Count; i++) {
                Software s = (Software)easy.listSoft[i];
                string version = "";
                // For example, version "2.0" with myversion "" gives "new", and with "1.0" gives
                // "update".
                if (s.version == s.myversion) version = "OK";
                else if (s.myversion == "") version = "new";
                else version = "update";
                String[] row = {s.name , s.author, s.version, version };
                ListProg.Items.Add(new ListViewItem(row));
            }
        }

        private void ListProg_SelectedIndexChanged(object sender, EventArgs e) {
            // Disabled first so the button stays off when the selection is cleared.
            cmdDownload.Enabled = false;

            if (ListProg.SelectedIndices.Count > 0) {
                int i = ListProg.SelectedIndices[0];
                currentSoft = (Software)easy.listSoft[i];
                txtDesc.Text = currentSoft.comment;
                // Download is offered for new or outdated programs only, matching the "OK" status
                // in showlist.
                cmdDownload.Enabled = !(currentSoft.version == currentSoft.myversion);
                picFR.Visible = currentSoft.containsLg(LANGUAGE.FR);
                picDE.Visible = currentSoft.containsLg(LANGUAGE.DE);
                picUK.Visible = currentSoft.containsLg(LANGUAGE.UK);
                picNL.Visible = currentSoft.containsLg(LANGUAGE.NL);

            }
            else {
                txtDesc.Text = "";
                currentSoft = null;
            }
        }

        private void linkProg_LinkClicked(object sender, LinkLabelLinkClickedEventArgs e) {
            if (currentSoft != null) {
                Process P = new Process();
                P.EnableRaisingEvents = false;
                Uri site;
                // Only absolute http or https addresses are opened, after trimming spaces;
                // anything else is ignored without a message.
                if (!Uri.TryCreate(currentSoft.website.Trim(), UriKind.Absolute, out site)
                    || (site.Scheme != Uri.UriSchemeHttp && site.Scheme != Uri.UriSchemeHttps)) {
                    return;
                }
                P.StartInfo.FileName = site.AbsoluteUri;
                P.Start();
            }
        }

        private void cmdDownload_Click(object sender, EventArgs e) {
            if (currentSoft != null) {
                dwnld.start(easy.downloadPath, currentSoft.link);
            }
        }

        private void frmList_Load(object sender, EventArgs e) {
            ListProg.Focus();
        }

        private void SetText(string text) {
            if (this.txtStatut.InvokeRequired) {
                SetTextCallback d = new SetTextCallback(SetText);
                // Invoke re-enters this method on the form's thread, where InvokeRequired is false
                // and the label is set directly.
                this.Invoke(d, new object[] { text });
            }
            else {
                this.txtStatut.Text = text;
            }
        }

        private void SetMax(int Max) {
            if (this.ProgressStatut.InvokeRequired) {
                SetIntCallback d = new SetIntCallback(SetMax);
                this.Invoke(d, new object[] { Max });
            }
            else {
                this.ProgressStatut.Maximum = Max;
            }
        }

        private void SetVal(int val) {
            if (this.ProgressStatut.InvokeRequired) {
                SetIntCallback d = new SetIntCallback(SetVal);
                this.Invoke(d, new object[] { val });
            }
            else {
                this.ProgressStatut.Value = val;
            }
        }

        private void frmList_FormClosing(object sender, FormClosingEventArgs e) {
            // Stops any download still running when the window closes.
            dwnld.stop_dl();
        }
    }
}
