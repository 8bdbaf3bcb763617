' Does the host's part for the tests: a game folder with the shipped scripts/ files, the script
' created and ticked as the host does, and the player's world set up.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class Play
    Public ReadOnly Folder As String
    Public ReadOnly Script As New FuelReloaded3.FuelReloaded3()
    Public Shared ReadOnly Pump As New Vector3(-724, -935, 30)

    ''' <summary>Settings are the shipped ones, with fixed levels and no misfires, then the
    ''' given KEY=value pairs.</summary>
    Public Sub New(ParamArray settings As String())
        Host.Reset()
        Game.Player.Money = 1000
        Folder = Path.Combine(Path.GetTempPath(), "fuel-" & Guid.NewGuid().ToString("N"))
        Dim bin As String = AppDomain.CurrentDomain.BaseDirectory
        Directory.CreateDirectory(Path.Combine(Folder, "scripts", "FuelReloaded3", "Images"))
        For Each file As String In {"FuelReloaded3.ini", "FuelReloaded3.xml"}
            IO.File.Copy(Path.Combine(bin, file), Path.Combine(Folder, "scripts", file))
        Next
        For Each file As String In Directory.GetFiles(Path.Combine(bin, "FuelReloaded3", "Images"))
            IO.File.Copy(file, Path.Combine(Folder, "scripts", "FuelReloaded3", "Images", Path.GetFileName(file)))
        Next
        Environment.CurrentDirectory = Folder
        Dim ini As ScriptSettings = ScriptSettings.Load(Path.Combine(Folder, "scripts", "FuelReloaded3.ini"))
        For Each pair As String In {"RANDOMFUELMIN=50", "RANDOMFUELMAX=50", "DISABLESPARKEFFECTATLOWFUEL=True"}.Concat(settings)
            ini.SetValue("SETTINGS", pair.Split("="c)(0), pair.Split("="c)(1))
        Next
        Script.Settings = ini
        Script.DoTick()
        ' Under a test runner the running executable is not the game's, so the folder is set here.
        Script.GameDirectory = Folder
    End Sub

    Public ReadOnly Property SaveFile As String
        Get
            Return Path.Combine(Folder, "scripts", "FuelReloaded3.xml")
        End Get
    End Property

    ''' <summary>A vehicle with its engine running, away from every station.</summary>
    Public Shared Function Car(model As Model, Optional type As VehicleClass = VehicleClass.Sedans, Optional plate As String = "PLATE") As Vehicle
        Dim v As Vehicle = World.CreateVehicle(model, New Vector3(3000, 7000, 30))
        v.ClassType = type
        v.NumberPlate = plate
        v.EngineRunning = True
        Return v
    End Function

    ''' <summary>The player takes the driver's seat and the script tracks the vehicle.</summary>
    Public Sub Drive(v As Vehicle)
        Game.Player.Character.SetIntoVehicle(v, VehicleSeat.Driver)
        Tick()
    End Sub

    Public Sub Leave()
        Game.Player.Character.Task.LeaveVehicle()
        Tick()
    End Sub

    ''' <summary>Runs frames; the script must not have failed in them.</summary>
    Public Sub Tick(Optional frames As Integer = 1)
        For i As Integer = 1 To frames
            Script.DoTick()
        Next
        Assert.Empty(Host.Errors)
    End Sub

    ''' <summary>Runs frames until the slow checks (stations, gauge, saves) have run once more;
    ''' what the last frame drew is what they drew.</summary>
    Public Sub TickCheck()
        Tick()
        While Script.LoopIndex Mod 60 <> 2
            Tick()
        End While
    End Sub

    Public Sub Horn()
        Game.Player.IsPressingHorn = True
        Tick()
        Game.Player.IsPressingHorn = False
    End Sub
End Class
