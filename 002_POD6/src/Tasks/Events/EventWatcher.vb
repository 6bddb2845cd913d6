' Polls device status on a ThreadCycle worker constructed with 8000, and raises
' CurrentStateChanged with one shared CurrentState whenever something it tracks changes. Each
' InThread pass refreshes the clock text and the new-message count. Signal strength, battery
' level, AC power and online status are read on the first pass and after that on every second
' pass. Only the raise in StartMonitor is marshalled to the owner's UI thread; raises from
' InThread happen on whichever thread ThreadCycle runs the handler on.
Imports System.Runtime.InteropServices

Namespace Tasks.Events
Public Class EventWatcher
    Inherits POD6.Tasks.Threads.ThreadCycle

    Public Event CurrentStateChanged(ByVal State As CurrentState)
    ''' <summary>
    ''' A single object for the watcher's lifetime: handlers receive this same instance, and later
    ''' passes update it in place.
    ''' </summary>
    Private _State As New CurrentState
    Private Cycles As Integer
    Private HasInit As Boolean
	Private MngInboxCount As Integer

    Public Class CurrentState
        Public BatteryLevel As Integer = -99
        Public ACPower As Boolean = False
        Public Clock As String = String.Empty
        Public Signal As Integer = -99
        Public Online As String = "OFFLINE"
    End Class

    Public Sub New(ByVal Owner As System.Windows.Forms.Form)

        MyBase.New(Owner, 8000)

    End Sub

    Public ReadOnly Property State() As CurrentState
        Get
            Return _State
        End Get
    End Property

    Public Sub StartMonitor()
        MyBase.StartMonitor(Threading.ThreadPriority.Normal)
        StateChangeRaised()
    End Sub

    Private Delegate Sub CurrentStateDelegate()
    Private Sub StateChangeRaised()
        ' When called off the UI thread, this reruns itself through Owner.Invoke so that the
        ' StartMonitor raise reaches handlers on the UI thread.
        If Owner.InvokeRequired Then
            Dim d As New CurrentStateDelegate(AddressOf StateChangeRaised)
            Owner.Invoke(d)
        Else
            RaiseEvent CurrentStateChanged(State)
        End If
    End Sub

    ''' <summary>
    ''' Setting RaiseNext to True forces the next pass to raise CurrentStateChanged even if nothing
    ''' changed; that pass clears it.
    ''' </summary>
    Public RaiseNext As Boolean = False
    Private Sub EventWatcher_InThread(ByVal Sender As System.Windows.Forms.Control, ByVal Thread As POD6.Tasks.Threads.ThreadCycle) Handles Me.InThread
        Cycles += 1

        Dim nSignal As Integer
        Dim nLevel As Integer
        Dim nCharging As Integer
        Dim sClock As String
        Dim bRaised As Boolean = False

        If RaiseNext = True Then
            bRaised = True
            RaiseNext = False
        End If

        sClock = Date.Now.Hour.ToString.PadLeft(2, "0"c) & ":" & Date.Now.Minute.ToString.PadLeft(2, "0"c)
        ' The count is kept in MngInboxCount rather than in State, so handlers must read it from
        ' Globals.
        If Globals.NewMessageCount <> MngInboxCount Then

            MngInboxCount = Globals.NewMessageCount
            bRaised = True
        End If

        If State.Clock <> sClock Then
            State.Clock = sClock
            bRaised = True
        End If

        ' Hardware reads run on passes 1, 2, 4, 6 and so on. The first pass always raises because
        ' State.Clock starts empty, which sets HasInit, and Cycles resets to 0 after each read at
        ' Cycles 2.
        If Cycles >= 2 Or HasInit = False Then
            nSignal = GetSignal()
            If State.Signal <> nSignal Then
                State.Signal = nSignal
                bRaised = True
            End If

            nLevel = GetBatteryStrength()
            If State.BatteryLevel <> nLevel Then
                State.BatteryLevel = nLevel
                bRaised = True
            End If

            nCharging = GetBatteryCharging()
            ' Charging comes back as -1, which reads as True here; a failed read as 0.
            If State.ACPower <> nCharging Then
                State.ACPower = nCharging
                bRaised = True
            End If

            If Globals.Online <> State.Online Then
                State.Online = Globals.Online
                bRaised = True
            End If
        End If

        If Cycles = 2 Then
            Cycles = 0
        End If

        If bRaised Then
            HasInit = True
            RaiseEvent CurrentStateChanged(State)
        End If

    End Sub



    Private Sub TODReady(ByVal Result As IAsyncResult)

    End Sub

    ''' <summary>
    ''' Returns the strength of the first wireless interface that is up. It returns -1 when that
    ''' read throws, when no wireless interface is up, or when there are none. Interfaces are
    ''' matched by type name rather than with TypeOf.
    ''' </summary>
    Private Function GetSignal() As Integer
        Dim netIfs() As OpenNETCF.Net.NetworkInformation.INetworkInterface = _
      OpenNETCF.Net.NetworkInformation.NetworkInterface.GetAllNetworkInterfaces()

        Dim sDescription As String = String.Empty
        Dim signalStrength As Integer = -1

        Dim e As Exception
        For Each iface As OpenNETCF.Net.NetworkInformation.INetworkInterface In netIfs
            If iface.GetType.Name = GetType(OpenNETCF.Net.NetworkInformation.WirelessNetworkInterface).Name Then
                Dim wlanIface As OpenNETCF.Net.NetworkInformation.WirelessNetworkInterface = _
             CType(iface, OpenNETCF.Net.NetworkInformation.WirelessNetworkInterface)
                If iface.OperationalStatus = OpenNETCF.Net.NetworkInformation.OperationalStatus.Up Then
                    Try
                        signalStrength = wlanIface.SignalStrength.Strength
                    Catch ex As Exception
                        e = ex
                        signalStrength = -1
                    End Try
                    Exit For
                Else
                    signalStrength = -1
                End If
            End If
        Next

        Return signalStrength
    End Function

    ''' <summary>
    ''' Field order and sizes must match the native structure, because GetSystemPowerStatusEx fills
    ''' it directly by reference.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)> _
    Private Structure SYSTEM_POWER_STATUS_EX
        Public ACLineStatus As Byte
        Public BatteryFlag As Byte
        Public BatteryLifePercent As Byte
        Public Reserved1 As Byte
        Public BatteryLifeTime As Int32
        Public BatteryFullLifeTime As Int32
        Public Reserved2 As Byte
        Public BatteryBackupFlag As Byte
        Public BackupBatteryLifePercent As Byte
        Public Reserved3 As Byte
        Public BackupBatteryLifeTime As Int32
        Public BackupBatteryFullLifeTime As Int32
    End Structure

    Private Declare Function GetSystemPowerStatusEx Lib "coredll.dll" (<Out()> ByRef pStatus As SYSTEM_POWER_STATUS_EX, _
         <MarshalAs(UnmanagedType.Bool)> ByVal fUpdate As Boolean) As Boolean

    Public Shared Function GetBatteryStrength() As Integer
        Dim ps As SYSTEM_POWER_STATUS_EX
        ' fUpdate False returns the cached status instead of querying the driver.
        ' A call that fails outright (no coredll here) counts as a failed read.
        Try
            If GetSystemPowerStatusEx(ps, False) = True Then
                Dim nPower As Integer = ps.BatteryLifePercent
                ' A reported percentage above 100, such as 255, is returned as 100.
                If nPower > 100 Then nPower = 100
                Return nPower
            Else
                Return -1
            End If
        Catch ex As Exception
            Return -1
        End Try
    End Function
    Public Shared Function GetBatteryCharging() As Integer
        Dim ps As SYSTEM_POWER_STATUS_EX
        Try
            If GetSystemPowerStatusEx(ps, False) = True Then
                ' The Boolean comparison converts to Integer, so a nonzero ACLineStatus returns -1
                ' and zero returns 0, the same value used for failures.
                Return ps.ACLineStatus <> 0
            Else
                Return 0
            End If
        Catch ex As Exception
            Return 0
        End Try
    End Function


End Class
End Namespace
