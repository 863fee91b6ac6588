/*
 * A WPF application class that exposes its own assembly's metadata through the Visual Basic
 * AssemblyInfo wrapper.
 */
using System.Diagnostics;
using System.Reflection;
using Microsoft.VisualBasic.ApplicationServices;

internal class Application : System.Windows.Application
{
  public Application()
  {
  }

  internal AssemblyInfo Info
  {
    [DebuggerHidden]
    get
    {
      // Each read builds a new wrapper.
      return new AssemblyInfo(Assembly.GetExecutingAssembly());
    }
  }
}
