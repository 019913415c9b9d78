/*
 * Stand-in for the running YJK program as its .NET API reaches it. The project that YJK has open is
 * the .ydb file that YJKInfo.YJKRunInfo.ProjectFile names (the environment variable YJK_PROJECT by
 * default); with no such file YJK counts as not running. Data sent in is written into that file;
 * an analysis run is recorded (there is no analysis engine).
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using APIData;
using DataFuncApplication;

namespace YJKAPI.YJKDataForDotNet.YJKInfo
{
    public static class YJKRunInfo
    {
        /// <summary>The .ydb file of the open project.</summary>
        public static string ProjectFile { get; set; } = Environment.GetEnvironmentVariable("YJK_PROJECT");

        public static bool IsRunning => !string.IsNullOrEmpty(ProjectFile) && File.Exists(ProjectFile);
    }
}

namespace YJKAPI.YJKDataForDotNet
{
    using YJKInfo;

    public static class YJKApp
    {
        static void Running()
        {
            if (!YJKRunInfo.IsRunning) throw new InvalidOperationException("YJK is not running with a project open");
        }

        /// <summary>The open model's identity: the full path of its file.</summary>
        public static string UnionID
        {
            get { Running(); return Path.GetFullPath(YJKRunInfo.ProjectFile); }
        }

        public static Hi_DbModelData GetModel()
        {
            Running();
            var data = new Hi_DbModelData();
            Ydb.Load(data, YJKRunInfo.ProjectFile);
            return data;
        }

        /// <summary>The whole model replaces the open one.</summary>
        public static bool Receive(Hi_DbModelData model)
        {
            Running();
            if (model == null) return false;
            Ydb.Save(model, YJKRunInfo.ProjectFile);
            return true;
        }

        /// <summary>The records added to the open model are put into it; false for an update made for another model.</summary>
        public static bool Receive(UpdateInfo update)
        {
            if (update == null || update.UnionID != UnionID) return false;
            var model = GetModel();
            foreach (var table in typeof(Hi_DbModelData).GetProperties())
            {
                var rows = (System.Collections.IList)table.GetValue(model);
                foreach (var row in (System.Collections.IList)table.GetValue(update.Added)) rows.Add(row);
            }
            Ydb.Save(model, YJKRunInfo.ProjectFile);
            return true;
        }

        /// <summary>The analysis runs asked of this YJK, by mode, oldest first.</summary>
        public static List<int> Analyses { get; } = new List<int>();

        public static bool Analyze(int mode)
        {
            Running();
            Analyses.Add(mode);
            return true;
        }
    }
}
