/*
 * Copies the body of a web response into a file on a background thread and reports on it through
 * three events. start saves the path, the URL and the calling thread's synchronization context,
 * then launches run. stop_dl sets a volatile flag that the copy loop checks before each read.
 * start_dl and progress fire on the worker thread, so handlers that touch controls must marshal
 * themselves, while end_dl is posted to the saved context.
 */
using System;
using System.IO;
using System.Net;
using System.Threading;

namespace EasyUpdateDll {
    public delegate void start_dlEvent(long totalfilelen, int resumepos, int timestart);
    public delegate void progressEvent(int actual_pos);
    public delegate void end_dlEvent(int actual_pos);

    public class Download {
        public event start_dlEvent start_dl;
        public event progressEvent progress;
        public event end_dlEvent end_dl;

        private volatile bool stopped;
        private string dlPath;
        private string dlUrl;
        private SynchronizationContext caller;

        public void start(string path, string url) {
            dlPath = path;
            dlUrl = url;
            stopped = false;
            // end_dl is raised on the thread that called start (the window's), so that its
            // handler can end the program.
            caller = SynchronizationContext.Current ?? new SynchronizationContext();
            Thread t = new Thread(new ThreadStart(run));
            t.IsBackground = true;
            t.Start();
        }

        public void stop_dl() {
            stopped = true;
        }

        private void run() {
            WebRequest req = WebRequest.Create(dlUrl);
            using (WebResponse resp = req.GetResponse())
            using (Stream input = resp.GetResponseStream())
            using (FileStream output = new FileStream(dlPath, FileMode.Create)) {
                // ContentLength is -1 when the server sends no length; the resume position is
                // always 0 because FileMode.Create truncates the file.
                if (start_dl != null) start_dl(resp.ContentLength, 0, Environment.TickCount);
                byte[] buffer = new byte[8192];
                int pos = 0;
                int n;
                while (!stopped && (n = input.Read(buffer, 0, buffer.Length)) > 0) {
                    output.Write(buffer, 0, n);
                    pos += n;
                    if (progress != null) progress(pos);
                }
                // A stop skips end_dl, but the using blocks still dispose the partly written file.
                if (stopped) return;
                output.Close();
                if (end_dl != null) caller.Post(delegate { end_dl(pos); }, null);
            }
        }
    }
}
