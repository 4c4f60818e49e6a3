/*
 * Declares an internal attribute class that can be placed on types, members, constructors,
 * interfaces and delegates. It carries two public flags and has no behaviour of its own.
 */
using System;
using System.Diagnostics.CodeAnalysis;
namespace Recognizer.Android.RefitInternalGenerated
{
    [AttributeUsage (AttributeTargets.Class | AttributeTargets.Struct | AttributeTargets.Enum | AttributeTargets.Constructor | AttributeTargets.Method | AttributeTargets.Property | AttributeTargets.Field | AttributeTargets.Event | AttributeTargets.Interface | AttributeTargets.Delegate)]
    [ExcludeFromCodeCoverage]
    internal sealed class PreserveAttribute : System.Attribute
    {
        
        public bool AllMembers;

        public bool Conditional;
    }
}
