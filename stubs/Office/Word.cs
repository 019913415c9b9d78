/*
 * Stand-in for Microsoft Word through Office interop (Microsoft.Office.Interop.Word). The code only
 * declares fields of these two types and calls no member of them, so they have none.
 */
using System.Runtime.InteropServices;

namespace Microsoft.Office.Interop.Word
{
    [ComVisible(true), ProgId("Word.Application")]
    public class Application { }

    public class Document { }
}
