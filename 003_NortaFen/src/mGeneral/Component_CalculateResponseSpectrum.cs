using System;
using System.Drawing;
using System.Collections.Generic;
using System.CodeDom.Compiler;
using System.Xml.XPath;
using System.Windows.Forms;
using System.Resources;
using System.Diagnostics;
using System.ComponentModel;
using Grasshopper;
using Grasshopper.Kernel;
using Grasshopper.Kernel.Data;
using Grasshopper.Kernel.Parameters;
using Grasshopper.Kernel.Types;
using Grasshopper.GUI.Base;
using Grasshopper.Kernel.Special;
using Grasshopper.Kernel.Parameters.Hints;
using Rhino;
using Rhino.Geometry;
using GH_IO;
using GH_IO.Serialization;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;
using ArchiToolkit.Grasshopper;

namespace NortaFen.mGeneral
{
    [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
    [DebuggerNonUserCode]
    public sealed class Component_CalculateResponseSpectrum : GH_Component
    {
        [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
        private const string ResourceKey = "NortaFen.mGeneral.Component_CalculateResponseSpectrum";
        public Component_CalculateResponseSpectrum() : base( ArchiToolkitResources.Get($"{ResourceKey}.Component.Name"), ArchiToolkitResources.Get($"{ResourceKey}.Component.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.Component.Description"), ArchiToolkitResources.Get("Category.Tigerkin"), ArchiToolkitResources.Get("Subcategory.07.工具 Utility") ) { }
        [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.DocumentObjectGenerator", "0.9.15.1")]
        [DebuggerNonUserCode]
        public override Guid ComponentGuid => new Guid("1afab9db-d05d-77d6-3753-867d7b6e6a04");

        [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.BasicGenerator", "0.9.15.1")]
        [DebuggerNonUserCode]
        protected override Bitmap Icon => ArchiToolkitResources.GetIcon("NortaFen.Icons.NortaFen.mGeneral.Component_CalculateResponseSpectrum.png");

        [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
        [DebuggerNonUserCode]
        protected override void RegisterInputParams(GH_Component.GH_InputParamManager pManager)
        {
            var timeSeries = new Param_Number();
            pManager.AddParameter(timeSeries, ArchiToolkitResources.Get($"{ResourceKey}.timeSeries.Name"), ArchiToolkitResources.Get($"{ResourceKey}.timeSeries.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.timeSeries.Description"), GH_ParamAccess.list);

            var accelerationSeries = new Param_Number();
            pManager.AddParameter(accelerationSeries, ArchiToolkitResources.Get($"{ResourceKey}.accelerationSeries.Name"), ArchiToolkitResources.Get($"{ResourceKey}.accelerationSeries.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.accelerationSeries.Description"), GH_ParamAccess.list);

            var dampingRatio = new Param_Number();
            pManager.AddParameter(dampingRatio, ArchiToolkitResources.Get($"{ResourceKey}.dampingRatio.Name"), ArchiToolkitResources.Get($"{ResourceKey}.dampingRatio.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.dampingRatio.Description"), GH_ParamAccess.item);

            var maxPeriod = new Param_Number();
            pManager.AddParameter(maxPeriod, ArchiToolkitResources.Get($"{ResourceKey}.maxPeriod.Name"), ArchiToolkitResources.Get($"{ResourceKey}.maxPeriod.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.maxPeriod.Description"), GH_ParamAccess.item);

            var periodInterval = new Param_Number();
            pManager.AddParameter(periodInterval, ArchiToolkitResources.Get($"{ResourceKey}.periodInterval.Name"), ArchiToolkitResources.Get($"{ResourceKey}.periodInterval.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.periodInterval.Description"), GH_ParamAccess.item);
        }

        [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
        [DebuggerNonUserCode]
        protected override void RegisterOutputParams(GH_Component.GH_OutputParamManager pManager)
        {
            var values = new Param_Number();
            pManager.AddParameter(values, ArchiToolkitResources.Get($"{ResourceKey}.values.Name"), ArchiToolkitResources.Get($"{ResourceKey}.values.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.values.Description"), GH_ParamAccess.list);

            var result = new Param_Number();
            pManager.AddParameter(result, ArchiToolkitResources.Get($"{ResourceKey}.result.Name"), ArchiToolkitResources.Get($"{ResourceKey}.result.Nickname"), ArchiToolkitResources.Get($"{ResourceKey}.result.Description"), GH_ParamAccess.list);
        }

        [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
        [DebuggerNonUserCode]
        protected override void SolveInstance(IGH_DataAccess DA)
        {
            var timeSeries = (List<double>)ActiveObjectHelper.GetDataList<double>(DA, 0);
            var accelerationSeries = (List<double>)ActiveObjectHelper.GetDataList<double>(DA, 1);
            var dampingRatio = (double)ActiveObjectHelper.GetDataItem<double>(DA, 2);
            var maxPeriod = (double)ActiveObjectHelper.GetDataItem<double>(DA, 3);
            var periodInterval = (double)ActiveObjectHelper.GetDataItem<double>(DA, 4);

            var result = Comp_General_07_Utility.CalculateResponseSpectrum(this, timeSeries, accelerationSeries, dampingRatio, maxPeriod, periodInterval, out var values);
            ActiveObjectHelper.SetDataList<double>(DA, 0, values);
            ActiveObjectHelper.SetDataList<double>(DA, 1, result);
        }

        [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
        [DebuggerNonUserCode]
        public override bool Read(GH_IReader reader) { return base.Read(reader); }

        [GeneratedCode("ArchiToolkit.Grasshopper.SourceGenerator.MethodGenerator", "0.9.15.1")]
        [DebuggerNonUserCode]
        public override bool Write(GH_IWriter writer) { return base.Write(writer); }
    }
}
