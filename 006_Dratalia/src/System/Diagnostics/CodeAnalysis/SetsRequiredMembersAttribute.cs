/*
 * Declares the framework's constructor attribute for setting required members inside this
 * assembly.
 */
using System;

// ReSharper disable once CheckNamespace
namespace System.Diagnostics.CodeAnalysis {
  // Allowed on constructors only, once, and not inherited.
  [AttributeUsage(AttributeTargets.Constructor, AllowMultiple = false, Inherited = false)]
#pragma warning disable S101 // Types should be named in PascalCase
  public sealed class SetsRequiredMembersAttribute : Attribute { }
#pragma warning restore S101 // Types should be named in PascalCase
}
