Imports System.Reflection

''' <summary>
''' CmdFileUpgrader's way to Gravity.API's GravityApplication (034, the add-in that loads this
''' assembly from its ribbon): late bound on the loaded Gravity.API assembly, so this assembly
''' needs no reference to 034 (which builds after it). AddinVersion is 034's; CtrlApp.DocumentOpened
''' detaches and reattaches 034's own CtrlApp_DocumentOpened handler on 034's ControlledApplication.
''' </summary>
Friend NotInheritable Class GravityApplication

    Private Const HostTypeName As String = "Gravity.API.GravityApplication"

    ''' <summary>034's GravityApplication in the loaded assemblies; Nothing where 034 is not loaded.</summary>
    Private Shared ReadOnly Property Host As Type
        Get
            Return AppDomain.CurrentDomain.GetAssemblies().Select(Function(a) a.GetType(HostTypeName, False)).FirstOrDefault(Function(t) t IsNot Nothing)
        End Get
    End Property

    Public Shared ReadOnly Property AddinVersion As String
        Get
            Return CStr(Host.GetProperty("AddinVersion").GetValue(Nothing))
        End Get
    End Property

    Public Shared ReadOnly Property CtrlApp As New HostControlledApplication()

    ''' <summary>Stands for 034's handler of the same name in AddHandler/RemoveHandler lines.</summary>
    Public Shared Sub CtrlApp_DocumentOpened(ByVal sender As Object, ByVal e As EventArgs)
    End Sub

    Friend NotInheritable Class HostControlledApplication

        Public Custom Event DocumentOpened As EventHandler
            AddHandler(value As EventHandler)
                Hook(True)
            End AddHandler
            RemoveHandler(value As EventHandler)
                Hook(False)
            End RemoveHandler
            RaiseEvent(sender As Object, e As EventArgs)
            End RaiseEvent
        End Event

        Private Shared Sub Hook(Attach As Boolean)
            Dim HostType As Type = Host
            Dim Ctrl As Object = HostType.GetProperty("CtrlApp").GetValue(Nothing)
            Dim Ev As EventInfo = Ctrl.GetType().GetEvent("DocumentOpened")
            Dim Handler As [Delegate] = [Delegate].CreateDelegate(Ev.EventHandlerType, HostType.GetMethod("CtrlApp_DocumentOpened"))
            If Attach Then Ev.AddEventHandler(Ctrl, Handler) Else Ev.RemoveEventHandler(Ctrl, Handler)
        End Sub

    End Class

End Class
