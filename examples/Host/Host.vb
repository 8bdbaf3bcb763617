' The host's part, as the game with ScriptHookVDotNet does it, on the stand-in: loads scripts/*.dll
' from the game folder it runs in, creates each Script, ticks it at a frame time and raises key
' events, and plays one short scene, printing what the game shows.
Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports GTA
Imports GTA.Math

Module Program
    ''' <summary>
    ''' Scripts are ticked and handed keys in the order they were loaded, file by file.
    ''' </summary>
    ReadOnly Scripts As New List(Of Script)

    Sub Main()
        Host.Reset()
        Game.Player.Money = 500
        ' Directory.GetFiles throws if the scripts folder under the working directory is missing,
        ' so the host has to run from the game folder.
        For Each file As String In Directory.GetFiles(Path.Combine(Environment.CurrentDirectory, "scripts"), "*.dll")
            For Each type As Type In Assembly.LoadFrom(file).GetTypes()
                ' Activator.CreateInstance needs a public parameterless constructor, and abstract
                ' subclasses are skipped because they cannot be created.
                If type.IsSubclassOf(GetType(Script)) AndAlso Not type.IsAbstract Then
                    Dim script As Script = CType(Activator.CreateInstance(type), Script)
                    ' Filename is set after construction, so a script's constructor cannot read it
                    ' yet.
                    script.Filename = file
                    Scripts.Add(script)
                    Console.WriteLine("Loaded " & type.FullName)
                End If
            Next
        Next
        ' One frame before the scene gives each script its first tick with no car in the world.
        Frames(1, 1.0F / 60)

        Dim pump As New Vector3(-724, -935, 30)
        Dim car As Vehicle = World.CreateVehicle("asea", New Vector3(-724, -335, 30))
        car.ClassType = VehicleClass.Sedans
        car.NumberPlate = "DEMO"
        car.EngineRunning = True
        Game.Player.Character.SetIntoVehicle(car, VehicleSeat.Driver)
        Frames(60, 1.0F / 60)
        Show("In the car", car)

        car.Speed = 30
        ' 600 frames of one second each give ten minutes of frame time in 600 ticks.
        Frames(600, 1)
        Show("After ten minutes at 30 m/s", car)

        car.Speed = 0
        car.Position = pump
        Frames(60, 1.0F / 60)
        Show("Stopped at the pump", car)

        Game.Player.IsPressingHorn = True
        Frames(1, 0.5F)
        Game.Player.IsPressingHorn = False
        Show("Horn pressed", car)

        ' Forty frames of half a second give twenty seconds of frame time for the pump to run.
        Frames(40, 0.5F)
        Frames(60, 1.0F / 60)
        Show("Refuelled and paid", car)

        ' The same key is sent twice, so the second press undoes the first.
        KeyDown(Keys.B)
        Frames(4, 1.0F / 60)
        Console.WriteLine("Blips key pressed: " & Host.Blips.Count & " blips on the map")
        KeyDown(Keys.B)
        Frames(4, 1.0F / 60)
        Console.WriteLine("Blips key pressed again: " & Host.Blips.Count & " blips on the map")
        For Each e As Exception In Host.Errors
            Console.WriteLine("Script error: " & e.ToString())
        Next
    End Sub

    ''' <summary>
    ''' The frame time is set once and holds for every tick of the batch, and each tick calls every
    ''' script in list order.
    ''' </summary>
    Sub Frames(count As Integer, frameTime As Single)
        Game.LastFrameTime = frameTime
        For i As Integer = 1 To count
            For Each script As Script In Scripts
                script.DoTick()
            Next
        Next
    End Sub

    Sub KeyDown(key As Keys)
        For Each script As Script In Scripts
            script.DoKeyDown(key)
        Next
    End Sub

    Sub Show(title As String, car As Vehicle)
        Console.WriteLine("== " & title)
        Console.WriteLine("   game tank: " & car.FuelLevel.ToString("0.00") & " of " & car.FuelLevelMax & ", engine " & If(car.EngineRunning, "on", "off") & ", money $" & Game.Player.Money)
        For Each r As UIRectangle In Host.Rectangles
            Console.WriteLine("   gauge: " & r.Size.Width & "x" & r.Size.Height & " at " & r.Position.X & "," & r.Position.Y)
        Next
        For Each t As UIText In Host.Texts
            Console.WriteLine("   text: " & t.Caption)
        Next
        For Each h As String In Host.HelpTexts
            Console.WriteLine("   help: " & h)
        Next
    End Sub
End Module
