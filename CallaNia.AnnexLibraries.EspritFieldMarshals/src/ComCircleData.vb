' Holds a serializable snapshot of a circle from the geometry interface for a property grid, with
' its radius and diameter rounded for display. AssignFrom copies the center point, radius, event
' flag and the U and V vectors, and wraps the point and vectors in their own data wrappers. It
' then calls Refresh with the default display options. CopyTo writes these values back to a
' circle, and CopyToNew fills a newly created ComCircle. Only the unrounded values are data
' members, so the rounded ones stay zero after deserialization until Refresh is called.
Option Strict On
Option Explicit On
Option Infer Off

Imports CallaNia.AnnexLibraries.EspritFieldMarshals.TypeConverters
Imports CallaNia.AnnexLibraries.Serialization
Imports EspritGeometryBase

Imports System.ComponentModel
Imports System.Runtime.Serialization

<DataContract(Namespace:="http://www.vendor.example/xmlns")>
<TypeConverter(GetType(ExpandableProperty))> _
Public Class ComCircleData
    Inherits SerializableDataWrapper(Of EspritGeometryBase.IComCircle, ComCircleData)
    Implements IExpandableProperty

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Builds a ready-to-display wrapper in one step, because AssignFrom also computes the rounded
    ''' values.
    ''' </summary>
    Public Sub New(ByVal comCircle As IComCircle)
        AssignFrom(comCircle)
    End Sub


    ' Part of the traditional assignment operator pattern.
    Public Overrides Sub AssignFrom(comCircle As IComCircle)
        ' EventsEnabled is written to its field; the other values go through public setters that
        ' store them unchanged.
        With comCircle
            CenterPoint = New ComPointData(.CenterPoint)
            _EventsEnabled = .EventsEnabled
            Radius = .Radius
            U = New ComVectorData(.U)
            V = New ComVectorData(.V)
        End With
        ' Runs after all assignments because Refresh reads the radius and dereferences the point
        ' and vector wrappers.
        Refresh(DefaultDisplayOptionsProvider.DefaultDisplayOptions)
    End Sub

    ' Part of the traditional copy-to pattern.
    Public Overloads Overrides Sub CopyTo(ByRef comCircle As IComCircle)
        ' The point and vectors are passed as the results of their wrappers' CopyToNew rather than
        ' as the wrapper objects.
        With comCircle
            .CenterPoint = CType(_CenterPoint.CopyToNew, EspritGeometryBase.IComPoint)
            .EventsEnabled = _EventsEnabled
            .Radius = _Radius
            .U = CType(_U.CopyToNew, EspritGeometryBase.IComVector)
            .V = CType(_V.CopyToNew, EspritGeometryBase.IComVector)
        End With
    End Sub

    ' Part of the traditional copy-to-new pattern.
    Public Overloads Sub CopyTo(ByRef comCircle As EspritGeometry.ComCircle)
        ' The cast to IComCircle makes the call bind to the overriding CopyTo; passing the
        ' concrete type would select this overload again.
        DirectCast(Me, ComCircleData).CopyTo(DirectCast(comCircle, IComCircle))
    End Sub

    ' Part of the traditional copy-to-new pattern.
    Public Shadows Function CopyToNew() As EspritGeometry.ComCircle
        ' Creates the target first, then fills it through the concrete-type CopyTo overload.
        CopyToNew = New EspritGeometry.ComCircle
        Me.CopyTo(comCircle:=CopyToNew)
    End Function

    ''' <summary>
    ''' Refreshes the rounded values for this Circle.
    ''' </summary>
    Public Overridable Sub Refresh(displayOptions As DisplayOptions) Implements IExpandableProperty.Refresh
        ' CenterPoint, U and V must already be set, as AssignFrom ensures; otherwise these calls
        ' meet Nothing.
        _CenterPoint.Refresh(displayOptions)
        With displayOptions
            ' Both values come from the unrounded _Radius: Radius 0.12345 at 3 places gives a
            ' diameter of 0.247 (from 0.2469) and a radius of 0.123.
            _DiameterRounded = Math.Round(2 * _Radius, .NumberOfDecimalPlaces)
            _RadiusRounded = Math.Round(_Radius, .NumberOfDecimalPlaces)
        End With
        _U.Refresh(displayOptions)
        _V.Refresh(displayOptions)
    End Sub

#Region " Properties: Collapsed Label "
    ''' <summary>
    ''' One label shared by all instances, read from the resources when the type is initialised.
    ''' </summary>
    Private Shared _CollapsedValue As String = My.Resources.Resources.CircleLabel

    ''' <summary>
    ''' CollapsedValue is typically used to get the string used to collapse
    ''' an expandable wrapper for EspritGeometry.ComCircle.
    ''' See Wrapper.TypeConverters.ExpandableObjectConverter.
    ''' </summary>
    <Browsable(False)>     ' CollapsedValue not meant to be viewed or changed by user.
    Public ReadOnly Property CollapsedValue As String Implements IExpandableProperty.CollapsedValue
        Get
            Return _CollapsedValue
        End Get
    End Property
#End Region

#Region " Properties: IComCircle "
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

    Private _EventsEnabled As Boolean
    <Browsable(False)>
    <DataMember()>
    Public Property EventsEnabled As Boolean
        Get
            Return _EventsEnabled
        End Get
        Set(value As Boolean)
            _EventsEnabled = value
        End Set
    End Property

    ''' <summary>
    ''' Has no unrounded counterpart and is not serialized; each Refresh derives it from _Radius.
    ''' </summary>
    Private _DiameterRounded As Double
    <DisplayNameResource("Diameter")> _
    Public ReadOnly Property DiameterRounded As Double
        Get
            Return _DiameterRounded
        End Get
    End Property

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
    Private _RadiusRounded As Double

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
