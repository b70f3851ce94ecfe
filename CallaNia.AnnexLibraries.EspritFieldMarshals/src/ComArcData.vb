' Holds a serializable snapshot of an arc from the geometry interface, with rounded copies of its
' measurements for display in a property grid. AssignFrom copies each value from the live arc and
' wraps the center point and the U and V vectors in their own data wrappers. It then calls Refresh
' with the default display options to compute the rounded values. CopyTo writes the stored values
' back to an arc, and CopyToNew does the same into a newly created ComArc. The rounded fields are
' not data members, so they hold zero after deserialization until Refresh runs again.
Option Strict On
Option Explicit On
Option Infer Off

Imports CallaNia.AnnexLibraries.EspritFieldMarshals.TypeConverters
Imports CallaNia.AnnexLibraries.Serialization
Imports System.ComponentModel
Imports CallaNia.AnnexLibraries.MathAnnex.TrigonometryUtilities
Imports System.Runtime.Serialization


<DataContract(Namespace:="http://www.vendor.example/xmlns")>
<TypeConverter(GetType(ExpandableProperty))>
Public Class ComArcData
    Inherits SerializableDataWrapper(Of EspritGeometryBase.IComArc, ComArcData)
    Implements IExpandableProperty


    ' Part of the traditional public constructor pattern.
    Public Sub New()

    End Sub

    Public Sub New(ByVal comArc As EspritGeometryBase.IComArc)
        AssignFrom(comArc)
    End Sub

    ' Part of the traditional assignment operator pattern.
    Public Overrides Sub AssignFrom(comArc As EspritGeometryBase.IComArc)
        ' Direction, EventsEnabled and Length are written straight to their fields, since
        ' Direction and Length have no public setter; the other values go through setters that
        ' store them unchanged.
        With comArc
            CenterPoint = New ComPointData(.CenterPoint)
            _Direction = .Direction
            EndAngle = .EndAngle
            _EventsEnabled = .EventsEnabled
            _Length = .Length
            Radius = .Radius
            StartAngle = .StartAngle
            U = New ComVectorData(.U)
            V = New ComVectorData(.V)
        End With
        ' Must follow the assignments, because Refresh rounds the stored fields and dereferences
        ' CenterPoint, U and V; being overridable, it also runs a subclass's extra rounding, such
        ' as ComArc360Data's diameter.
        Refresh(DefaultDisplayOptionsProvider.DefaultDisplayOptions)
    End Sub

    ' Part of the traditional copy-to pattern.
    Public Overloads Overrides Sub CopyTo(ByRef comArc As EspritGeometryBase.IComArc)
        ' Direction and Length are not written back; they are only captured from the source arc.
        ' The point and vectors are passed as the results of their wrappers' CopyToNew.
        With comArc
            .CenterPoint = CType(_CenterPoint.CopyToNew, EspritGeometryBase.IComPoint)
            .EndAngle = _EndAngle
            .EventsEnabled = _EventsEnabled
            .Radius = _Radius
            .StartAngle = _StartAngle
            .U = CType(_U.CopyToNew, EspritGeometryBase.IComVector)
            .V = CType(_V.CopyToNew, EspritGeometryBase.IComVector)
        End With

    End Sub

    ' Part of the traditional copy-to-new pattern.
    Public Overloads Sub CopyTo(ByRef comArc As EspritGeometry.ComArc)
        ' Casting the concrete ComArc to the interface makes the call bind to the overriding
        ' CopyTo above; passing the concrete type would select this overload again and recurse.
        DirectCast(Me, ComArcData).CopyTo(DirectCast(comArc, EspritGeometryBase.IComArc))
    End Sub

    ' Part of the traditional copy-to-new pattern.
    Public Shadows Function CopyToNew() As EspritGeometry.ComArc
        ' Assigning to the function name sets the return value, which CopyTo then fills before it
        ' is returned.
        CopyToNew = New EspritGeometry.ComArc
        Me.CopyTo(comArc:=CopyToNew)
    End Function

    ''' <summary>
    ''' Refreshes the rounded values for this Arc.
    ''' </summary>
    Public Overridable Sub Refresh(displayOptions As DisplayOptions) Implements IExpandableProperty.Refresh
        ' CenterPoint, U and V must already be set, as AssignFrom ensures; after the parameterless
        ' constructor alone they are Nothing.
        _CenterPoint.Refresh(displayOptions)
        With displayOptions
            ' Distances use NumberOfDecimalPlaces and angles use NumberOfDecimalPlacesForAngle;
            ' Math.Round sends midpoints to the even neighbour, so 2.5 at zero places gives 2.
            _LengthRounded = Math.Round(_Length, .NumberOfDecimalPlaces)
            _RadiusRounded = Math.Round(_Radius, .NumberOfDecimalPlaces)
            ' The displayed angles are the rounded R2D results of the stored angles; StartAngle
            ' and EndAngle themselves stay unchanged.
            _StartAngleRounded = Math.Round(R2D(_StartAngle), .NumberOfDecimalPlacesForAngle)
            _EndAngleRounded = Math.Round(R2D(_EndAngle), .NumberOfDecimalPlacesForAngle)
        End With
        _U.Refresh(displayOptions)
        _V.Refresh(displayOptions)
    End Sub

#Region " Properties: Collapsed Label "
    ''' <summary>
    ''' A single label shared by every instance, read from the resources when the type is
    ''' initialised.
    ''' </summary>
    Private Shared _CollapsedValue As String = My.Resources.Resources.ArcLabel

    ''' <summary>
    ''' CollapsedValue is typically used to get the string used to collapse
    ''' an expandable wrapper for EspritGeometry.ComArc.
    ''' See Wrapper.TypeConverters.ExpandableObjectConverter.
    ''' </summary>
    <Browsable(False)>     ' CollapsedValue not meant to be viewed or changed by user.
    Public ReadOnly Property CollapsedValue As String Implements IExpandableProperty.CollapsedValue
        Get
            Return _CollapsedValue
        End Get
    End Property
#End Region


#Region " Properties: IComArc "
    Private _CenterPoint As ComPointData
    <DisplayNameResource("CenterPoint")> _
    <[ReadOnly](True)>
    <DataMember()>
    Public Property CenterPoint As ComPointData
        Get
            Return _CenterPoint
        End Get
        Set(value As ComPointData)
            _CenterPoint = value
        End Set
    End Property

    <DisplayNameResource("Direction")> _
    Public ReadOnly Property Direction As Integer
        Get
            Return _Direction
        End Get
    End Property
    ''' <summary>
    ''' Serialized through the field under the name Direction because the public property has no
    ''' setter.
    ''' </summary>
    <DataMember(IsRequired:=False, Name:="Direction")>
    Protected _Direction As Integer

    Private _EventsEnabled As Boolean
    <DataMember()>
    <Browsable(False)>
    Public Property EventsEnabled As Boolean
        Get
            Return _EventsEnabled
        End Get
        Set(ByVal value As Boolean)
            _EventsEnabled = value
        End Set
    End Property

    <Browsable(False)>
    Public ReadOnly Property Length As Double
        Get
            Return _Length
        End Get
    End Property
    <DisplayNameResource("Length")> _
    Public ReadOnly Property LengthRounded As Double
        Get
            Return _LengthRounded
        End Get
    End Property
    ''' <summary>
    ''' Serialized directly as Length for the same reason as _Direction; _LengthRounded is not
    ''' serialized.
    ''' </summary>
    <DataMember(IsRequired:=False, Name:="Length")>
    Protected _Length As Double
    Protected _LengthRounded As Double


    Private _Radius As Double
    <Browsable(False)>
    <DataMember()>
    Public Property Radius As Double
        Get
            Return _Radius
        End Get
        Set(Value As Double)
            _Radius = Value
        End Set
    End Property
    <DisplayNameResource("Radius")> _
    Public ReadOnly Property RadiusRounded As Double
        Get
            Return _RadiusRounded
        End Get
    End Property
    Protected _RadiusRounded As Double


    Private _StartAngle As Double

    <DataMember()> _
    <Browsable(False)> _
    Public Property StartAngle As Double
        Get
            Return _StartAngle
        End Get
        Set(Value As Double)
            _StartAngle = Value
        End Set
    End Property


    Private _EndAngle As Double

    <Browsable(False)> _
    <DataMember()> _
    Public Property EndAngle As Double
        Get
            Return _EndAngle
        End Get
        Set(Value As Double)
            _EndAngle = Value
        End Set
    End Property

    <DisplayNameResource("StartAngle")> _
    Public ReadOnly Property StartAngleRounded As Double
        Get
            Return _StartAngleRounded
        End Get
    End Property
    Protected _StartAngleRounded As Double

    <DisplayNameResource("EndAngle")> _
    Public ReadOnly Property EndAngleRounded As Double
        Get
            Return _EndAngleRounded
        End Get
    End Property
    Protected _EndAngleRounded As Double

    Private _U As ComVectorData
    <DisplayNameResource("U")>
    <[ReadOnly](True)>
    <DataMember()>
    Public Property U As ComVectorData
        Get
            Return _U
        End Get
        Set(value As ComVectorData)
            _U = value
        End Set
    End Property

    Private _V As ComVectorData
    <DisplayNameResource("V")> _
    <[ReadOnly](True)>
    <DataMember()>
    Public Property V As ComVectorData
        Get
            Return _V
        End Get
        Set(value As ComVectorData)
            _V = value
        End Set
    End Property
#End Region

End Class
