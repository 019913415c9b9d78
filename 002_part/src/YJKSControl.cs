/*
 * Launches an external program with WinExec and exchanges commands with it through a 1024-byte
 * memory-mapped region named "shared_memory" and two global auto-reset events. init builds the
 * config path from the version and reads the YJKSControl Flag key. exit writes that key back to
 * False, but only when init saw a recognised value. RunCmd first waits until the other process has
 * created both events. It then writes a fixed-offset command record, signals ShareMemoryEvent and
 * blocks on WaitResaultEvent until the other side answers. init must run before GetValue, SetValue
 * or exit, because configPath stays empty until then.
 */
using System;
using System.IO;
using System.IO.MemoryMappedFiles;
using System.Runtime.InteropServices;
using System.Text;
using System.Threading;

public class YJKSControl
{
    [DllImport("kernel32", EntryPoint = "GetPrivateProfileString")]
    public static extern long GetPrivateProfileString(
     string section, // Section name 
     string key, // Key Name
     string defaultValue, // Default value  
     StringBuilder retVal, // Destination  
     int size, // Destination buffer size  
     string filePath // INI file path and name 
     );

    [DllImport("kernel32", EntryPoint = "WritePrivateProfileString")]
    private static extern long WritePrivateProfileString(
     string section, // Section name 
     string key, // Key Name  
     string value, // Value to write  
     string filePath // INI file path and name 
     );

    [DllImport("kernel32.dll")]
    public static extern int WinExec(string exeName, int operType);
    /// <summary>
    /// Stays true until both named events have been found once; after that RunCmd stops polling for
    /// them.
    /// </summary>
    private static bool flag = true;
    /// <summary>
    /// Cleared by init when Flag was neither "True" nor "False", so exit then leaves the INI file
    /// untouched.
    /// </summary>
    private static bool exitflag = true;
    private static string configPath = string.Empty;

    public static string init(string yjkPath,string Version)
    {
        //INI配置文件所在的路径
        configPath = string.Format(@"{0}\yjkSoft\YJKS{1}\YJKS\Config.ini", Environment.GetEnvironmentVariable("ProgramData"), Version);


        string re = GetValue("YJKSControl", "Flag");

        // The "False" case marks Flag as True before launching; the "True" case launches without
        // writing anything.
        if (re == "False")
        {
            SetValue("YJKSControl", "Flag", "True");
            int num = WinExec(yjkPath, 1);
            // Small WinExec results are Win32 error codes, so they produce the failure message.
            if (num < 31)
            {
                return "启动盈建科失败";
            }
            return "启动盈建科成功";
        }
        else if(re == "True")
        {
            int num = WinExec(yjkPath, 1);
            if (num < 31)
            {
                return "启动盈建科失败";
            }
            return "启动盈建科成功";
        }
        else
        {
            // Any other text, such as GetValue's message for a missing file, is returned to the
            // caller unchanged.
            exitflag = false; 
            return re;
        }
    }

    public static void exit()
    {
        if (exitflag)
        {
            SetValue("YJKSControl", "Flag", "False");
        }
          
    }

    //获取对应section 与  key值下面的value
    public static string GetValue(string section, string key)
    {
        if (File.Exists(configPath))
        {
            StringBuilder temp = new StringBuilder(255);
            // Reads at most 254 characters plus a terminator into temp; if the key is absent, the
            // default text is returned.
            long i = GetPrivateProfileString(section, key, "配置文件不存在，读取未成功!", temp, 255, configPath);
            return temp.ToString();
        }
        string value = "配置文件路径不存在，读取未成功!";
        return value;
        
    }

    //设置对应section下面key对应的值
    public static void SetValue(string section, string key,string value)
    {
        WritePrivateProfileString(section, key, value, configPath);
    }

    //等待事件被创建
    public static int waitEventCreate()
    {
        EventWaitHandle _shareMemoryEvent = new EventWaitHandle(false, EventResetMode.AutoReset);
        _ = new EventWaitHandle(false, EventResetMode.AutoReset);
        while (true)
        {
            // Spins without any delay until both named events exist, which means the other process
            // has created them.
            var b1 = EventWaitHandle.TryOpenExisting("Global\\ShareMemoryEvent", out _shareMemoryEvent);
            var b2 = EventWaitHandle.TryOpenExisting("Global\\WaitResaultEvent", out _);
            if (b1 & b2)
            {
                flag = false;
                return 0;
            }
        }
    }

    public static void RunCmd(string strScriptKeyWord, string strParameter, string IPC_Cmd = "playback")
    {
        int shared_mem_size = 1024;

        if (flag)
            waitEventCreate();
        // The named constructors attach to the events shared with the other process, so Set and
        // WaitOne reach it.
        EventWaitHandle _shareMemoryEvent = new EventWaitHandle(false, EventResetMode.AutoReset, "Global\\ShareMemoryEvent");
        EventWaitHandle _waitResaultEvent = new EventWaitHandle(false, EventResetMode.AutoReset, "Global\\WaitResaultEvent");
        string strPara = "\"" + strParameter + "\"";
        // 创建共享内存
        using (MemoryMappedFile mmf = MemoryMappedFile.CreateOrOpen("shared_memory", shared_mem_size, MemoryMappedFileAccess.ReadWrite))
        {
            using (MemoryMappedViewAccessor accessor = mmf.CreateViewAccessor(0, shared_mem_size))
            {
                //清除mmf内容
                byte[] emptydata = new byte[shared_mem_size] ;
                // Zeroing first pads every field: "playback" fills bytes 0–7 while bytes 8–15 stay
                // zero, so no bytes from a longer earlier command remain.
                accessor.WriteArray(0, emptydata, 0, shared_mem_size);


                // 将IPC命令写入共享内存
                byte[] commandBytes = Encoding.UTF8.GetBytes(IPC_Cmd);
                int commandCount = Math.Min(commandBytes.Length, 16);
                accessor.WriteArray(0, commandBytes, 0, commandCount);

                // 将脚本关键词写入共享内存
                byte[] scriptBytes = Encoding.UTF8.GetBytes(strScriptKeyWord);
                int scriptCount = Math.Min(scriptBytes.Length, 48);
                // The keyword occupies bytes 16–63 and is cut to 48 UTF-8 bytes.
                accessor.WriteArray(16, scriptBytes, 0, scriptCount);

                // 将参数写入共享内存
                byte[] paramBytes = Encoding.UTF8.GetBytes(strParameter);
                int paramCount = Math.Min(paramBytes.Length, shared_mem_size - 64);
                // The parameter text starts at byte 64, right after the keyword field.
                accessor.WriteArray(64, paramBytes, 0, paramCount);

                // 向通知进程发出信号，通知开始处理
                _shareMemoryEvent.Set();
                // Blocks with no timeout until the other process signals that it has handled the
                // command.
                _waitResaultEvent.WaitOne();
                accessor.Dispose();
            }
        }
    }
}
