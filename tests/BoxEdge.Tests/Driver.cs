using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Imaging;
using System.Linq;
using System.Reflection;
using System.Runtime.InteropServices;
using System.Windows.Forms;

namespace BoxEdge.Tests
{
    /// <summary>
    /// Plays the user: answers each modal dialog that opens with the next queued answer, and closes
    /// message boxes, keeping their text. Runs from a timer on the test's thread. An answer is given
    /// again on each tick while its dialog stays open and on top, so one that isn't ready yet waits;
    /// a dialog still open after ten seconds is cancelled and noted.
    /// </summary>
    public class Driver : IDisposable
    {
        private const BindingFlags Flags = BindingFlags.Instance | BindingFlags.Public | BindingFlags.NonPublic;
        private readonly Queue<Action<Form>> m_answers = new Queue<Action<Form>>();
        private readonly Dictionary<Form, Tuple<Action<Form>, DateTime>> m_answering = new Dictionary<Form, Tuple<Action<Form>, DateTime>>();
        private readonly Timer m_ticker = new Timer { Interval = 50 };
        public readonly List<string> Messages = new List<string>();

        public Driver()
        {
            m_ticker.Tick += Tick;
            m_ticker.Start();
        }

        public void Answer(params Action<Form>[] answers)
        {
            foreach (Action<Form> answer in answers)
                m_answers.Enqueue(answer);
        }

        /// <summary>Runs the message loop until every queued answer is given and taken.</summary>
        public void Pump()
        {
            DateTime deadline = DateTime.Now.AddSeconds(20);
            while ((m_answers.Count > 0 || m_answering.Count > 0) && DateTime.Now < deadline)
            {
                Application.DoEvents();
                System.Threading.Thread.Sleep(10);
            }
            Application.DoEvents();
        }

        private void Tick(object sender, EventArgs e)
        {
            m_ticker.Stop();
            List<Form> shown = Application.OpenForms.Cast<Form>().Where(f => f.Modal && f.Visible).ToList();
            foreach (Form dialog in shown)
            {
                Tuple<Action<Form>, DateTime> given;
                if (!m_answering.TryGetValue(dialog, out given))
                {
                    m_answering[dialog] = given = Tuple.Create(NextAnswer(dialog), DateTime.Now.AddSeconds(10));
                    dialog.VisibleChanged += (s, a) => m_answering.Remove(dialog);
                }
                else if (dialog != shown.Last())
                    continue;
                else if (DateTime.Now > given.Item2)
                {
                    Messages.Add("unanswered dialog " + dialog.Text);
                    dialog.DialogResult = DialogResult.Cancel;
                    continue;
                }
                given.Item1(dialog);
            }
            m_ticker.Start();
        }

        private Action<Form> NextAnswer(Form dialog)
        {
            FieldInfo text = dialog.GetType().GetField("msgbox_text", Flags);
            if (text != null)
            {
                Messages.Add((string)text.GetValue(dialog));
                return d => d.DialogResult = DialogResult.OK;
            }
            if (m_answers.Count > 0)
                return m_answers.Dequeue();
            Messages.Add("unexpected dialog " + dialog.Text);
            return d => d.DialogResult = DialogResult.Cancel;
        }

        public static Action<Form> Click(string name)
        {
            return dialog => ((Button)dialog.Controls.Find(name, true)[0]).PerformClick();
        }

        /// <summary>Types the text into the named box, then presses the button.</summary>
        public static Action<Form> Fill(string box, string text, string button)
        {
            return dialog =>
            {
                dialog.Controls.Find(box, true)[0].Text = text;
                Click(button)(dialog);
            };
        }

        /// <summary>Types the path into the file dialog and presses its Open or Save button, once the
        /// dialog is ready. Mono's file dialog lists the folder on one thread, then makes thumbnails on
        /// another that waits for the dialog while holding a lock that closing the dialog takes; so the
        /// answer waits for the listing, and presses the button holding that lock.</summary>
        public static Action<Form> Choose(string path)
        {
            return dialog =>
            {
                ListView view = dialog.Controls.OfType<ListView>().First();
                if (Get<System.Threading.Thread>(Get<object>(view, "vfs"), "worker").IsAlive)
                    return;
                Application.DoEvents();
                object thumbnails = Get<object>(view, "thumbCreator");
                if (thumbnails == null)
                    return;
                object thumbnailLock = Get<object>(thumbnails, "lockobject");
                if (!System.Threading.Monitor.TryEnter(thumbnailLock))
                    return;
                try
                {
                    dialog.Controls.OfType<ComboBox>().First(c => c.DropDownStyle == ComboBoxStyle.DropDown).Text = path;
                    dialog.Controls.OfType<Button>().First(b => b.Text == "Open" || b.Text == "Save").PerformClick();
                }
                finally
                {
                    System.Threading.Monitor.Exit(thumbnailLock);
                }
            };
        }

        /// <summary>A member of any access, read by reflection as the tests see the program's inside.</summary>
        public static T Get<T>(object target, string name)
        {
            PropertyInfo property = target.GetType().GetProperty(name, Flags);
            return (T)(property != null ? property.GetValue(target) : target.GetType().GetField(name, Flags).GetValue(target));
        }

        public static object Call(object target, string name, params object[] args)
        {
            return target.GetType().GetMethod(name, Flags).Invoke(target, args);
        }

        /// <summary>Writes a grey image file whose level at (x, y) the function gives.</summary>
        public static void MakeImage(string path, int width, int height, Func<int, int, int> level, ImageFormat format = null)
        {
            using (Bitmap bmp = new Bitmap(width, height, PixelFormat.Format24bppRgb))
            {
                BitmapData data = bmp.LockBits(new Rectangle(0, 0, width, height), ImageLockMode.WriteOnly, bmp.PixelFormat);
                byte[] bytes = new byte[data.Stride * height];
                for (int y = 0; y < height; y++)
                    for (int x = 0; x < width * 3; x++)
                        bytes[y * data.Stride + x] = (byte)level(x / 3, y);
                Marshal.Copy(bytes, 0, data.Scan0, bytes.Length);
                bmp.UnlockBits(data);
                bmp.Save(path, format ?? ImageFormat.Bmp);
            }
        }

        public void Dispose()
        {
            m_ticker.Dispose();
            foreach (Form open in Application.OpenForms.Cast<Form>().ToList())
                open.Close();
        }
    }
}
