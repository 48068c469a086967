using System;
using System.Collections.Generic;
using System.IO;
using System.Reflection;
using System.Threading;
using System.Windows.Forms;
using Xunit;

[assembly: CollectionBehavior(DisableTestParallelization = true)]

/// <summary>
/// Starts a program through its entry point on a thread of its own, as its Program.cs runs it, and
/// drives its main form on that thread. Every action closes the message boxes it raises and
/// returns their texts. The form is closed after each test.
/// </summary>
public abstract class FormTest : IDisposable
{
    const BindingFlags Any = BindingFlags.Instance | BindingFlags.Static | BindingFlags.Public | BindingFlags.NonPublic;
    static readonly string Frames = Path.Combine(Path.GetTempPath(), "drawutil-" + Guid.NewGuid().ToString("N"));
    protected readonly Form form;
    bool bClosed;

    static FormTest()
    {
        Directory.CreateDirectory(Frames);
        Environment.SetEnvironmentVariable("DRAWUTIL_DIR", Frames);
    }

    protected FormTest(Type formType)
    {
        Thread thread = new Thread(() => formType.Assembly.EntryPoint.Invoke(null, null));
        thread.SetApartmentState(ApartmentState.STA);
        thread.IsBackground = true;
        thread.Start();
        Func<Form, bool> main = f => f.GetType() == formType && f.IsHandleCreated && f.Visible;
        Wait(() => FindForm(main) != null);
        form = FindForm(main);
    }

    public void Dispose()
    {
        if (!bClosed)
            Close();
    }

    protected List<string> Close()
    {
        bClosed = true;
        return Run(form.Close);
    }

    /// <summary>Runs action on the form's thread; closes and returns the message boxes it shows.</summary>
    protected List<string> Run(Action action)
    {
        bool done = false;
        Exception error = null;
        form.BeginInvoke((Action)(() =>
        {
            try { action(); }
            catch (Exception e) { error = e; }
            done = true;
        }));
        List<string> boxes = new List<string>();
        Wait(() =>
        {
            Form box = FindForm(f => f.GetType().Name == "MessageBoxForm" && f.Visible);
            if (box == null)
                return done;
            box.Invoke((Action)(() =>
            {
                boxes.Add((string)box.GetType().GetField("msgbox_text", Any).GetValue(box));
                box.Close();
            }));
            return false;
        });
        if (error != null)
            throw new TargetInvocationException(error);
        return boxes;
    }

    /// <summary>Clicks a button, check box or menu item as the mouse would.</summary>
    protected List<string> Click(string control)
    {
        return Run(() => Press(control));
    }

    void Press(string control)
    {
        object c = Member(control);
        if (c is ToolStripItem)
            ((ToolStripItem)c).PerformClick();
        else
        {
            Assert.True(((Control)c).Enabled, control + " is disabled");
            c.GetType().GetMethod("OnClick", Any, null, new[] { typeof(EventArgs) }, null).Invoke(c, new object[] { EventArgs.Empty });
        }
    }

    protected List<string> Type(string textBox, object value, string button)
    {
        Run(() => ((Control)Member(textBox)).Text = value.ToString());
        return Click(button);
    }

    protected object Member(string name)
    {
        for (System.Type t = form.GetType(); t != null; t = t.BaseType)
        {
            FieldInfo field = t.GetField(name, Any);
            if (field != null)
                return field.GetValue(field.IsStatic ? null : form);
        }
        throw new MissingFieldException(form.GetType().Name, name);
    }

    protected T Read<T>(Func<T> read)
    {
        return (T)form.Invoke(read);
    }

    protected string Text(string control)
    {
        return Read(() => ((Control)Member(control)).Text);
    }

    protected string[] Texts(params string[] controls)
    {
        return Array.ConvertAll(controls, Text);
    }

    protected bool Enabled(string control)
    {
        return Read(() => ((Control)Member(control)).Enabled);
    }

    /// <summary>Shutter, gain and digital shift of the camera behind a form field.</summary>
    protected int[] Settings(string camera)
    {
        int[][] values = { new int[1], new int[1], new int[1] };
        IRCLR.FTIRClrInterface c = (IRCLR.FTIRClrInterface)Member(camera);
        Read(() => c.FT_GetShutter(values[0]) | c.FT_GetGain(values[1]) | c.FT_GetDigitalShift(values[2]));
        return Array.ConvertAll(values, v => v[0]);
    }

    /// <summary>Present flag, delay and duration of the strobe of the camera behind a form field.</summary>
    protected int[] Strobe(string camera)
    {
        int[][] values = { new int[1], new int[1], new int[1] };
        Read(() => ((IRCLR.FTIRClrInterface)Member(camera)).FT_GetStrobe(values[0], values[1], values[2]));
        return Array.ConvertAll(values, v => v[0]);
    }

    /// <summary>
    /// Waits for the next frame that DrawUtil writes for the control's window, after a click on
    /// button when one is given. The old frame goes in the same step on the form's thread as the
    /// click, so no frame drawn before the click counts.
    /// </summary>
    protected Frame NextFrame(string control, string button = null)
    {
        string[] files = FrameFiles(control);
        Assert.Empty(Run(() =>
        {
            Array.ForEach(files, File.Delete);
            if (button != null)
                Press(button);
        }));
        Wait(() => File.Exists(files[0]) || File.Exists(files[1]));
        return new Frame(File.ReadAllBytes(File.Exists(files[0]) ? files[0] : files[1]));
    }

    /// <summary>True when no frame reaches the control's window for half a second.</summary>
    protected bool NoFrame(string control)
    {
        string[] files = FrameFiles(control);
        Run(() => Array.ForEach(files, File.Delete));
        Thread.Sleep(500);
        return !File.Exists(files[0]) && !File.Exists(files[1]);
    }

    string[] FrameFiles(string control)
    {
        long handle = Read(() => ((Control)Member(control)).Handle.ToInt64());
        return new[] { Path.Combine(Frames, handle + ".pgm"), Path.Combine(Frames, handle + ".ppm") };
    }

    protected static void Wait(Func<bool> condition)
    {
        DateTime end = DateTime.UtcNow.AddSeconds(20);
        while (!condition())
        {
            if (DateTime.UtcNow > end)
                throw new TimeoutException();
            Thread.Sleep(10);
        }
    }

    static Form FindForm(Func<Form, bool> match)
    {
        foreach (Form f in Application.OpenForms)
            if (match(f))
                return f;
        return null;
    }
}

/// <summary>A frame as DrawUtil wrote it: P5 (8 bits a pixel) or P6 (24 bits, R,G,B).</summary>
public class Frame
{
    public readonly int Bits, Width, Height;
    public readonly byte[] Pixels;

    public Frame(byte[] file)
    {
        string[] head = System.Text.Encoding.ASCII.GetString(file, 0, 32).Split(new[] { '\n', ' ' }, 5);
        Bits = head[0] == "P5" ? 8 : 24;
        Width = int.Parse(head[1]);
        Height = int.Parse(head[2]);
        Pixels = new byte[Width * Height * Bits / 8];
        Array.Copy(file, file.Length - Pixels.Length, Pixels, 0, Pixels.Length);
    }

    /// <summary>Mean of one channel (0 red, 1 green, 2 blue) of a 24-bit frame, or of every byte.</summary>
    public double Mean(int channel = -1)
    {
        int step = channel < 0 ? 1 : 3;
        double sum = 0;
        for (int i = Math.Max(channel, 0); i < Pixels.Length; i += step)
            sum += Pixels[i];
        return sum / (Pixels.Length / step);
    }
}
