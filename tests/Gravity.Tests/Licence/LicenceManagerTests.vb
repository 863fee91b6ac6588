Imports Microsoft.Win32
Imports Gravity.WIN.Common.Enumeration
Imports Gravity.WIN.Common.RegistreUtils
Imports Gravity.WPF.Licence.Manager

Namespace Licence
    ''' <summary>
    ''' The manager 034 starts with (TypeAddin.GRAVITY), on a machine with no licence data: it refuses,
    ''' whatever the keys, once the 30 trial days from the first start (HKCR ProgId) are over.
    ''' </summary>
    Public Class LicenceManagerTests
        Implements IDisposable

        Private Const CLSID_KEY As String = CsRegistre.REG_KEY_PATH & CsRegistre.REG_KEY_LIC

        Private Shared Function ManagerFirstStartedDaysAgo(Days As Integer) As CsLicenceManager
            Using Key As RegistryKey = Registry.ClassesRoot.CreateSubKey(CLSID_KEY)
                Key.SetValue(CsRegistre.REG_KEY_FIRST, Date.Today.AddDays(-Days).ToFileTime())
            End Using
            Return New CsLicenceManager(TypeAddin.GRAVITY, TypeLicence.Undefined, False, False, False)
        End Function

        <Fact>
        Public Sub RefusesWithoutLicenceDataOnceTheTrialIsOver()
            Dim Manager As CsLicenceManager = ManagerFirstStartedDaysAgo(40)

            Assert.Equal(LicStatus.Invalid, Manager.GetValidLicence())
            Assert.Equal(0, Manager.DayEvaluation)
        End Sub

        <Fact>
        Public Sub BadKeysLeaveOnlyTheTrialDaysThatRemain()
            Dim Manager As CsLicenceManager = ManagerFirstStartedDaysAgo(10)
            With Manager.DataLicence
                .Key_1 = "AAAA" : .Key_2 = "BBBB" : .Key_3 = "CCCC" : .Key_4 = "DDDD"
            End With

            Assert.Equal(LicStatus.Trial, Manager.GetValidLicence())
            Assert.Equal(CsLicenceManager.LIC_VALIDATE_DAY - 10, Manager.DayEvaluation)
        End Sub

        ''' <summary>Built as GravityApplication.OnStartup builds it, on a machine whose HKCR holds a GuidId (written at
        ''' install) and licence data in HKLM (no server is asked): the ident the hidden key table cannot derive
        ''' ends empty and the licence reads as refused instead of the start throwing.</summary>
        <Fact>
        Public Sub OnAMachineWithAGuidIdTheManagerBuiltAs034BuildsItRefuses()
            Using Key As RegistryKey = Registry.ClassesRoot.CreateSubKey(CLSID_KEY)
                Key.SetValue("GuidId", "8452280-905274397-51872595")
                Key.SetValue(CsRegistre.REG_KEY_FIRST, Date.Today.AddDays(-40).ToFileTime())
            End Using
            Registry.LocalMachine.CreateSubKey(CsRegistre.REG_FULLKEY_GRAVITY_LICENCE).Close()

            Dim Manager As New CsLicenceManager(TypeAddin.GRAVITY, TypeLicence.Undefined, True, False, False)

            Assert.Equal(LicStatus.Invalid, Manager.GetValidLicence())
            Assert.Equal(String.Empty, Manager.Ident)
        End Sub

        <Fact>
        Public Sub CountsTheDaysLeftToTheDueDate()
            Registry.CurrentUser.CreateSubKey(CsRegistre.REG_FULLKEY_GRAVITY_LICENCE).Close()
            CsRegistre.SetValueInRegLicence("RentLicenceExpire", Date.Today.AddDays(12).ToString("dd.MM.yyyy"), RegistryValueKind.String)

            Assert.Equal(12, ManagerFirstStartedDaysAgo(0).GetEndOfEcheanceDays())
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Registry.ClassesRoot.DeleteSubKeyTree(CLSID_KEY, False)
            Registry.CurrentUser.DeleteSubKeyTree(CsRegistre.REG_FULLKEY_GRAVITY_LICENCE, False)
            Registry.LocalMachine.DeleteSubKeyTree(CsRegistre.REG_FULLKEY_GRAVITY_LICENCE, False)
        End Sub
    End Class
End Namespace
