/*
 * Runs the updater end to end in a mono child process against a local HTTP folder, using a fresh
 * temp folder for each server and each working directory. Server fills the folder and returns the
 * file URL; Run starts the child with a mode and that URL and returns its printed output and exit
 * code. Each test then checks output, exit code and files in the working directory; exit code 2
 * marks a shown message box.
 */
using System;
using System.Diagnostics;
using System.IO;
using System.Threading;
using Xunit;

public class UpdaterTests
{
    // The test program in its build folder, beside the updater (the runner may load a copy elsewhere).
    private static readonly string ChildExe = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "BRIDGwallUpdater.Tests.exe");

    private static string NewFolder()
    {
        var path = Path.Combine(Path.GetTempPath(), "bwu-" + Path.GetRandomFileName());
        Directory.CreateDirectory(path);
        return path;
    }

    // A stand-in update server; with an exe, it serves updates/BRIDGwall.exe that records that it ran.
    private static string Server(bool withExe)
    {
        var folder = NewFolder();
        if (withExe)
        {
            Directory.CreateDirectory(Path.Combine(folder, "updates"));
            File.Copy(ChildExe, Path.Combine(folder, "updates", "BRIDGwall.exe"));
        }
        // Binding to port 0 lets the OS choose a free loopback port, which is read back and
        // released for the server.
        var probe = new System.Net.Sockets.TcpListener(System.Net.IPAddress.Loopback, 0);
        probe.Start();
        var port = ((System.Net.IPEndPoint)probe.LocalEndpoint).Port;
        probe.Stop();
        ModelHost.Server.Serve(folder, port);
        return "http://127.0.0.1:" + port + "/updates/BRIDGwall.exe";
    }

    private static string Run(string mode, string url, string work, out int exitCode)
    {
        var start = new ProcessStartInfo("mono", "\"" + ChildExe + "\" " + mode + " " + url)
        {
            WorkingDirectory = work, UseShellExecute = false, RedirectStandardOutput = true
        };
        using (var child = Process.Start(start))
        {
            // Output is read to the end before waiting, so a child that fills the pipe cannot
            // stall while the test waits for it.
            var output = child.StandardOutput.ReadToEnd();
            Assert.True(child.WaitForExit(60000));
            exitCode = child.ExitCode;
            return output;
        }
    }

    [Fact]
    public void UpdateDownloadsBridgwallStartsItAndEnds()
    {
        var work = NewFolder();
        var output = Run("update", Server(true), work, out var exitCode);
        Assert.Contains("Status: Click Update to Download New Version of BRIDGwall.exe", output);
        Assert.Equal(0, exitCode);
        // Equal lengths show the whole file landed in the working folder.
        Assert.Equal(new FileInfo(ChildExe).Length, new FileInfo(Path.Combine(work, "BRIDGwall.exe")).Length);
        // The started BRIDGwall.exe, a copy of the test program run without arguments, writes
        // ran.txt after the updater ends, so this polls up to 100 times at 100 ms, about 10
        // seconds.
        for (var i = 0; i < 100 && !File.Exists(Path.Combine(work, "ran.txt")); i++) Thread.Sleep(100);
        Assert.True(File.Exists(Path.Combine(work, "ran.txt")));
    }

    [Fact]
    public void UpdateWithoutTheFileOnTheServerSaysSoAndStartsNothing()
    {
        var work = NewFolder();
        var output = Run("update", Server(false), work, out var exitCode);
        Assert.Contains("Message: File NOT Downloaded", output);
        Assert.Equal(2, exitCode);
        Assert.False(File.Exists(Path.Combine(work, "ran.txt")));
    }

    [Fact]
    public void CancelEndsTheUpdater()
    {
        var work = NewFolder();
        Run("cancel", Server(true), work, out var exitCode);
        Assert.Equal(0, exitCode);
        Assert.False(File.Exists(Path.Combine(work, "BRIDGwall.exe")));
    }
}
