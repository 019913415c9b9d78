// The type the C# compiler needs for init accessors and records (part of .NET 5 and later, not of
// .NET Framework 4.8, which this plug-in targets).
namespace System.Runtime.CompilerServices
{
    internal static class IsExternalInit
    {
    }
}
