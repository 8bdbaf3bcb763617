' Stand-in for the game host (ScriptHookVDotNet v2): not the real library. Peds, vehicles, models
' and blips hold their state as plain values that the host or a test sets.
Imports GTA.Math

Namespace GTA
    Public MustInherit Class Entity
        Private Shared _lastHandle As Integer

        Public ReadOnly Property Handle As Integer
        Public Overridable Property Position As Vector3
        Public Property Model As Model

        Protected Sub New()
            _lastHandle += 1
            Handle = _lastHandle
        End Sub

        ''' <summary>Nothing is deleted here, so every entity the host made exists.</summary>
        Public Shared Function Exists(entity As Entity) As Boolean
            Return entity IsNot Nothing
        End Function

        Public Shared Operator =(left As Entity, right As Entity) As Boolean
            If left Is Nothing OrElse right Is Nothing Then Return left Is right
            Return left.Handle = right.Handle
        End Operator

        Public Shared Operator <>(left As Entity, right As Entity) As Boolean
            Return Not left = right
        End Operator

        Public Overrides Function Equals(obj As Object) As Boolean
            Dim other As Entity = TryCast(obj, Entity)
            Return other IsNot Nothing AndAlso other.Handle = Handle
        End Function

        Public Overrides Function GetHashCode() As Integer
            Return Handle
        End Function
    End Class

    Public Class Ped
        Inherits Entity

        Public Sub New()
            Task = New Tasks(Me)
        End Sub

        ''' <summary>The vehicle the ped sits in, Nothing on foot.</summary>
        Public ReadOnly Property CurrentVehicle As Vehicle
        Public ReadOnly Property LastVehicle As Vehicle
        Public ReadOnly Property Task As Tasks
        Public ReadOnly Property Weapons As New WeaponCollection()
        ''' <summary>Set by the host while the ped walks up to a vehicle's door.</summary>
        Public Property VehicleTryingToEnter As Vehicle

        ''' <summary>A ped in a vehicle stands where the vehicle is.</summary>
        Public Overrides Property Position As Vector3
            Get
                If CurrentVehicle IsNot Nothing Then Return CurrentVehicle.Position
                Return MyBase.Position
            End Get
            Set(value As Vector3)
                MyBase.Position = value
            End Set
        End Property

        Public Function IsInVehicle() As Boolean
            Return CurrentVehicle IsNot Nothing
        End Function

        Public Function IsInVehicle(vehicle As Vehicle) As Boolean
            Return CurrentVehicle IsNot Nothing AndAlso CurrentVehicle = vehicle
        End Function

        Public Function GetVehicleIsTryingToEnter() As Vehicle
            Return VehicleTryingToEnter
        End Function

        Public Sub SetIntoVehicle(vehicle As Vehicle, seat As VehicleSeat)
            LeaveVehicle()
            _CurrentVehicle = vehicle
            _LastVehicle = vehicle
            VehicleTryingToEnter = Nothing
            vehicle.Seats(seat) = Me
        End Sub

        Friend Sub LeaveVehicle()
            If CurrentVehicle Is Nothing Then Return
            MyBase.Position = CurrentVehicle.Position
            For Each seat As VehicleSeat In New List(Of VehicleSeat)(CurrentVehicle.Seats.Keys)
                If CurrentVehicle.Seats(seat) Is Me Then CurrentVehicle.Seats.Remove(seat)
            Next
            _CurrentVehicle = Nothing
        End Sub
    End Class

    Public Class Tasks
        Private ReadOnly _ped As Ped

        Friend Sub New(ped As Ped)
            _ped = ped
        End Sub

        ''' <summary>The task the ped runs, Nothing when none.</summary>
        Public ReadOnly Property Current As String

        ''' <summary>
        ''' Only the task's name is recorded. The vehicle, speed and driving style are ignored,
        ''' whereas the library gives the ped a driving task in the game.
        ''' </summary>
        Public Sub CruiseWithVehicle(vehicle As Vehicle, speed As Single, Optional drivingstyle As Integer = 0)
            _Current = "CruiseWithVehicle"
        End Sub

        ''' <summary>
        ''' The ped is out of the vehicle at once and its task is cleared. In the library this
        ''' starts a task in which the ped climbs out over time.
        ''' </summary>
        Public Sub LeaveVehicle()
            _ped.LeaveVehicle()
            _Current = Nothing
        End Sub

        Public Sub ClearAll()
            _Current = Nothing
        End Sub
    End Class

    Public Class Vehicle
        Inherits Entity

        Friend ReadOnly Seats As New Dictionary(Of VehicleSeat, Ped)
        Private ReadOnly _openDoors As New HashSet(Of VehicleDoor)

        Public Property ClassType As VehicleClass
        Public Property NumberPlate As String = ""
        ''' <summary>Metres a second.</summary>
        Public Property Speed As Single
        Public Property EngineRunning As Boolean
        Public Property FuelLevel As Single = 65
        Public Property FuelLevelMax As Single = 65
        Public Property IsOnAllWheels As Boolean = True
        Public Property LockStatus As VehicleLockStatus = VehicleLockStatus.Unlocked

        Public Function GetPedOnSeat(seat As VehicleSeat) As Ped
            Dim ped As Ped = Nothing
            Seats.TryGetValue(seat, ped)
            Return ped
        End Function

        Public Function IsDoorOpen(door As VehicleDoor) As Boolean
            Return _openDoors.Contains(door)
        End Function

        ''' <summary>
        ''' Loose and instantly are ignored, and only the door's open state is kept. In the game
        ''' they set whether the door swings free and whether it opens without animation.
        ''' </summary>
        Public Sub OpenDoor(door As VehicleDoor, loose As Boolean, instantly As Boolean)
            _openDoors.Add(door)
        End Sub

        ''' <summary>Mends the vehicle's damage; no damage is kept here, so nothing changes.</summary>
        Public Sub Repair()
        End Sub
    End Class

    Public Structure Model
        Public ReadOnly Property Hash As Integer

        Public Sub New(hash As Integer)
            Me.Hash = hash
        End Sub

        Public Sub New(name As String)
            Me.New(Game.GenerateHash(name))
        End Sub

        Public Shared Widening Operator CType(name As String) As Model
            Return New Model(name)
        End Operator

        Public Shared Operator =(left As Model, right As Model) As Boolean
            Return left.Hash = right.Hash
        End Operator

        Public Shared Operator <>(left As Model, right As Model) As Boolean
            Return left.Hash <> right.Hash
        End Operator

        Public Overrides Function Equals(obj As Object) As Boolean
            Return TypeOf obj Is Model AndAlso DirectCast(obj, Model).Hash = Hash
        End Function

        Public Overrides Function GetHashCode() As Integer
            Return Hash
        End Function
    End Structure

    Public Class Blip
        Private _removed As Boolean

        Public ReadOnly Property Position As Vector3

        Friend Sub New(position As Vector3)
            Me.Position = position
        End Sub

        Public Function Exists() As Boolean
            Return Not _removed
        End Function

        Public Shared Function Exists(blip As Blip) As Boolean
            Return blip IsNot Nothing AndAlso blip.Exists()
        End Function

        Public Sub Remove()
            _removed = True
            Host.Blips.Remove(Me)
        End Sub
    End Class

    Public Class WeaponCollection
        Public ReadOnly Property Current As New Weapon(WeaponHash.Unarmed)

        ''' <summary>
        ''' The ammo count and the loaded flag are ignored, and no list of owned weapons is kept.
        ''' Only the equipped weapon changes here.
        ''' </summary>
        Public Function Give(hash As WeaponHash, ammoCount As Integer, equipNow As Boolean, isAmmoLoaded As Boolean) As Weapon
            Dim weapon As New Weapon(hash)
            If equipNow Then _Current = weapon
            Return weapon
        End Function
    End Class

    Public Class Weapon
        Public ReadOnly Property Hash As WeaponHash

        Friend Sub New(hash As WeaponHash)
            Me.Hash = hash
        End Sub
    End Class

    Public Enum WeaponHash As UInteger
        Unarmed = 2725352035UI
        PetrolCan = 883325847UI
    End Enum

    Public Enum VehicleClass
        Compacts = 0
        Sedans = 1
        SUVs = 2
        Coupes = 3
        Muscle = 4
        SportsClassics = 5
        Sports = 6
        Super = 7
        Motorcycles = 8
        OffRoad = 9
        Industrial = 10
        Utility = 11
        Vans = 12
        Cycles = 13
        Boats = 14
        Helicopters = 15
        Planes = 16
        Service = 17
        Emergency = 18
        Military = 19
        Commercial = 20
    End Enum

    Public Enum VehicleSeat
        Driver = -1
    End Enum

    Public Enum VehicleDoor
        FrontLeftDoor = 0
        FrontRightDoor = 1
        BackLeftDoor = 2
        BackRightDoor = 3
    End Enum

    Public Enum VehicleLockStatus
        None = 0
        Unlocked = 1
        Locked = 2
        LockedForPlayer = 3
        CannotBeTriedToEnter = 10
    End Enum
End Namespace
