' Wraps an arc that ComGeometryDataUtilities selects when SweepIsTwicePi holds for its start and
' end angles, and adds a rounded diameter to the arc's other rounded values. The constructor fills
' the inherited fields through ComArcData.AssignFrom. That method ends with a call to the
' overridable Refresh, which dispatches here, so the base rounding runs first and DiameterRounded
' is then derived from Radius. The shadowing properties expose the base storage again under the
' same display attributes, and the diameter is the only state this class adds.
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
Public Class ComArc360Data
    Inherits ComArcData


    ''' <summary>
    ''' The implicit parameterless base constructor runs first, so the wrappers are Nothing until
    ''' AssignFrom assigns them just before Refresh reads them.
    ''' </summary>
    Public Sub New(comArc As EspritGeometryBase.IComArc)
        MyBase.AssignFrom(comArc)
    End Sub

    ''' <summary>
    ''' Refreshes the rounded values for this Arc.
    ''' </summary>
    Public Overrides Sub Refresh(displayOptions As DisplayOptions)
        MyBase.Refresh(displayOptions)
        ' Uses the unrounded Radius so the diameter is rounded only once: Radius 1.23456 at 3
        ' places gives 2.46912, stored as 2.469.
        _DiameterRounded = Math.Round(2 * Radius, displayOptions.NumberOfDecimalPlaces)
    End Sub

#Region " Properties: IComArc "
    <DisplayNameResource("CenterPoint")> _
    <[ReadOnly](True)> _
    <DataMember()> _
    Public Shadows Property CenterPoint As ComPointData
        Get
            Return MyBase.CenterPoint
        End Get
        Set(value As ComPointData)
            MyBase.CenterPoint = value
        End Set
    End Property

    ''' <summary>
    ''' Not a data member, so it stays zero after deserialization until Refresh is called again.
    ''' </summary>
    Private _DiameterRounded As Double
    <DisplayNameResource("Diameter")> _
    Public ReadOnly Property DiameterRounded As Double
        Get
            Return _DiameterRounded
        End Get
    End Property

    ''' <summary>
    ''' Reads the protected base field directly; only AssignFrom or deserialization sets it.
    ''' </summary>
    <DisplayNameResource("Direction")> _
    Public Shadows ReadOnly Property Direction As Integer
        Get
            Return _Direction
        End Get
    End Property

    <Browsable(False)> _
    Public Shadows ReadOnly Property Length As Double
        Get
            Return _Length
        End Get
    End Property

    <DisplayNameResource("Length")> _
    Public Shadows ReadOnly Property LengthRounded As Double
        Get
            Return _LengthRounded
        End Get
    End Property

    <DisplayNameResource("Radius")> _
    Public Shadows ReadOnly Property RadiusRounded As Double
        Get
            Return _RadiusRounded
        End Get
    End Property

    <DisplayNameResource("StartAngle")> _
    Public Shadows ReadOnly Property StartAngleRounded As Double
        Get
            Return _StartAngleRounded
        End Get
    End Property

    <DisplayNameResource("EndAngle")> _
    Public Shadows ReadOnly Property EndAngleRounded As Double
        Get
            Return _EndAngleRounded
        End Get
    End Property

    <DisplayNameResource("U")> _
    <[ReadOnly](True)> _
    <DataMember()> _
    Public Shadows Property U As ComVectorData
        Get
            Return MyBase.U
        End Get
        Set(value As ComVectorData)
            MyBase.U = value
        End Set
    End Property

    <DisplayNameResource("V")> _
    <[ReadOnly](True)> _
    <DataMember()> _
    Public Shadows Property V As ComVectorData
        Get
            Return MyBase.V
        End Get
        Set(value As ComVectorData)
            MyBase.V = value
        End Set
    End Property
#End Region
End Class
