' Holds a serializable snapshot of a complex arc from the geometry interface for a property grid,
' keeping its raw measurements and rounded copies for display. AssignFrom copies every value,
' wraps the center point and the U and V vectors in their own data wrappers, and then calls
' Refresh with the default display options. CopyTo writes the values back to a complex arc,
' leaving out Direction and Length. CopyToNew does the same into a new ComComplexArc but returns
' it typed as the interface. The rounded fields are not data members and stay zero after
' deserialization until Refresh is called.
Option Strict On
Option Explicit On
Option Infer Off

Imports CallaNia.AnnexLibraries.EspritFieldMarshals.TypeConverters
Imports CallaNia.AnnexLibraries.Serialization
Imports System.ComponentModel
Imports CallaNia.AnnexLibraries.MathAnnex.TrigonometryUtilities
Imports System.Runtime.Serialization

<DataContract(Namespace:="http://www.vendor.example/xmlns")>
<TypeConverterAttribute(GetType(ExpandableProperty))>
Public Class ComComplexArcData
    Inherits SerializableDataWrapper(Of EspritGeometryBase.IComComplexArc, ComComplexArcData)
    Implements IExpandableProperty

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Fills the wrapper at once, rounded values included, by delegating to AssignFrom.
    ''' </summary>
    Public Sub New(ByVal comComplexArc As EspritGeometryBase.IComComplexArc)
        AssignFrom(comComplexArc)
    End Sub


    ' Part of the traditional assignment operator pattern.
    Public Overrides Sub AssignFrom(comComplexArc As EspritGeometryBase.IComComplexArc)
        ' Direction, EventsEnabled and Length are stored in their fields, since Direction and
        ' Length have no public setter; the rest go through setters that store the values
        ' unchanged.
        With comComplexArc
            CenterPoint = New ComPointData(.CenterPoint)
            DeltaZ = .DeltaZ
            _Direction = .Direction
            EndParameter = .EndParameter
            _EventsEnabled = .EventsEnabled
            _Length = .Length
            MajorRadius = .MajorRadius
            MinorRadius = .MinorRadius
            StartParameter = .StartParameter
            U = New ComVectorData(.U)
            V = New ComVectorData(.V)
        End With
        ' Must come after the assignments, because Refresh reads every stored measurement and
        ' dereferences CenterPoint, U and V.
        Refresh(DefaultDisplayOptionsProvider.DefaultDisplayOptions)
    End Sub


    ' Part of the traditional copy-to pattern.
    Public Overloads Overrides Sub CopyTo(ByRef comComplexArc As EspritGeometryBase.IComComplexArc)
        ' Direction and Length are not written back; they are only captured from the source. The
        ' point and vectors are passed as the results of their wrappers' CopyToNew.
        With comComplexArc
            .CenterPoint = CType(_CenterPoint.CopyToNew, EspritGeometryBase.IComPoint)
            .DeltaZ = _DeltaZ
            .EndParameter = _EndParameter
            .EventsEnabled = _EventsEnabled
            .MajorRadius = _MajorRadius
            .MinorRadius = _MinorRadius
            .StartParameter = _StartParameter
            .U = CType(_U.CopyToNew, EspritGeometryBase.IComVector)
            .V = CType(_V.CopyToNew, EspritGeometryBase.IComVector)
        End With
    End Sub

    ' Part of the traditional copy-to-new pattern.
    Public Overloads Sub CopyTo(ByRef comComplexArc As EspritGeometry.ComComplexArc)
        ' The cast to the interface makes overload resolution pick the overriding CopyTo rather
        ' than this overload, which would otherwise call itself.
        DirectCast(Me, ComComplexArcData).CopyTo(CType(comComplexArc, EspritGeometryBase.IComComplexArc))
    End Sub

    ' Part of the traditional copy-to-new pattern.
    Public Shadows Function CopyToNew() As EspritGeometryBase.IComComplexArc
        ' The new object is held in the interface-typed return value, so it is cast back to
        ' ComComplexArc to reach the concrete overload, which then casts it to the interface
        ' again.
        CopyToNew = New EspritGeometry.ComComplexArc
        Me.CopyTo(CType(CopyToNew, EspritGeometry.ComComplexArc))
    End Function
    ''' <summary>
    ''' Refreshes the rounded values for this Arc.
    ''' </summary>
    Public Overridable Sub Refresh(displayOptions As DisplayOptions) Implements IExpandableProperty.Refresh
        ' CenterPoint, U and V must be set first; after the parameterless constructor alone they
        ' are Nothing.
        _CenterPoint.Refresh(displayOptions)
        With displayOptions
            ' Distances use NumberOfDecimalPlaces: a DeltaZ of 0.0049 at 2 places rounds to 0.
            _DeltaZRounded = Math.Round(_DeltaZ, .NumberOfDecimalPlaces)
            _LengthRounded = Math.Round(_Length, .NumberOfDecimalPlaces)
            _MajorRadiusRounded = Math.Round(_MajorRadius, .NumberOfDecimalPlaces)
            _MinorRadiusRounded = Math.Round(_MinorRadius, .NumberOfDecimalPlaces)
            ' The parameters are passed through R2D and rounded to NumberOfDecimalPlacesForAngle,
            ' the same treatment ComArcData gives its angles; the stored parameters stay
            ' unchanged.
            _StartParameterRounded = Math.Round(R2D(_StartParameter), .NumberOfDecimalPlacesForAngle)
            _EndParameterRounded = Math.Round(R2D(_EndParameter), .NumberOfDecimalPlacesForAngle)
        End With
        _U.Refresh(displayOptions)
        _V.Refresh(displayOptions)
    End Sub


#Region " Properties: Collapsed Label "
    ''' <summary>
    ''' Loaded once from the resources for the whole type and returned by CollapsedValue.
    ''' </summary>
    Private Shared _CollapsedValue As String = My.Resources.Resources.ComplexArcLabel

    ''' <summary>
    ''' CollapsedValue is typically used to get the string used to collapse
    ''' an expandable wrapper for EspritGeometry.ComComplexArc.
    ''' See Wrapper.TypeConverters.ExpandableObjectConverter.
    ''' </summary>
    <Browsable(False)>     ' CollapsedValue not meant to be viewed or changed by user.
    Public ReadOnly Property CollapsedValue As String Implements IExpandableProperty.CollapsedValue
        Get
            Return _CollapsedValue
        End Get
    End Property
#End Region

#Region " Properties: IComComplexArc "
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

    ''' <summary>
    ''' Hidden from the grid but serialized; the grid shows DeltaZRounded instead.
    ''' </summary>
    Private _DeltaZ As Double
    <Browsable(False)>
    <DataMember()>
    Public Property DeltaZ As Double
        Get
            Return _DeltaZ
        End Get
        Set(Value As Double)
            _DeltaZ = Value
        End Set
    End Property
    <DisplayNameResource("DeltaZ")> _
    Public ReadOnly Property DeltaZRounded As Double
        Get
            Return _DeltaZRounded
        End Get
    End Property
    Private _DeltaZRounded As Double

    ''' <summary>
    ''' Private here, unlike in ComArcData, and serialized directly under the name Direction because
    ''' its property is read-only.
    ''' </summary>
    <DataMember(IsRequired:=False, Name:="Direction")>
    Private _Direction As Integer
    <DisplayNameResource("Direction")> _
    Public ReadOnly Property Direction As Integer
        Get
            Return _Direction
        End Get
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
    ''' Serialized directly as Length for the same reason; the rounded copy is not serialized.
    ''' </summary>
    <DataMember(IsRequired:=False, Name:="Length")>
    Private _Length As Double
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
    Private _LengthRounded As Double

    Private _MajorRadius As Double  ' internal storage of MajorRadius
    <Browsable(False)>
    <DataMember()>
    Public Property MajorRadius As Double
        Get
            Return _MajorRadius
        End Get
        Set(Value As Double)
            _MajorRadius = Value
        End Set
    End Property
    Private _MinorRadius As Double
    <Browsable(False)>
    <DataMember()>
    Public Property MinorRadius As Double
        Get
            Return _MinorRadius
        End Get
        Set(Value As Double)
            _MinorRadius = Value
        End Set
    End Property
    <DisplayNameResource("MajorRadius")> _
    Public ReadOnly Property MajorRadiusRounded As Double
        Get
            Return _MajorRadiusRounded
        End Get
    End Property
    Private _MajorRadiusRounded As Double
    <DisplayNameResource("MinorRadius")> _
    Public ReadOnly Property MinorRadiusRounded As Double
        Get
            Return _MinorRadiusRounded
        End Get
    End Property
    Private _MinorRadiusRounded As Double

    Private _StartParameter As Double
    <Browsable(False)> _
    <DataMember()> _
    Public Property StartParameter As Double
        Get
            Return _StartParameter
        End Get
        Set(Value As Double)
            _StartParameter = Value
        End Set
    End Property

    Private _EndParameter As Double
    <Browsable(False)> _
    <DataMember()> _
    Public Property EndParameter As Double
        Get
            Return _EndParameter
        End Get
        Set(Value As Double)
            _EndParameter = Value
        End Set
    End Property

    ''' <summary>
    ''' The grid shows these rounded R2D results, while Browsable(False) keeps the raw parameters
    ''' hidden.
    ''' </summary>
    <DisplayNameResource("StartParameter")> _
    Public ReadOnly Property StartParameterRounded As Double
        Get
            Return _StartParameterRounded
        End Get
    End Property
    Private _StartParameterRounded As Double

    <DisplayNameResource("EndParameter")> _
    Public ReadOnly Property EndParameterRounded As Double
        Get
            Return _EndParameterRounded
        End Get
    End Property
    Private _EndParameterRounded As Double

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
