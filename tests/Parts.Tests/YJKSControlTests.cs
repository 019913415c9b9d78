/*
 * Tests YJKSControl against a Config.ini built under a fresh temporary ProgramData folder. init
 * and exit read and rewrite that file's Flag key, and RunCmd sends records to a YjkPeer listener.
 * The constructor points ProgramData at the folder and resets the static exitflag field before
 * each test, and Dispose deletes the folder.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Reflection;
using System.Threading.Tasks;
using Xunit;

public class YJKSControlTests : IDisposable
{
    readonly string programData = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName());
    readonly string ini;
    /// <summary>
    /// init receives this as the command that starts the program: YJKS.exe from the test output
    /// folder, run under mono.
    /// </summary>
    readonly string yjk = "mono \"" + Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "YJKS.exe") + "\"";

    public YJKSControlTests()
    {
        ini = Path.Combine(programData, "yjkSoft", "YJKS60", "YJKS", "Config.ini");
        Environment.SetEnvironmentVariable("ProgramData", programData);
        // exitflag is static, so without this line its value would carry over from one test to the
        // next.
        typeof(YJKSControl).GetField("exitflag", BindingFlags.NonPublic | BindingFlags.Static).SetValue(null, true);
    }

    public void Dispose() { if (Directory.Exists(programData)) Directory.Delete(programData, true); }

    void WriteFlag(string flag)
    {
        Directory.CreateDirectory(Path.GetDirectoryName(ini));
        File.WriteAllText(ini, "[YJKSControl]\nFlag=" + flag + "\n");
    }

    [Fact]
    public void InitMarksYjkRunningAndExitWritesFalseBack()
    {
        WriteFlag("False");
        Assert.Equal("启动盈建科成功", YJKSControl.init(yjk, "60"));
        Assert.Equal("True", YJKSControl.GetValue("YJKSControl", "Flag"));
        YJKSControl.exit();
        Assert.Contains("Flag=False", File.ReadAllText(ini));
    }

    [Fact]
    public void InitWithFlagTrueOnlyStartsAndReportsAProgramThatCannotStart()
    {
        WriteFlag("True");
        Assert.Equal("启动盈建科成功", YJKSControl.init(yjk, "60"));
        // A program that cannot start is reported as a failure, and Flag stays True.
        Assert.Equal("启动盈建科失败", YJKSControl.init("no-such-yjk-program", "60"));
        Assert.Equal("True", YJKSControl.GetValue("YJKSControl", "Flag"));
        YJKSControl.exit();
        Assert.Equal("False", YJKSControl.GetValue("YJKSControl", "Flag"));
    }

    [Fact]
    public void MissingIniIsReportedAndExitWritesNothing()
    {
        Assert.Equal("配置文件路径不存在，读取未成功!", YJKSControl.init(yjk, "60"));
        YJKSControl.exit();
        Assert.False(File.Exists(ini));
    }

    [Fact]
    public void RunCmdHandsTheRecordToYjk()
    {
        var received = new List<string[]>();
        YjkPeer.Start((command, keyword, parameter) => received.Add(new[] { command, keyword, parameter }), 2);
        string longParameter = new string('p', 970);
        // The calls run on a worker task with a 20-second limit, so a peer that never answers
        // fails the test instead of hanging it.
        Assert.True(Task.Run(() =>
        {
            YJKSControl.RunCmd("yjk_importdwg", "plan.dwg");
            YJKSControl.RunCmd(new string('k', 50), longParameter, "exit");
        }).Wait(20000));
        Assert.Equal(new[] { "playback", "yjk_importdwg", "plan.dwg" }, received[0]);
        // The two-argument call sends playback as its command. The assertions expect the
        // 50-character keyword cut to 48 characters and the 970-character parameter cut to 960.
        Assert.Equal(new[] { "exit", new string('k', 48), longParameter.Substring(0, 960) }, received[1]);
    }
}
