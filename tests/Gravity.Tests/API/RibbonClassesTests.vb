Imports System.Reflection
Imports System.Text.RegularExpressions

Namespace API

    ''' <summary>UIPanelMenus (the ribbon GravityApplication.OnStartup builds): every button's class-name string
    ''' names a public command class in the DLL its path field names, and every AvailabilityClassName an
    ''' availability class there. Read from the ribbon code itself, since the add-in's start needs WPF.</summary>
    Public Class RibbonClassesTests

        <Fact>
        Public Sub EveryRibbonClassNameResolvesToACommandInItsAssembly()
            Dim root = Path.GetDirectoryName(GetType(RibbonClassesTests).Assembly.Location)
            ' Walks up parent folders until one holds Gravity.slnx; that folder is the root for
            ' both the source path and the bin path.
            While Not File.Exists(Path.Combine(root, "Gravity.slnx"))
                root = Path.GetDirectoryName(root)
            End While
            ' Blanks every whole-line VB comment so that commented-out buttons are not matched;
            ' Multiline makes ^ and $ match at each line.
            Dim code = Regex.Replace(File.ReadAllText(Path.Combine(root, "034_GravityAPI", "src", "UIPanelMenus.vb")), "^\s*'.*$", "", RegexOptions.Multiline)
            ' m_FullAssemblyName_X = Path.Combine(m_DirAssembly, "<dll>")
            Dim dlls = Regex.Matches(code, "(m_FullAssemblyName_\w+) As String = Path\.Combine\(m_DirAssembly,\s*""([^""]+)""\)").Cast(Of Match)().
                ToDictionary(Function(m) m.Groups(1).Value, Function(m) m.Groups(2).Value)
            Dim failures As New List(Of String)
            Dim buttons = 0, uninspectable = 0
            Dim button = "", dll = ""
            ' A single regex matches either a PushButtonData (button text, then lazily across
            ' lines to the nearest assembly field, an optional "_" continuation, and the class
            ' string) or an AvailabilityClassName assignment.
            For Each m As Match In Regex.Matches(code, "PushButtonData\(\s*""(?<btn>[^""]+)"".*?(?<asm>m_FullAssemblyName_\w+)\s*,\s*(?:_\s*)?""(?<cls>[^""]+)""|\.AvailabilityClassName\s*=\s*""(?<avail>[^""]+)""", RegexOptions.Singleline)
                Dim availability = m.Groups("avail").Success
                ' button and dll carry over between matches, so each availability match is
                ' reported against the last button seen before it.
                If Not availability Then button = m.Groups("btn").Value : dll = dlls(m.Groups("asm").Value) : buttons += 1
                Dim cls = If(availability, m.Groups("avail").Value, m.Groups("cls").Value)
                Dim where = $"{button}{If(availability, " (availability)", "")} → {cls} in {dll}"
                ' With False, GetType returns Nothing for an unknown name instead of throwing.
                Dim t = Assembly.LoadFrom(Path.Combine(root, "bin", "Gravity", dll)).GetType(cls, False)
                If t Is Nothing Then failures.Add(where & ": no such type") : Continue For
                If Not t.IsVisible OrElse Not t.IsClass Then failures.Add(where & ": not a public class") : Continue For
                Dim wanted = If(availability, "Autodesk.Revit.UI.IExternalCommandAvailability", "Autodesk.Revit.UI.IExternalCommand")
                ' Reading interfaces or constructors may need dependent types to load; such load
                ' errors count as uninspectable, not as failures.
                Try
                    If Not t.GetInterfaces().Any(Function(i) i.FullName = wanted) Then failures.Add(where & ": does not implement " & wanted)
                    If t.IsAbstract OrElse t.GetConstructor(Type.EmptyTypes) Is Nothing Then failures.Add(where & ": no public parameterless constructor")
                Catch ex As Exception When TypeOf ex Is TypeLoadException OrElse TypeOf ex Is IOException
                    uninspectable += 1 ' needs WPF to load under Mono: existing and public is enough here
                End Try
            Next
            Console.WriteLine($"RibbonClassesTests: {buttons} buttons, {uninspectable} class names only found public (loading them needs WPF)")
            ' Requiring more than 100 buttons catches a regex that silently matches nothing.
            Assert.True(buttons > 100, $"only {buttons} PushButtonData found")
            ' All failures are gathered first and reported together, one per line.
            Assert.True(failures.Count = 0, String.Join(Environment.NewLine, failures))
        End Sub

    End Class

End Namespace
