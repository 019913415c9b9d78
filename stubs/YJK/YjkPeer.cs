/*
 * Stand-in for the YJK program (YJK itself cannot run here). Run as a program, it only says that it
 * has started. YjkPeer is YJK's side of the YJKSControl command protocol: it creates the two events,
 * waits for a command record in the shared memory "shared_memory", hands it on and signals back.
 * Mono shares named events and memory within one process only, so the peer runs on a thread of the
 * caller's process.
 */
using System;
using System.IO.MemoryMappedFiles;
using System.Text;
using System.Threading;

public static class YjkPeer
{
    public static void Main() => Console.WriteLine("YJK stand-in started");

    /// <summary>Serves <paramref name="count"/> commands on a background thread, handing each record
    /// (command, keyword, parameter) to <paramref name="received"/>.</summary>
    public static Thread Start(Action<string, string, string> received, int count = 1)
    {
        var command = new EventWaitHandle(false, EventResetMode.AutoReset, "Global\\ShareMemoryEvent");
        var done = new EventWaitHandle(false, EventResetMode.AutoReset, "Global\\WaitResaultEvent");
        var memory = MemoryMappedFile.CreateOrOpen("shared_memory", 1024, MemoryMappedFileAccess.ReadWrite);
        var thread = new Thread(() =>
        {
            using (var view = memory.CreateViewAccessor(0, 1024))
                for (int i = 0; i < count; i++)
                {
                    command.WaitOne();
                    var record = new byte[1024];
                    view.ReadArray(0, record, 0, record.Length);
                    received(Field(record, 0, 16), Field(record, 16, 48), Field(record, 64, 960));
                    done.Set();
                }
        }) { IsBackground = true };
        thread.Start();
        return thread;
    }

    static string Field(byte[] record, int start, int length)
    {
        int end = Array.IndexOf(record, (byte)0, start, length);
        return Encoding.UTF8.GetString(record, start, (end < 0 ? start + length : end) - start);
    }
}
