// Starts the stand-in YJK through YJKSControl, sends it one command and exits. The environment
// variable ProgramData points at the folder that holds yjkSoft\YJKS60\YJKS\Config.ini.
using System;
using System.IO;

static class Program
{
    static void Main()
    {
        string yjk = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "YJKS.exe");
        Console.WriteLine(YJKSControl.init($"mono \"{yjk}\"", "60"));
        Console.WriteLine("Flag: " + YJKSControl.GetValue("YJKSControl", "Flag"));
        YjkPeer.Start((command, keyword, parameter) => Console.WriteLine($"YJK received: {command} | {keyword} | {parameter}"));
        YJKSControl.RunCmd("yjk_importdwg", "D:\\model\\plan.dwg");
        YJKSControl.exit();
        Console.WriteLine("Flag after exit: " + YJKSControl.GetValue("YJKSControl", "Flag"));
    }
}
