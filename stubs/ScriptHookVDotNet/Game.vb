' Stand-in for the game host (ScriptHookVDotNet v2): not the real library. The game's state as plain
' values that the host or a test sets.
Imports System.IO
Imports GTA.Math

Namespace GTA
    Public NotInheritable Class Game
        Friend Shared ThePlayer As New Player()

        Public Shared ReadOnly Property Player As Player
            Get
                Return ThePlayer
            End Get
        End Property

        ''' <summary>Seconds the last frame took.</summary>
        Public Shared Property LastFrameTime As Single = 1.0F / 60

        ''' <summary>
        ''' The input group is ignored here, as it is in IsControlJustReleased and GetControlNormal.
        ''' The game reads each control within the group it is given.
        ''' </summary>
        Public Shared Function IsControlJustPressed(inputMethod As Integer, control As Control) As Boolean
            Return Host.ControlsJustPressed.Contains(control)
        End Function

        Public Shared Function IsControlJustReleased(inputMethod As Integer, control As Control) As Boolean
            Return Host.ControlsJustReleased.Contains(control)
        End Function

        ''' <summary>How far a control is pushed, 0 to 1.</summary>
        Public Shared Function GetControlNormal(inputMethod As Integer, control As Control) As Single
            Dim value As Single = 0
            Host.ControlValues.TryGetValue(control, value)
            Return value
        End Function

        Public Shared Function IsKeyPressed(key As Keys) As Boolean
            Return Host.KeysHeld.Contains(key)
        End Function

        ''' <summary>The game's hash of a name: Jenkins one-at-a-time of its lower case.</summary>
        Public Shared Function GenerateHash(input As String) As Integer
            Dim hash As UInteger = 0
            For Each c As Char In If(input, "").ToLowerInvariant()
                hash = CUInt((hash + AscW(c)) And &HFFFFFFFFUL)
                hash = CUInt((hash + (CULng(hash) << 10)) And &HFFFFFFFFUL)
                hash = hash Xor (hash >> 6)
            Next
            hash = CUInt((hash + (CULng(hash) << 3)) And &HFFFFFFFFUL)
            hash = hash Xor (hash >> 11)
            hash = CUInt((hash + (CULng(hash) << 15)) And &HFFFFFFFFUL)
            Return BitConverter.ToInt32(BitConverter.GetBytes(hash), 0)
        End Function
    End Class

    Public Class Player
        Public Property Character As New Ped()
        Public Property Money As Integer
        Public Property IsPressingHorn As Boolean
    End Class

    Public NotInheritable Class World
        Public Shared Property CurrentDayTime As New TimeSpan(12, 0, 0)

        Public Shared Function CreateBlip(position As Vector3) As Blip
            Dim blip As New Blip(position)
            Host.Blips.Add(blip)
            Return blip
        End Function

        ''' <summary>
        ''' Any model gives a vehicle here, with no check that it is a vehicle model or that it
        ''' loads. The library returns Nothing in those cases.
        ''' </summary>
        Public Shared Function CreateVehicle(model As Model, position As Vector3) As Vehicle
            Return New Vehicle() With {.Model = model, .Position = position}
        End Function
    End Class

    Public NotInheritable Class UI
        ''' <summary>Draws a texture file; a missing file is an error, as for the game.</summary>
        Public Shared Sub DrawTexture(filename As String, index As Integer, level As Integer, time As Integer, pos As Point, size As Size, rotation As Single, color As Color)
            ' Only the file name is recorded. The index, level, time, position, size, rotation and
            ' color are ignored rather than drawn.
            Dim parts As String() = filename.Split(New Char() {"\"c, "/"c}, StringSplitOptions.RemoveEmptyEntries)
            Dim file As String = Path.Combine(Environment.CurrentDirectory, Path.Combine(parts))
            If Not IO.File.Exists(file) Then Throw New FileNotFoundException("Texture not found: " & filename, file)
            Host.Textures.Add(filename)
        End Sub
    End Class

    Public Class UIRectangle
        Public Property Position As Point
        Public Property Size As Size
        Public Property Color As Color

        Public Sub New(position As Point, size As Size, color As Color)
            Me.Position = position
            Me.Size = size
            Me.Color = color
        End Sub

        Public Sub Draw()
            Host.Rectangles.Add(Me)
        End Sub
    End Class

    ''' <summary>A text; only its caption is kept.</summary>
    Public Class UIText
        Public Property Caption As String

        Public Sub New(caption As String, position As Point, scale As Single, color As Color, font As Font, centered As Boolean)
            Me.Caption = caption
        End Sub

        Public Sub New(caption As String, position As Point, scale As Single, color As Color, font As Font, centered As Boolean, shadow As Boolean, outline As Boolean)
            Me.New(caption, position, scale, color, font, centered)
        End Sub

        Public Sub Draw()
            Host.Texts.Add(Me)
        End Sub
    End Class

    Public Enum Font
        ChaletLondon = 0
        HouseScript = 1
        Monospace = 2
        ChaletComprimeCologne = 4
    End Enum

    Public Enum Control
        Phone = 27
        Context = 51
        VehicleAccelerate = 71
        VehicleBrake = 72
        PhoneCancel = 177
    End Enum
End Namespace
