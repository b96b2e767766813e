using System.Text;
using System.Diagnostics;
using System;
using Microsoft.VisualBasic.CompilerServices;
using Microsoft.VisualBasic;
using System.Threading;
using System.IO.MemoryMappedFiles;
using System.Windows.Forms;
using System.Drawing;
using System.ComponentModel;
using System.Runtime.CompilerServices;
using Timer = System.Windows.Forms.Timer;

[DesignerGenerated]
public sealed class ReloaderForm : Form
{
    private bool finishF = false;
    private object finishLock = new object();
    private IContainer components;
    private Timer tickTimer;

    public ReloaderForm()
    {
        Load += ReloaderForm_Load;
        InitializeComponent();
    }

    internal Timer TickTimer
    {
        get
        {
            return tickTimer;
        }
        [MethodImpl(MethodImplOptions.Synchronized)]
        set
        {
            if (tickTimer != null)
                tickTimer.Tick -= TickTimer_Tick;
            tickTimer = value;
            if (tickTimer != null)
                tickTimer.Tick += TickTimer_Tick;
        }
    }

    private void ReloaderForm_Load(object sender, EventArgs e)
    {
        // AFormFillerを起動する
        try
        {
            if (Interaction.Command().Trim() == "JaJp")
            {
                ProcessStartInfo pi = new ProcessStartInfo();
                pi.UseShellExecute = true;
                pi.WorkingDirectory = Environment.CurrentDirectory;
                pi.FileName = "AFormFiller.exe";
                pi.Arguments = "./Tool/JaJp/AFormFiller.ini=XlVvE0Mt4iuNgF0WBD9sFS4u4";
                pi.Verb = "runas";
                Process.Start(pi);
            }
        }
        catch (Exception)
        {
            Interaction.MsgBox("インストールフォルダ直下から起動してください", MsgBoxStyle.Exclamation, "AFormFillerReloader");
        }
        TickTimer.Interval = 1000;
        TickTimer.Enabled = true;
        TickTimer.Start();
    }

    // 1秒ごとにイベントが入力される
    private void TickTimer_Tick(object sender, EventArgs e)
    {
        lock (finishLock)
        {
            // ハンドルを1回取ったら、ほかの操作は無視する
            if (finishF) return;
            // 正常終了ならメモリマッピングファイルが開けない。シャットダウンなどで強制終了したら、ここでファイルが開ける。
            string arg = string.Empty;
            try
            {
                MemoryMappedFile mmf = MemoryMappedFile.OpenExisting("2BW5OmpHP0ACJ4Po7h6DafQTr8sslbt4");
                MemoryMappedViewAccessor accesser = mmf.CreateViewAccessor();
                int strSize = checked((int)accesser.Capacity);
                byte[] buffer = new byte[checked(strSize + 1)];
                accesser.ReadArray(0, buffer, 0, strSize);
                arg = Encoding.ASCII.GetString(buffer).TrimEnd('\0');
                try
                {
                    // ハンドルを確保した
                    finishF = true;
                    if (arg != "4wrUGVXPDYPXM7lnR5POEm2Q3dvbhxn77")
                    {
                        ProcessStartInfo pi = new ProcessStartInfo();
                        pi.UseShellExecute = true;
                        pi.WorkingDirectory = Environment.CurrentDirectory;
                        pi.FileName = "AFormFiller.exe";
                        pi.Arguments = "./Tool/JaJp/AFormFiller.ini=XlVvE0Mt4iuNgF0WBD9sFS4u4v3endeDk5b8cQ51lccMTOWASY8IN2h9eJ3HrBrFO";
                        if (arg == "VqmGWxLDDGQrKMSShDPIYo8ZsMp2L")
                            pi.Verb = "runas";
                        Process.Start(pi);
                        // AFormFillerの立ち上がりを待つ
                        Thread.Sleep(3000);
                    }
                }
                catch (Exception)
                {
                    if (arg == "VqmGWxLDDGQrKMSShDPIYo8ZsMp2L")
                        Interaction.MsgBox("インストールフォルダ直下から起動してください", MsgBoxStyle.Exclamation, "AFormFillerReloader");
                    else
                        Interaction.MsgBox("AFormFillerの起動に失敗しました", MsgBoxStyle.Exclamation, "AFormFillerReloader");
                }
                Close();
            }
            catch (Exception)
            {
            }
        }
    }

    [DebuggerNonUserCode]
    protected override void Dispose(bool disposing)
    {
        try
        {
            if (disposing && components != null)
            {
                components.Dispose();
            }
        }
        finally
        {
            base.Dispose(disposing);
        }
    }

    [DebuggerStepThrough]
    private void InitializeComponent()
    {
        components = new Container();
        TickTimer = new Timer(components);
        this.SuspendLayout();
        this.AutoScaleDimensions = new SizeF(6F, 13F);
        this.AutoScaleMode = AutoScaleMode.Font;
        ClientSize = new Size(0, 0);
        FormBorderStyle = FormBorderStyle.None;
        this.Name = "ReloaderForm";
        ShowIcon = false;
        ShowInTaskbar = false;
        Text = "AFormFillerReloader";
        WindowState = FormWindowState.Minimized;
        this.ResumeLayout(false);
    }
}
