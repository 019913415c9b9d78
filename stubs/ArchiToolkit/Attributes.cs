// Stand-in for ArchiToolkit.Grasshopper's marker attributes: the source generator read them at
// build time; at run time nothing reads them.
using System;
using Grasshopper.Kernel;

namespace ArchiToolkit.Grasshopper
{
    [AttributeUsage(AttributeTargets.All)]
    public sealed class ArchiGeneratorAttribute : Attribute { }

    [AttributeUsage(AttributeTargets.Class)]
    public sealed class ArchiToolkitCategoryAttribute : Attribute
    {
        public ArchiToolkitCategoryAttribute(string category) { }
    }

    [AttributeUsage(AttributeTargets.Class)]
    public sealed class ArchiToolkitSubcategoryAttribute : Attribute
    {
        public ArchiToolkitSubcategoryAttribute(string subcategory) { }
    }

    [AttributeUsage(AttributeTargets.Class)]
    public sealed class ArchiToolkitCopyrightAttribute : Attribute
    {
        public ArchiToolkitCopyrightAttribute(string author, string teamsEmail = "", string archiToolkitVersion = "") { }
    }
}

namespace ArchiToolkit.Grasshopper.Parameters
{
    /// <summary>Marks a class as a parameter type for the generator.</summary>
    [AttributeUsage(AttributeTargets.Class)]
    public sealed class ParameterAttribute : Attribute { }
}

namespace ArchiToolkit.Grasshopper.SourceGenerator
{
    [AttributeUsage(AttributeTargets.All)]
    public sealed class CodeGenerateFullAttribute : Attribute { }

    [AttributeUsage(AttributeTargets.All)]
    public sealed class CodeGenerateIgnoreAttribute : Attribute { }

    [AttributeUsage(AttributeTargets.Class)]
    public sealed class AssemblyPriorityAttribute : Attribute { }

    [AttributeUsage(AttributeTargets.Class)]
    public sealed class ComponentCategoryAttribute : Attribute
    {
        public ComponentCategoryAttribute(string category) { }
    }

    [AttributeUsage(AttributeTargets.Class)]
    public sealed class ComponentSubcategoryAttribute : Attribute
    {
        public ComponentSubcategoryAttribute(string subcategory) { }
    }

    [AttributeUsage(AttributeTargets.Class)]
    public sealed class ComponentVersionAttribute : Attribute
    {
        public ComponentVersionAttribute(string introduced) { }
    }
}

namespace ArchiToolkit.Grasshopper.Generated
{
    [AttributeUsage(AttributeTargets.Method)]
    public sealed class ArchiComponentAttribute : Attribute
    {
        public string Id { get; set; }
        public string Guid { get; set; }
        public GH_Exposure Exposure { get; set; }
        public string Subcategory { get; set; }
    }

    [AttributeUsage(AttributeTargets.Method, AllowMultiple = true)]
    public sealed class InputAttribute : Attribute
    {
        public string Name { get; set; }
        public string Nickname { get; set; }
        public string Description { get; set; }
        public GH_ParamAccess ParamAccess { get; set; }
        public bool Optional { get; set; }
        public Type DataType { get; set; }
        public Type YieldEnum { get; set; }
        public string[] YieldStrings { get; set; }
        public GH_DataMapping DataMapping { get; set; }
    }

    [AttributeUsage(AttributeTargets.Method, AllowMultiple = true)]
    public sealed class OutputAttribute : Attribute
    {
        public string Name { get; set; }
        public string Nickname { get; set; }
        public string Description { get; set; }
        public GH_ParamAccess ParamAccess { get; set; }
        public Type DataType { get; set; }
    }
}
