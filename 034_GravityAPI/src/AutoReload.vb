' Runs an IExternalCommand whose class lives in a separate DLL, and loads that DLL again whenever
' its last write time is later than the time stored at the previous load. Each subclass passes a
' DLL path and a class full name to the base constructor. On Execute the file is read into memory,
' loaded with Assembly.Load and searched for the class. The call is then passed on to the cached
' instance.
Option Compare Text

Imports System.IO
Imports System.Reflection
Imports Autodesk.Revit.Attributes
Imports Autodesk.Revit.UI
Imports Autodesk.Revit.DB

Public Class PluginData
    Public _creation_time As DateTime
    Public _instance As Autodesk.Revit.UI.IExternalCommand

    Public Sub New(ByVal instance As Autodesk.Revit.UI.IExternalCommand)
        _instance = instance
    End Sub
End Class

Public Class AutoReload
    Implements IExternalCommand

    ''' <summary>
    ''' Shared by every AutoReload subclass, so a loaded command outlives the command object that
    ''' loaded it. Keys are compared case-sensitively, while Option Compare Text makes the type-name
    ''' match below ignore case.
    ''' </summary>
    Private Shared _dictionary As Dictionary(Of String, PluginData)
    Private _path As String
    Private _class_full_name As String


    Public Sub New(ByVal path As String,
                   ByVal class_full_name As String)
        If _dictionary Is Nothing Then
            _dictionary = New Dictionary(Of String, PluginData)
        End If
        If Not _dictionary.ContainsKey(class_full_name) Then
            Dim data As PluginData = New PluginData(Nothing)
            _dictionary.Add(class_full_name, data)
        End If
        _path = path
        _class_full_name = class_full_name
    End Sub


    Public Function Execute(ByVal commandData As ExternalCommandData,
                            ByRef message As String,
                            ByVal elements As ElementSet) _
        As Result _
        Implements Autodesk.Revit.UI.IExternalCommand.Execute

        Dim data As PluginData = _dictionary(_class_full_name)

        Dim creation_time As DateTime =
          New FileInfo(_path).LastWriteTime

        ' The stored time starts as the default DateTime, so the first run loads the DLL. Later
        ' runs reload it only after the file has been rewritten.
        If creation_time.CompareTo(data._creation_time) > 0 Then

            Dim types As Type() = Assembly.Load(File.ReadAllBytes(_path)).GetTypes()
            For Each t As Type In types

                If t.IsClass AndAlso t.FullName = _class_full_name Then
                    Dim instance As Autodesk.Revit.UI.IExternalCommand =
                      TryCast(System.Activator.CreateInstance(t),
                        Autodesk.Revit.UI.IExternalCommand)
                    ' A matching class that does not implement IExternalCommand leaves the
                    ' previous instance and time in place, so the next run tries again.
                    If instance IsNot Nothing Then
                        data._instance = instance
                        data._creation_time = creation_time
                    End If

                    Exit For
                End If
            Next
        End If

        ' Failed comes only when no instance was ever loaded. A later reload that finds no usable
        ' class keeps running the older instance.
        If data._instance Is Nothing Then
            message = "The command class could not be loaded."
            Return Result.Failed
        End If
        Return data._instance.Execute(commandData,
          message, elements)
    End Function


End Class

''' <summary>
''' Each reloadable command needs a subclass like this one, which gives Revit a parameterless class
''' whose constructor fixes the DLL path and the class name.
''' </summary>
<Transaction(TransactionMode.Manual)>
<Regeneration(RegenerationOption.Manual)>
Public Class AutoReloadExample
    Inherits AutoReload

    Public Sub New()
        MyBase.New("C:\revit2014plugins\ExampleCommand.dll",
          "Mine.ExampleCommand")
    End Sub
End Class
