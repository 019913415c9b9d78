/*
 * Supplies the tab and panel names under which components are filed in the host's ribbon, as four
 * parallel blocks of eight names: general, SAP2000, MIDAS and YJK.
 */
namespace NortaFen.Component
{
    /// <summary>
    /// The four blocks hold the same eight values, so a given stage gives the same text whichever
    /// prefix a caller uses.
    /// </summary>
    public static class PageArrange
    {
        //Ixviren General Entrance
        public static string General_Ixviren = "00.Ixviren";
        /// <summary>
        /// The two-digit prefix keeps plain string sorting in stage order, 00 through 07. After it
        /// comes a Chinese label and then its English one.
        /// </summary>
        public static string General_Define = "01.定义 Define";
        public static string General_Element = "02.单元 Element";
        public static string General_Load = "03.荷载 Load";
        public static string General_Boundary = "04.边界 Boundary";
        public static string General_Analyze = "05.分析 Analyze";
        public static string General_Result = "06.结果 Result";
        public static string General_Utility = "07.工具 Utility";

        //Ixviren SAP2000 Entrance
        public static string SAP_Ixviren = "00.Ixviren";
        public static string SAP_Define = "01.定义 Define";
        public static string SAP_Element = "02.单元 Element";
        public static string SAP_Load = "03.荷载 Load";
        public static string SAP_Boundary = "04.边界 Boundary";
        public static string SAP_Analyze = "05.分析 Analyze";
        public static string SAP_Result = "06.结果 Result";
        public static string SAP_Utility = "07.工具 Utility";

        //Ixviren MIDAS Entrance
        public static string MIDAS_Ixviren = "00.Ixviren";
        public static string MIDAS_Define = "01.定义 Define";
        public static string MIDAS_Element = "02.单元 Element";
        public static string MIDAS_Load = "03.荷载 Load";
        public static string MIDAS_Boundary = "04.边界 Boundary";
        public static string MIDAS_Analyze = "05.分析 Analyze";
        public static string MIDAS_Result = "06.结果 Result";
        public static string MIDAS_Utility = "07.工具 Utility";

        //Ixviren YJK Entrance
        public static string YJK_Ixviren = "00.Ixviren";
        /// <summary>
        /// The YJK block uses the same numbering, so a YJK result panel sorts after its define,
        /// load and analyze panels.
        /// </summary>
        public static string YJK_Define = "01.定义 Define";
        public static string YJK_Element = "02.单元 Element";
        public static string YJK_Load = "03.荷载 Load";
        public static string YJK_Boundary = "04.边界 Boundary";
        public static string YJK_Analyze = "05.分析 Analyze";
        public static string YJK_Result = "06.结果 Result";
        public static string YJK_Utility = "07.工具 Utility";


    }
}
