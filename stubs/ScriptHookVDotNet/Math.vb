' Stand-in for the game host (ScriptHookVDotNet v2): not the real library.
Namespace GTA.Math
    Public Structure Vector3
        Public X As Single
        Public Y As Single
        Public Z As Single

        Public Sub New(x As Single, y As Single, z As Single)
            Me.X = x
            Me.Y = y
            Me.Z = z
        End Sub

        ''' <summary>The distance on the ground, height left out.</summary>
        Public Function DistanceTo2D(position As Vector3) As Single
            Return CSng(System.Math.Sqrt((position.X - X) ^ 2 + (position.Y - Y) ^ 2))
        End Function
    End Structure
End Namespace
