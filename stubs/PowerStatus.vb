' Stand-in for the battery state that Windows gives through SystemInformation.PowerStatus and
' Mono on Linux does not (it throws NotImplementedException there). It reads Linux's power-supply
' class, /sys/class/power_supply (a folder per supply), anew on every property read, and answers
' with Windows' meanings. The environment variable SAVEBATTERY_POWER_SUPPLY points it at another
' folder of the same layout. The project compiles this file only where the build is not on Windows.

Public Class SystemInformation
    Public Shared ReadOnly Property PowerStatus As PowerStatus
        Get
            Return New PowerStatus
        End Get
    End Property
End Class

Public Class PowerStatus

    Private Shared Function Read(ByVal folder As String, ByVal name As String) As String
        Dim path As String = IO.Path.Combine(folder, name)
        If Not IO.File.Exists(path) Then Return Nothing
        Return IO.File.ReadAllText(path).Trim()
    End Function

    Private Shared Function Supplies(ByVal type As String) As String()
        Dim root As String = Environment.GetEnvironmentVariable("SAVEBATTERY_POWER_SUPPLY")
        If String.IsNullOrEmpty(root) Then root = "/sys/class/power_supply"
        If Not IO.Directory.Exists(root) Then Return New String() {}
        Return Array.FindAll(IO.Directory.GetDirectories(root), Function(d) Read(d, "type") = type)
    End Function

    Private Shared Function Battery() As String
        Return Supplies("Battery").FirstOrDefault()
    End Function

    Private Shared Function Status(ByVal bt As String) As String
        Return If(bt Is Nothing, Nothing, Read(bt, "status"))
    End Function

    Private Shared Function Capacity(ByVal bt As String) As Integer
        Dim value As Integer
        If bt Is Nothing OrElse Not Integer.TryParse(Read(bt, "capacity"), value) Then Return -1
        Return value
    End Function

    Public ReadOnly Property PowerLineStatus As PowerLineStatus
        Get
            Dim mains As String() = Supplies("Mains")
            If Array.Exists(mains, Function(d) Read(d, "online") = "1") Then Return PowerLineStatus.Online
            If mains.Length > 0 OrElse Status(Battery()) = "Discharging" Then Return PowerLineStatus.Offline
            Return PowerLineStatus.Unknown
        End Get
    End Property

    Public ReadOnly Property BatteryLifePercent As Single
        Get
            Dim value As Integer = Capacity(Battery())
            Return If(value < 0, 2.55F, value / 100.0F)
        End Get
    End Property

    Public ReadOnly Property BatteryChargeStatus As BatteryChargeStatus
        Get
            Dim bt As String = Battery()
            If bt Is Nothing Then Return BatteryChargeStatus.NoSystemBattery
            Dim value As Integer = Capacity(bt)
            If value < 0 Then Return BatteryChargeStatus.Unknown
            Dim result As BatteryChargeStatus = 0
            If value > 66 Then result = BatteryChargeStatus.High
            If value < 33 Then result = BatteryChargeStatus.Low
            If value < 5 Then result = BatteryChargeStatus.Critical
            If Status(bt) = "Charging" Then result = result Or BatteryChargeStatus.Charging
            Return result
        End Get
    End Property

    ' Seconds that the given amount lasts at the present draw while discharging; -1 otherwise.
    Private Shared Function Seconds(ByVal energy As String, ByVal charge As String) As Integer
        Dim bt As String = Battery()
        If Status(bt) <> "Discharging" Then Return -1
        Dim amount, rate As Double
        If Double.TryParse(Read(bt, energy), amount) AndAlso Double.TryParse(Read(bt, "power_now"), rate) AndAlso rate > 0 Then
            Return CInt(amount / rate * 3600)
        End If
        If Double.TryParse(Read(bt, charge), amount) AndAlso Double.TryParse(Read(bt, "current_now"), rate) AndAlso rate > 0 Then
            Return CInt(amount / rate * 3600)
        End If
        Return -1
    End Function

    Public ReadOnly Property BatteryLifeRemaining As Integer
        Get
            Return Seconds("energy_now", "charge_now")
        End Get
    End Property

    Public ReadOnly Property BatteryFullLifetime As Integer
        Get
            Return Seconds("energy_full", "charge_full")
        End Get
    End Property
End Class
