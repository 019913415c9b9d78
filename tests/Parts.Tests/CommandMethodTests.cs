/*
 * Checks that CommandMethod splits its name at the first underscore into a group name and a global
 * command name. A name with an underscore at either end must show a message box and leave both
 * names null.
 */
using System.Linq;
using System.Windows.Forms;
using Xunit;

public class CommandMethodTests
{
    [Theory]
    [InlineData("A_B_C", "A", "B_C")]
    [InlineData("Line", "", "Line")]
    public void SplitsAtTheFirstUnderscore(string name, string group, string command)
    {
        var attribute = new CommandMethod(name);
        Assert.Equal(group, attribute.CmdGroupName);
        Assert.Equal(command, attribute.CmdGlobalName);
    }

    [Theory]
    [InlineData("_Line")]
    [InlineData("Line_")]
    public void UnderscoreAtAnEndShowsAMessageAndLeavesBothNull(string name)
    {
        int shown = 0;
        // The message box is modal: a timer on this thread closes it once it is open.
        using (var timer = new Timer { Interval = 100 })
        {
            timer.Tick += (s, e) =>
            {
                foreach (var form in Application.OpenForms.Cast<Form>().ToList()) { shown++; form.Close(); }
            };
            timer.Start();
            var attribute = new CommandMethod(name);
            Assert.Null(attribute.CmdGroupName);
            Assert.Null(attribute.CmdGlobalName);
        }
        Assert.True(shown > 0);
    }
}
