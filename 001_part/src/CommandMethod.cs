/*
 * Splits an attribute's command name at its first interior underscore into the group and command
 * parts that the two properties expose. A leading or trailing underscore instead shows a message
 * box and leaves both parts null.
 */
#pragma warning disable IDE1006
using System;
using System.Windows.Forms;
using Newtonsoft.Json;


[AttributeUsage(AttributeTargets.Method, AllowMultiple = true)]
public class CommandMethod : Attribute
{
    
    string cmdGroupName;

    string cmdGlobalName;
    public string CmdGroupName
    {
        get => cmdGroupName;
        set => cmdGroupName = value;
    }
    public string CmdGlobalName
    {
        get => cmdGlobalName;
        set => cmdGlobalName = value;
    }
    public CommandMethod(string arg)
    {
        int index = 0;
        for (int i = 0; i < arg.Length; i++)
        {
            if (arg[i] == '_')
            {
                // Only the first underscore matters: at either end it aborts, and otherwise it
                // splits, so any later underscores stay in the command part.
                if (i == 0 || i == arg.Length - 1)
                {
                    MessageBox.Show(string.Format("{0} 命令名称书写格式不正确，应为XX_XX格式", arg));
                    return;

                }
                else
                {
                    index = i;
                    break;
                }
            }
        }
        // "Draw_Line" gives index 4, so the group is "Draw" and the command is "Line"; "A_B_C"
        // gives "A" and "B_C".
        this.CmdGroupName = arg.Substring(0, index);
        this.CmdGlobalName = index == 0 ? arg : arg.Substring(index + 1);
    }
}
