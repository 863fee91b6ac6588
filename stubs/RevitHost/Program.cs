// Host example (stand-in for Revit at start-up): reads an add-in manifest, loads the application it
// names, calls OnStartup with the Revit stand-in's UIControlledApplication, lists the ribbon it was
// given, and resolves each button's class as Revit does on a click. Nothing else of Revit is played.
// Usage: mono bin/Stubs/RevitHost.exe [add-in folder holding Gravity.addin, default bin/Gravity]
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Text;
using System.Xml.Linq;
using Autodesk.Revit.DB;
using Autodesk.Revit.UI;

namespace RevitHost
{
    internal static class Program
    {
        private static string _addinFolder;
        private static readonly string StubsFolder = AppDomain.CurrentDomain.BaseDirectory;

        private static int Main(string[] args)
        {
            try { Console.OutputEncoding = new UTF8Encoding(false); } catch (IOException) { }
            _addinFolder = Path.GetFullPath(args.Length > 0 ? args[0] : Path.Combine(StubsFolder, "..", "Gravity"));
            // Revit's own assemblies (the stand-ins) come from its folder, the add-in's from the add-in folder.
            AppDomain.CurrentDomain.AssemblyResolve += (s, e) =>
            {
                string name = new AssemblyName(e.Name).Name;
                foreach (string dir in new[] { StubsFolder, _addinFolder })
                    foreach (string ext in new[] { ".dll", ".exe" })
                    {
                        string path = Path.Combine(dir, name + ext);
                        if (File.Exists(path)) return Assembly.LoadFrom(path);
                    }
                return null;
            };

            // The add-in's start checks the network and the licence server at the hosts its settings
            // name; this run points both at this machine (HKLM ...\ADMIN\FTP PingHost and FtpHost).
            using (var ftp = Microsoft.Win32.Registry.LocalMachine.CreateSubKey(@"SOFTWARE\SELRILIN\GRAVITY\ADMIN\FTP"))
            {
                ftp.SetValue("PingHost", "127.0.0.1");
                ftp.SetValue("FtpHost", "127.0.0.1");
            }

            string manifest = Path.Combine(_addinFolder, "Gravity.addin");
            if (!File.Exists(manifest))
            {
                Console.WriteLine("No add-in manifest: " + manifest + " does not exist (build 034 Gravity.API into that folder first).");
                return 2;
            }
            Console.WriteLine("Manifest: " + manifest);
            var addins = XDocument.Load(manifest).Root.Elements("AddIn").Where(a => (string)a.Attribute("Type") == "Application").ToList();
            if (addins.Count == 0) { Console.WriteLine("The manifest names no Application add-in."); return 2; }

            int failed = 0, total = 0;
            foreach (var addin in addins)
            {
                string name = (string)addin.Element("Name");
                string asmPath = Path.GetFullPath(Path.Combine(_addinFolder, ((string)addin.Element("Assembly")).Trim()));
                string className = ((string)addin.Element("FullClassName")).Trim();
                var addInId = new AddInId(new Guid(((string)addin.Element("AddInId")).Trim())) { AddInName = name };
                Console.WriteLine("Add-in:   " + name + " — " + className + " in " + asmPath + " (AddInId " + addInId.GetGUID() + ")");
                if (!File.Exists(asmPath))
                {
                    Console.WriteLine("Cannot load the add-in: " + asmPath + " does not exist (build 034 Gravity.API first).");
                    return 2;
                }

                var uicApp = new UIControlledApplication { ActiveAddInId = addInId };
                try
                {
                    Type type = Assembly.LoadFrom(asmPath).GetType(className, true);
                    var app = (IExternalApplication)Activator.CreateInstance(type);
                    Console.WriteLine("OnStartup: " + app.OnStartup(uicApp));
                }
                catch (Exception ex)
                {
                    Console.WriteLine("OnStartup stopped: " + Describe(ex));
                }

                // The ribbon classes carry WPF images: where WPF is missing (Mono) they cannot load, so
                // each step that touches them is guarded and reports what stops it.
                var buttons = new List<RibbonItem>();
                foreach (string tab in uicApp.GetRibbonTabNames())
                {
                    Console.WriteLine("Tab \"" + tab + "\"");
                    foreach (var panel in uicApp.GetRibbonPanels(tab))
                    {
                        Console.WriteLine("  Panel " + panel.Name + " \"" + OneLine(panel.Title) + "\"");
                        try { foreach (var item in panel.GetItems()) List(item, "    ", buttons); }
                        catch (Exception ex) { Console.WriteLine("    cannot list the panel's items: " + Describe(ex)); }
                    }
                }
                Console.WriteLine("Dockable panes registered: " + string.Join(", ", DockablePane.GetRegisteredTitles()));
                Console.WriteLine("Updaters registered: " + string.Join(", ", UpdaterRegistry.GetRegisteredUpdaterInfos().Select(u => u.UpdaterName)));

                Console.WriteLine("Resolving each button's class as Revit does on a click:");
                foreach (var b in buttons)
                {
                    string problem;
                    try { problem = Resolve(b); } catch (Exception ex) { problem = Describe(ex); }
                    if (problem != null) failed++;
                    Console.WriteLine((problem == null ? "  ok    " : "  FAIL  ") + Line(b) + (problem == null ? "" : ": " + problem));
                }
                total += buttons.Count;
            }

            Console.WriteLine("Summary: " + total + " buttons, " + (total - failed) + " resolve, " + failed + " do not.");
            if (total == 0) Console.WriteLine("No button was given: the start stopped before the ribbon was built.");
            return failed == 0 && total > 0 ? 0 : 1;
        }

        private static void List(RibbonItem item, string indent, List<RibbonItem> buttons)
        {
            if (item is PushButton p)
            {
                Console.WriteLine(indent + "PushButton " + p.Name + " \"" + OneLine(p.ItemText) + "\"  " + p.AssemblyName + "  " + p.ClassName
                    + (string.IsNullOrEmpty(p.AvailabilityClassName) ? "" : "  (availability " + p.AvailabilityClassName + ")"));
                buttons.Add(p);
            }
            else if (item is PulldownButton d)
            {
                Console.WriteLine(indent + "Pulldown " + d.Name + " \"" + OneLine(d.ItemText) + "\"");
                foreach (var child in d.GetItems()) List(child, indent + "  ", buttons);
            }
            else Console.WriteLine(indent + item.GetType().Name + " " + item.Name);
        }

        /// <summary>Null when the button's class, and its availability class, can be created by Revit; else why not.</summary>
        private static string Line(RibbonItem item) => item.Name + " -> " + ((PushButton)item).ClassName;

        private static string Resolve(RibbonItem item)
        {
            var b = (PushButton)item;
            try
            {
                if (!File.Exists(b.AssemblyName)) return "no assembly " + b.AssemblyName;
                Assembly asm = Assembly.LoadFrom(b.AssemblyName);
                return Check(asm, b.ClassName, typeof(IExternalCommand))
                    ?? (string.IsNullOrEmpty(b.AvailabilityClassName) ? null : Check(asm, b.AvailabilityClassName, typeof(IExternalCommandAvailability)));
            }
            catch (Exception ex) { return Describe(ex); }
        }

        private static string Check(Assembly asm, string className, Type contract)
        {
            Type t = asm.GetType(className, false);
            if (t == null) return "no class " + className + " in " + asm.GetName().Name;
            if (!t.IsClass || t.IsAbstract) return className + " is not a class Revit can create";
            if (!(t.IsPublic || t.IsNestedPublic)) return className + " is not public";
            if (!contract.IsAssignableFrom(t)) return className + " does not implement " + contract.Name;
            if (t.GetConstructor(Type.EmptyTypes) == null) return className + " has no public parameterless constructor";
            return null;
        }

        private static string Describe(Exception ex)
        {
            var parts = new List<string>();
            for (var e = ex; e != null; e = e.InnerException)
            {
                string s = e.GetType().Name + ": " + e.Message;
                if (e is FileNotFoundException f && f.FileName != null && !e.Message.Contains(f.FileName)) s += " (" + f.FileName + ")";
                if (e is ReflectionTypeLoadException r) s += " " + string.Join("; ", r.LoaderExceptions.Where(l => l != null).Select(l => l.Message).Distinct());
                parts.Add(s);
            }
            return string.Join(" <- ", parts);
        }

        private static string OneLine(string s) => (s ?? "").Replace("\r\n", " ").Replace('\n', ' ').Replace('\r', ' ');
    }
}
