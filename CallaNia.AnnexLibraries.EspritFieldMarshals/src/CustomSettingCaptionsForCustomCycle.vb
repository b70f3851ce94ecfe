Imports System.Runtime.Serialization
Imports System.ComponentModel

''' <summary>
''' Holds fifty captions, forty for numeric settings and ten for text settings. An empty caption
''' is what marks a setting as having no caption.
''' </summary>
<DataContract([Namespace]:="http://www.vendor.example/xmlns")> _
Public Class CustomSettingCaptionsForCustomCycle
    Implements ICustomSettingCaptions

    ''' <summary>
    ''' Every caption starts as an empty string rather than Nothing, so a newly built instance
    ''' reads as "no caption" for all fifty settings. Deserialization does not run this
    ''' constructor, so a caption missing from stored data stays Nothing.
    ''' </summary>
    Public Sub New()
        ' The constructor assigns through the property setters rather than the m_ fields, so each
        ' empty string reaches its field by way of the same setter that callers use. None of these
        ' setters touch m_CaptionDictionary, so after construction the dictionary is still Nothing
        ' and is built on the first read of CaptionDictionary.
        CustomSetting1 = String.Empty
        CustomSetting2 = String.Empty
        CustomSetting3 = String.Empty
        CustomSetting4 = String.Empty
        CustomSetting5 = String.Empty
        CustomSetting6 = String.Empty
        CustomSetting7 = String.Empty
        CustomSetting8 = String.Empty
        CustomSetting9 = String.Empty
        CustomSetting10 = String.Empty
        CustomSetting11 = String.Empty
        CustomSetting12 = String.Empty
        CustomSetting13 = String.Empty
        CustomSetting14 = String.Empty
        CustomSetting15 = String.Empty
        CustomSetting16 = String.Empty
        CustomSetting17 = String.Empty
        CustomSetting18 = String.Empty
        CustomSetting19 = String.Empty
        CustomSetting20 = String.Empty
        CustomSetting21 = String.Empty
        ' The assignments follow the same numeric sequence as the Orders, from CustomSetting1 at
        ' Order 0 to CustomSetting40 at Order 39. Each one is independent of the others, so their
        ' order here does not affect the result.
        CustomSetting22 = String.Empty
        CustomSetting23 = String.Empty
        CustomSetting24 = String.Empty
        CustomSetting25 = String.Empty
        CustomSetting26 = String.Empty
        CustomSetting27 = String.Empty
        CustomSetting28 = String.Empty
        CustomSetting29 = String.Empty
        CustomSetting30 = String.Empty
        CustomSetting31 = String.Empty
        CustomSetting32 = String.Empty
        CustomSetting33 = String.Empty
        CustomSetting34 = String.Empty
        CustomSetting35 = String.Empty
        CustomSetting36 = String.Empty
        CustomSetting37 = String.Empty
        CustomSetting38 = String.Empty
        CustomSetting39 = String.Empty
        ' CustomSetting40 is the last numeric caption. The ten assignments after it cover the text
        ' captions, giving fifty defaults in all, which matches the fifty entries that
        ' CaptionDictionary adds.
        CustomSetting40 = String.Empty
        ' Text captions get the same empty default as numeric ones, so on a fresh instance "no
        ' caption" reads as "" for a text setting exactly as it does for a numeric setting.
        CustomSettingStr1 = String.Empty
        CustomSettingStr2 = String.Empty
        CustomSettingStr3 = String.Empty
        CustomSettingStr4 = String.Empty
        CustomSettingStr5 = String.Empty
        CustomSettingStr6 = String.Empty
        CustomSettingStr7 = String.Empty
        CustomSettingStr8 = String.Empty
        CustomSettingStr9 = String.Empty
        ' Once this line runs, every caption field holds a string and none is Nothing. The only
        ' field still Nothing is m_CaptionDictionary, which is filled on first read.
        CustomSettingStr10 = String.Empty
    End Sub

    ''' <summary>
    ''' Each member is stored under its property name, at the position set by Order. Renaming a
    ''' property or changing an Order changes the stored format, and the data contract
    ''' serializer expects elements in that order when reading.
    ''' </summary>
    Private m_CustomSetting1 As String
    ''' <summary>
    ''' Numeric settings use an Order one less than their number, so CustomSetting1 is 0 and
    ''' CustomSetting40 is 39.
    ''' </summary>
    <DataMember(Order:=0)> _
    <DisplayNameResource("CustomSetting1", False)> _
    Public Property CustomSetting1 As String Implements ICustomSettingCaptions.CustomSetting1
        Get
            ' Returns the stored value as it is, with no trimming and no fallback to the resource
            ' key. If stored data lacked this element, Nothing is passed straight through to the
            ' caller.
            Return m_CustomSetting1
        End Get
        Set(value As String)
            ' The setter accepts any string, including Nothing, without a check, and leaves
            ' m_CaptionDictionary alone. For example, if CaptionDictionary has already been read
            ' while this caption was "", then setting CustomSetting1 to "Speed" changes this
            ' property, but CaptionDictionary("CustomSetting1") still returns "".
            m_CustomSetting1 = value
        End Set
    End Property

    ''' <summary>
    ''' This is the backing field for the second numeric caption. Every numeric caption repeats this
    ''' shape of field, DataMember, resource key and property; only the number and the Order differ.
    ''' </summary>
    Private m_CustomSetting2 As String
    ''' <summary>
    ''' CustomSetting2 follows the one-less rule, 2 minus 1 giving Order 1. All fifty Orders in the
    ''' class are distinct, so the data contract serializer never needs its alphabetical tie-break
    ''' for members that share an Order.
    ''' </summary>
    <DataMember(Order:=1)> _
    <DisplayNameResource("CustomSetting2", False)> _
    Public Property CustomSetting2 As String Implements ICustomSettingCaptions.CustomSetting2
        Get
            ' Like every getter in the class, this reads only its own field. Reading a single
            ' caption therefore never builds or changes the dictionary.
            Return m_CustomSetting2
        End Get
        Set(value As String)
            ' When reading stored data, the data contract serializer assigns DataMember properties
            ' through their setters. Loaded values arrive here as well, and they do not reach the
            ' dictionary either.
            m_CustomSetting2 = value
        End Set
    End Property

    Private m_CustomSetting3 As String
    ''' <summary>
    ''' CustomSetting3 has Order 2, so in stored data its element comes third, after CustomSetting1
    ''' at Order 0 and CustomSetting2 at Order 1.
    ''' </summary>
    <DataMember(Order:=2)> _
    <DisplayNameResource("CustomSetting3", False)> _
    Public Property CustomSetting3 As String Implements ICustomSettingCaptions.CustomSetting3
        Get
            Return m_CustomSetting3
        End Get
        Set(value As String)
            m_CustomSetting3 = value
        End Set
    End Property

    Private m_CustomSetting4 As String
    <DataMember(Order:=3)> _
    <DisplayNameResource("CustomSetting4", False)> _
    Public Property CustomSetting4 As String Implements ICustomSettingCaptions.CustomSetting4
        Get
            Return m_CustomSetting4
        End Get
        Set(value As String)
            m_CustomSetting4 = value
        End Set
    End Property

    Private m_CustomSetting5 As String
    ''' <summary>
    ''' For numeric captions, the key given to DisplayNameResource is the property name itself, here
    ''' "CustomSetting5". The second argument is False on every property in the class.
    ''' </summary>
    <DataMember(Order:=4)> _
    <DisplayNameResource("CustomSetting5", False)> _
    Public Property CustomSetting5 As String Implements ICustomSettingCaptions.CustomSetting5
        Get
            Return m_CustomSetting5
        End Get
        Set(value As String)
            m_CustomSetting5 = value
        End Set
    End Property

    Private m_CustomSetting6 As String
    <DataMember(Order:=5)> _
    <DisplayNameResource("CustomSetting6", False)> _
    Public Property CustomSetting6 As String Implements ICustomSettingCaptions.CustomSetting6
        Get
            Return m_CustomSetting6
        End Get
        Set(value As String)
            m_CustomSetting6 = value
        End Set
    End Property

    Private m_CustomSetting7 As String
    <DataMember(Order:=6)> _
    <DisplayNameResource("CustomSetting7", False)> _
    Public Property CustomSetting7 As String Implements ICustomSettingCaptions.CustomSetting7
        Get
            Return m_CustomSetting7
        End Get
        Set(value As String)
            m_CustomSetting7 = value
        End Set
    End Property

    Private m_CustomSetting8 As String
    <DataMember(Order:=7)> _
    <DisplayNameResource("CustomSetting8", False)> _
    Public Property CustomSetting8 As String Implements ICustomSettingCaptions.CustomSetting8
        Get
            Return m_CustomSetting8
        End Get
        Set(value As String)
            m_CustomSetting8 = value
        End Set
    End Property

    Private m_CustomSetting9 As String
    <DataMember(Order:=8)> _
    <DisplayNameResource("CustomSetting9", False)> _
    Public Property CustomSetting9 As String Implements ICustomSettingCaptions.CustomSetting9
        Get
            Return m_CustomSetting9
        End Get
        Set(value As String)
            m_CustomSetting9 = value
        End Set
    End Property

    Private m_CustomSetting10 As String
    ''' <summary>
    ''' CustomSetting10 takes Order 9. Because each member has an explicit Order, it is written
    ''' right after CustomSetting9. It is not placed between CustomSetting1 and CustomSetting2,
    ''' where sorting by name alone would put "CustomSetting10".
    ''' </summary>
    <DataMember(Order:=9)> _
    <DisplayNameResource("CustomSetting10", False)> _
    Public Property CustomSetting10 As String Implements ICustomSettingCaptions.CustomSetting10
        Get
            Return m_CustomSetting10
        End Get
        Set(value As String)
            m_CustomSetting10 = value
        End Set
    End Property

    Private m_CustomSetting11 As String
    ''' <summary>
    ''' CustomSetting11 keeps the pattern with Order 10, the first two-digit Order, while its
    ''' property number stays one ahead of it.
    ''' </summary>
    <DataMember(Order:=10)> _
    <DisplayNameResource("CustomSetting11", False)> _
    Public Property CustomSetting11 As String Implements ICustomSettingCaptions.CustomSetting11
        Get
            Return m_CustomSetting11
        End Get
        Set(value As String)
            m_CustomSetting11 = value
        End Set
    End Property

    Private m_CustomSetting12 As String
    <DataMember(Order:=11)> _
    <DisplayNameResource("CustomSetting12", False)> _
    Public Property CustomSetting12 As String Implements ICustomSettingCaptions.CustomSetting12
        Get
            Return m_CustomSetting12
        End Get
        Set(value As String)
            m_CustomSetting12 = value
        End Set
    End Property

    Private m_CustomSetting13 As String
    <DataMember(Order:=12)> _
    <DisplayNameResource("CustomSetting13", False)> _
    Public Property CustomSetting13 As String Implements ICustomSettingCaptions.CustomSetting13
        Get
            Return m_CustomSetting13
        End Get
        Set(value As String)
            m_CustomSetting13 = value
        End Set
    End Property

    Private m_CustomSetting14 As String
    <DataMember(Order:=13)> _
    <DisplayNameResource("CustomSetting14", False)> _
    Public Property CustomSetting14 As String Implements ICustomSettingCaptions.CustomSetting14
        Get
            Return m_CustomSetting14
        End Get
        Set(value As String)
            m_CustomSetting14 = value
        End Set
    End Property

    Private m_CustomSetting15 As String
    <DataMember(Order:=14)> _
    <DisplayNameResource("CustomSetting15", False)> _
    Public Property CustomSetting15 As String Implements ICustomSettingCaptions.CustomSetting15
        Get
            Return m_CustomSetting15
        End Get
        Set(value As String)
            m_CustomSetting15 = value
        End Set
    End Property

    Private m_CustomSetting16 As String
    ''' <summary>
    ''' CustomSetting16 has Order 15. The backing field above and the property below carry the same
    ''' number, so a rename must update the field, the NameOf entry in CaptionDictionary and the
    ''' resource key together.
    ''' </summary>
    <DataMember(Order:=15)> _
    <DisplayNameResource("CustomSetting16", False)> _
    Public Property CustomSetting16 As String Implements ICustomSettingCaptions.CustomSetting16
        Get
            Return m_CustomSetting16
        End Get
        Set(value As String)
            m_CustomSetting16 = value
        End Set
    End Property

    Private m_CustomSetting17 As String
    <DataMember(Order:=16)> _
    <DisplayNameResource("CustomSetting17", False)> _
    Public Property CustomSetting17 As String Implements ICustomSettingCaptions.CustomSetting17
        Get
            Return m_CustomSetting17
        End Get
        Set(value As String)
            m_CustomSetting17 = value
        End Set
    End Property

    Private m_CustomSetting18 As String
    <DataMember(Order:=17)> _
    <DisplayNameResource("CustomSetting18", False)> _
    Public Property CustomSetting18 As String Implements ICustomSettingCaptions.CustomSetting18
        Get
            Return m_CustomSetting18
        End Get
        Set(value As String)
            m_CustomSetting18 = value
        End Set
    End Property

    Private m_CustomSetting19 As String
    <DataMember(Order:=18)> _
    <DisplayNameResource("CustomSetting19", False)> _
    Public Property CustomSetting19 As String Implements ICustomSettingCaptions.CustomSetting19
        Get
            Return m_CustomSetting19
        End Get
        Set(value As String)
            m_CustomSetting19 = value
        End Set
    End Property

    Private m_CustomSetting20 As String
    ''' <summary>
    ''' CustomSetting20 sits at Order 19, the midpoint of the numeric block of forty, which runs
    ''' from Order 0 to Order 39.
    ''' </summary>
    <DataMember(Order:=19)> _
    <DisplayNameResource("CustomSetting20", False)> _
    Public Property CustomSetting20 As String Implements ICustomSettingCaptions.CustomSetting20
        Get
            Return m_CustomSetting20
        End Get
        Set(value As String)
            m_CustomSetting20 = value
        End Set
    End Property

    Private m_CustomSetting21 As String
    <DataMember(Order:=20)> _
    <DisplayNameResource("CustomSetting21", False)> _
    Public Property CustomSetting21 As String Implements ICustomSettingCaptions.CustomSetting21
        Get
            Return m_CustomSetting21
        End Get
        Set(value As String)
            m_CustomSetting21 = value
        End Set
    End Property

    Private m_CustomSetting22 As String
    <DataMember(Order:=21)> _
    <DisplayNameResource("CustomSetting22", False)> _
    Public Property CustomSetting22 As String Implements ICustomSettingCaptions.CustomSetting22
        Get
            Return m_CustomSetting22
        End Get
        Set(value As String)
            m_CustomSetting22 = value
        End Set
    End Property

    Private m_CustomSetting23 As String
    <DataMember(Order:=22)> _
    <DisplayNameResource("CustomSetting23", False)> _
    Public Property CustomSetting23 As String Implements ICustomSettingCaptions.CustomSetting23
        Get
            Return m_CustomSetting23
        End Get
        Set(value As String)
            m_CustomSetting23 = value
        End Set
    End Property

    Private m_CustomSetting24 As String
    <DataMember(Order:=23)> _
    <DisplayNameResource("CustomSetting24", False)> _
    Public Property CustomSetting24 As String Implements ICustomSettingCaptions.CustomSetting24
        Get
            Return m_CustomSetting24
        End Get
        Set(value As String)
            m_CustomSetting24 = value
        End Set
    End Property

    Private m_CustomSetting25 As String
    ''' <summary>
    ''' CustomSetting25 takes Order 24, keeping the rule that Order equals the caption number minus
    ''' one.
    ''' </summary>
    <DataMember(Order:=24)> _
    <DisplayNameResource("CustomSetting25", False)> _
    Public Property CustomSetting25 As String Implements ICustomSettingCaptions.CustomSetting25
        Get
            Return m_CustomSetting25
        End Get
        Set(value As String)
            m_CustomSetting25 = value
        End Set
    End Property

    Private m_CustomSetting26 As String
    <DataMember(Order:=25)> _
    <DisplayNameResource("CustomSetting26", False)> _
    Public Property CustomSetting26 As String Implements ICustomSettingCaptions.CustomSetting26
        Get
            Return m_CustomSetting26
        End Get
        Set(value As String)
            m_CustomSetting26 = value
        End Set
    End Property

    Private m_CustomSetting27 As String
    <DataMember(Order:=26)> _
    <DisplayNameResource("CustomSetting27", False)> _
    Public Property CustomSetting27 As String Implements ICustomSettingCaptions.CustomSetting27
        Get
            Return m_CustomSetting27
        End Get
        Set(value As String)
            m_CustomSetting27 = value
        End Set
    End Property

    Private m_CustomSetting28 As String
    <DataMember(Order:=27)> _
    <DisplayNameResource("CustomSetting28", False)> _
    Public Property CustomSetting28 As String Implements ICustomSettingCaptions.CustomSetting28
        Get
            Return m_CustomSetting28
        End Get
        Set(value As String)
            m_CustomSetting28 = value
        End Set
    End Property

    Private m_CustomSetting29 As String
    <DataMember(Order:=28)> _
    <DisplayNameResource("CustomSetting29", False)> _
    Public Property CustomSetting29 As String Implements ICustomSettingCaptions.CustomSetting29
        Get
            Return m_CustomSetting29
        End Get
        Set(value As String)
            m_CustomSetting29 = value
        End Set
    End Property

    Private m_CustomSetting30 As String
    ''' <summary>
    ''' CustomSetting30 takes Order 29, so thirty numeric elements, Orders 0 to 29, are written up
    ''' to and including this one.
    ''' </summary>
    <DataMember(Order:=29)> _
    <DisplayNameResource("CustomSetting30", False)> _
    Public Property CustomSetting30 As String Implements ICustomSettingCaptions.CustomSetting30
        Get
            Return m_CustomSetting30
        End Get
        Set(value As String)
            m_CustomSetting30 = value
        End Set
    End Property

    Private m_CustomSetting31 As String
    <DataMember(Order:=30)> _
    <DisplayNameResource("CustomSetting31", False)> _
    Public Property CustomSetting31 As String Implements ICustomSettingCaptions.CustomSetting31
        Get
            Return m_CustomSetting31
        End Get
        Set(value As String)
            m_CustomSetting31 = value
        End Set
    End Property

    Private m_CustomSetting32 As String
    <DataMember(Order:=31)> _
    <DisplayNameResource("CustomSetting32", False)> _
    Public Property CustomSetting32 As String Implements ICustomSettingCaptions.CustomSetting32
        Get
            Return m_CustomSetting32
        End Get
        Set(value As String)
            m_CustomSetting32 = value
        End Set
    End Property

    Private m_CustomSetting33 As String
    <DataMember(Order:=32)> _
    <DisplayNameResource("CustomSetting33", False)> _
    Public Property CustomSetting33 As String Implements ICustomSettingCaptions.CustomSetting33
        Get
            Return m_CustomSetting33
        End Get
        Set(value As String)
            m_CustomSetting33 = value
        End Set
    End Property

    Private m_CustomSetting34 As String
    <DataMember(Order:=33)> _
    <DisplayNameResource("CustomSetting34", False)> _
    Public Property CustomSetting34 As String Implements ICustomSettingCaptions.CustomSetting34
        Get
            Return m_CustomSetting34
        End Get
        Set(value As String)
            m_CustomSetting34 = value
        End Set
    End Property

    Private m_CustomSetting35 As String
    ''' <summary>
    ''' CustomSetting35 has Order 34. Five numeric slots remain after it, Orders 35 to 39.
    ''' </summary>
    <DataMember(Order:=34)> _
    <DisplayNameResource("CustomSetting35", False)> _
    Public Property CustomSetting35 As String Implements ICustomSettingCaptions.CustomSetting35
        Get
            Return m_CustomSetting35
        End Get
        Set(value As String)
            m_CustomSetting35 = value
        End Set
    End Property

    Private m_CustomSetting36 As String
    <DataMember(Order:=35)> _
    <DisplayNameResource("CustomSetting36", False)> _
    Public Property CustomSetting36 As String Implements ICustomSettingCaptions.CustomSetting36
        Get
            Return m_CustomSetting36
        End Get
        Set(value As String)
            m_CustomSetting36 = value
        End Set
    End Property

    Private m_CustomSetting37 As String
    <DataMember(Order:=36)> _
    <DisplayNameResource("CustomSetting37", False)> _
    Public Property CustomSetting37 As String Implements ICustomSettingCaptions.CustomSetting37
        Get
            Return m_CustomSetting37
        End Get
        Set(value As String)
            m_CustomSetting37 = value
        End Set
    End Property

    Private m_CustomSetting38 As String
    <DataMember(Order:=37)> _
    <DisplayNameResource("CustomSetting38", False)> _
    Public Property CustomSetting38 As String Implements ICustomSettingCaptions.CustomSetting38
        Get
            Return m_CustomSetting38
        End Get
        Set(value As String)
            m_CustomSetting38 = value
        End Set
    End Property

    Private m_CustomSetting39 As String
    ''' <summary>
    ''' CustomSetting39 has Order 38, the second-to-last numeric slot.
    ''' </summary>
    <DataMember(Order:=38)> _
    <DisplayNameResource("CustomSetting39", False)> _
    Public Property CustomSetting39 As String Implements ICustomSettingCaptions.CustomSetting39
        Get
            Return m_CustomSetting39
        End Get
        Set(value As String)
            m_CustomSetting39 = value
        End Set
    End Property

    ''' <summary>
    ''' This is the backing field for the fortieth and last numeric caption.
    ''' </summary>
    Private m_CustomSetting40 As String
    ''' <summary>
    ''' Order 39 is the last numeric slot, and the text captions continue from 40.
    ''' </summary>
    <DataMember(Order:=39)> _
    <DisplayNameResource("CustomSetting40", False)> _
    Public Property CustomSetting40 As String Implements ICustomSettingCaptions.CustomSetting40
        Get
            ' Returns the stored caption unchanged, which is Nothing if a loaded document had no
            ' element for this member.
            Return m_CustomSetting40
        End Get
        Set(value As String)
            m_CustomSetting40 = value
        End Set
    End Property

    ''' <summary>
    ''' Text captions take Orders 40 to 49, so CustomSettingStr1 is 40 and CustomSettingStr10 is
    ''' 49, after all numeric ones. Their display resource keys are CustomString1 to
    ''' CustomString10, not the property names.
    ''' </summary>
    Private m_CustomSettingStr1 As String
    ''' <summary>
    ''' Order 40 follows directly on CustomSetting40's Order 39, leaving no gap between the numeric
    ''' and text blocks. Text caption n therefore sits at Order 39 + n; for example,
    ''' CustomSettingStr7 is 39 + 7 = 46.
    ''' </summary>
    <DataMember(Order:=40)> _
    <DisplayNameResource("CustomString1", False)> _
    Public Property CustomSettingStr1 As String Implements ICustomSettingCaptions.CustomSettingStr1
        Get
            ' Text caption getters behave like the numeric ones and return the field as stored,
            ' including Nothing.
            Return m_CustomSettingStr1
        End Get
        Set(value As String)
            ' The value is stored without validation, and the dictionary keeps whatever it held
            ' when first built.
            m_CustomSettingStr1 = value
        End Set
    End Property

    Private m_CustomSettingStr2 As String
    ''' <summary>
    ''' CustomSettingStr2 has Order 41, which is 39 + 2.
    ''' </summary>
    <DataMember(Order:=41)> _
    <DisplayNameResource("CustomString2", False)> _
    Public Property CustomSettingStr2 As String Implements ICustomSettingCaptions.CustomSettingStr2
        Get
            Return m_CustomSettingStr2
        End Get
        Set(value As String)
            m_CustomSettingStr2 = value
        End Set
    End Property

    Private m_CustomSettingStr3 As String
    ''' <summary>
    ''' The display key here is "CustomString3", while CaptionDictionary uses "CustomSettingStr3"
    ''' for the same caption. Code that reads both must not treat the two keys as interchangeable.
    ''' </summary>
    <DataMember(Order:=42)> _
    <DisplayNameResource("CustomString3", False)> _
    Public Property CustomSettingStr3 As String Implements ICustomSettingCaptions.CustomSettingStr3
        Get
            Return m_CustomSettingStr3
        End Get
        Set(value As String)
            m_CustomSettingStr3 = value
        End Set
    End Property

    Private m_CustomSettingStr4 As String
    <DataMember(Order:=43)> _
    <DisplayNameResource("CustomString4", False)> _
    Public Property CustomSettingStr4 As String Implements ICustomSettingCaptions.CustomSettingStr4
        Get
            Return m_CustomSettingStr4
        End Get
        Set(value As String)
            m_CustomSettingStr4 = value
        End Set
    End Property

    Private m_CustomSettingStr5 As String
    <DataMember(Order:=44)> _
    <DisplayNameResource("CustomString5", False)> _
    Public Property CustomSettingStr5 As String Implements ICustomSettingCaptions.CustomSettingStr5
        Get
            Return m_CustomSettingStr5
        End Get
        Set(value As String)
            m_CustomSettingStr5 = value
        End Set
    End Property

    Private m_CustomSettingStr6 As String
    <DataMember(Order:=45)> _
    <DisplayNameResource("CustomString6", False)> _
    Public Property CustomSettingStr6 As String Implements ICustomSettingCaptions.CustomSettingStr6
        Get
            Return m_CustomSettingStr6
        End Get
        Set(value As String)
            m_CustomSettingStr6 = value
        End Set
    End Property

    Private m_CustomSettingStr7 As String
    ''' <summary>
    ''' CustomSettingStr7 takes Order 46, matching the 39 + n rule.
    ''' </summary>
    <DataMember(Order:=46)> _
    <DisplayNameResource("CustomString7", False)> _
    Public Property CustomSettingStr7 As String Implements ICustomSettingCaptions.CustomSettingStr7
        Get
            Return m_CustomSettingStr7
        End Get
        Set(value As String)
            m_CustomSettingStr7 = value
        End Set
    End Property

    Private m_CustomSettingStr8 As String
    <DataMember(Order:=47)> _
    <DisplayNameResource("CustomString8", False)> _
    Public Property CustomSettingStr8 As String Implements ICustomSettingCaptions.CustomSettingStr8
        Get
            Return m_CustomSettingStr8
        End Get
        Set(value As String)
            m_CustomSettingStr8 = value
        End Set
    End Property

    Private m_CustomSettingStr9 As String
    <DataMember(Order:=48)> _
    <DisplayNameResource("CustomString9", False)> _
    Public Property CustomSettingStr9 As String Implements ICustomSettingCaptions.CustomSettingStr9
        Get
            Return m_CustomSettingStr9
        End Get
        Set(value As String)
            m_CustomSettingStr9 = value
        End Set
    End Property

    ''' <summary>
    ''' This is the backing field for the tenth and last text caption.
    ''' </summary>
    Private m_CustomSettingStr10 As String
    ''' <summary>
    ''' Order 49 is the last slot in use, so a member added with Order 50 or higher is placed
    ''' after every existing element.
    ''' </summary>
    <DataMember(Order:=49)> _
    <DisplayNameResource("CustomString10", False)> _
    Public Property CustomSettingStr10 As String Implements ICustomSettingCaptions.CustomSettingStr10
        Get
            ' Returns the last text caption exactly as stored.
            Return m_CustomSettingStr10
        End Get
        Set(value As String)
            ' Setting this caption after the dictionary exists does not update the dictionary's
            ' "CustomSettingStr10" entry.
            m_CustomSettingStr10 = value
        End Set
    End Property

    ''' <summary>
    ''' This is not a data member, so it is never written out. After deserialization it is
    ''' Nothing and gets built on first read from the loaded captions.
    ''' </summary>
    Private m_CaptionDictionary As Dictionary(Of String, String)
    ''' <summary>
    ''' Browsable(False) hides the property from designers and property grids that honor
    ''' BrowsableAttribute. The property also carries no DataMember attribute, and a DataContract
    ''' type serializes only members marked DataMember, so the dictionary is neither shown as a
    ''' setting nor written out.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property CaptionDictionary As Dictionary(Of String, String) Implements ICustomSettingCaptions.CaptionDictionary
        Get
            ' The dictionary is built once, on the first read, and then returned unchanged.
            ' Captions assigned after that read are not reflected in it, because it keeps the
            ' values they had at that moment.
            If m_CaptionDictionary Is Nothing Then
                ' Keys come from NameOf, so they always match the property names, such as
                ' "CustomSetting7" or "CustomSettingStr3", and not the display resource keys
                ' such as "CustomString3".
                m_CaptionDictionary = New Dictionary(Of String, String)
                ' Add throws on a duplicate key, so every setting added here needs its own
                ' property name. A caption that is Nothing at build time, as after reading
                ' data that lacks it, is stored as Nothing.
                m_CaptionDictionary.Add(NameOf(CustomSetting1), CustomSetting1)
                ' The Add calls follow the property Orders from 0 to 49, but lookups by key do not
                ' depend on that sequence. For example, after New, setting CustomSetting2 to
                ' "Speed" before the first read gives an entry of "Speed" under "CustomSetting2";
                ' setting it after the first read leaves that entry as "".
                m_CaptionDictionary.Add(NameOf(CustomSetting2), CustomSetting2)
                m_CaptionDictionary.Add(NameOf(CustomSetting3), CustomSetting3)
                m_CaptionDictionary.Add(NameOf(CustomSetting4), CustomSetting4)
                m_CaptionDictionary.Add(NameOf(CustomSetting5), CustomSetting5)
                m_CaptionDictionary.Add(NameOf(CustomSetting6), CustomSetting6)
                m_CaptionDictionary.Add(NameOf(CustomSetting7), CustomSetting7)
                m_CaptionDictionary.Add(NameOf(CustomSetting8), CustomSetting8)
                m_CaptionDictionary.Add(NameOf(CustomSetting9), CustomSetting9)
                ' CustomSetting10 is added under the key "CustomSetting10". Keys are matched
                ' exactly with the default string comparer, so "customsetting10" would not find
                ' it.
                m_CaptionDictionary.Add(NameOf(CustomSetting10), CustomSetting10)
                m_CaptionDictionary.Add(NameOf(CustomSetting11), CustomSetting11)
                m_CaptionDictionary.Add(NameOf(CustomSetting12), CustomSetting12)
                m_CaptionDictionary.Add(NameOf(CustomSetting13), CustomSetting13)
                m_CaptionDictionary.Add(NameOf(CustomSetting14), CustomSetting14)
                m_CaptionDictionary.Add(NameOf(CustomSetting15), CustomSetting15)
                m_CaptionDictionary.Add(NameOf(CustomSetting16), CustomSetting16)
                m_CaptionDictionary.Add(NameOf(CustomSetting17), CustomSetting17)
                m_CaptionDictionary.Add(NameOf(CustomSetting18), CustomSetting18)
                m_CaptionDictionary.Add(NameOf(CustomSetting19), CustomSetting19)
                m_CaptionDictionary.Add(NameOf(CustomSetting20), CustomSetting20)
                ' This is the twenty-first entry, keyed "CustomSetting21".
                m_CaptionDictionary.Add(NameOf(CustomSetting21), CustomSetting21)
                m_CaptionDictionary.Add(NameOf(CustomSetting22), CustomSetting22)
                m_CaptionDictionary.Add(NameOf(CustomSetting23), CustomSetting23)
                m_CaptionDictionary.Add(NameOf(CustomSetting24), CustomSetting24)
                m_CaptionDictionary.Add(NameOf(CustomSetting25), CustomSetting25)
                m_CaptionDictionary.Add(NameOf(CustomSetting26), CustomSetting26)
                m_CaptionDictionary.Add(NameOf(CustomSetting27), CustomSetting27)
                m_CaptionDictionary.Add(NameOf(CustomSetting28), CustomSetting28)
                m_CaptionDictionary.Add(NameOf(CustomSetting29), CustomSetting29)
                ' CustomSetting30's current value is copied into the dictionary at build time. The
                ' entry keeps that string even if the property is later given a new one.
                m_CaptionDictionary.Add(NameOf(CustomSetting30), CustomSetting30)
                m_CaptionDictionary.Add(NameOf(CustomSetting31), CustomSetting31)
                m_CaptionDictionary.Add(NameOf(CustomSetting32), CustomSetting32)
                m_CaptionDictionary.Add(NameOf(CustomSetting33), CustomSetting33)
                m_CaptionDictionary.Add(NameOf(CustomSetting34), CustomSetting34)
                m_CaptionDictionary.Add(NameOf(CustomSetting35), CustomSetting35)
                m_CaptionDictionary.Add(NameOf(CustomSetting36), CustomSetting36)
                m_CaptionDictionary.Add(NameOf(CustomSetting37), CustomSetting37)
                m_CaptionDictionary.Add(NameOf(CustomSetting38), CustomSetting38)
                m_CaptionDictionary.Add(NameOf(CustomSetting39), CustomSetting39)
                ' This fortieth Add completes the numeric entries, keyed "CustomSetting1" through
                ' "CustomSetting40".
                m_CaptionDictionary.Add(NameOf(CustomSetting40), CustomSetting40)
                ' NameOf gives "CustomSettingStr1" as the key. A lookup with the display key
                ' "CustomString1" throws KeyNotFoundException through the indexer and returns
                ' False through TryGetValue.
                m_CaptionDictionary.Add(NameOf(CustomSettingStr1), CustomSettingStr1)
                m_CaptionDictionary.Add(NameOf(CustomSettingStr2), CustomSettingStr2)
                m_CaptionDictionary.Add(NameOf(CustomSettingStr3), CustomSettingStr3)
                m_CaptionDictionary.Add(NameOf(CustomSettingStr4), CustomSettingStr4)
                m_CaptionDictionary.Add(NameOf(CustomSettingStr5), CustomSettingStr5)
                m_CaptionDictionary.Add(NameOf(CustomSettingStr6), CustomSettingStr6)
                m_CaptionDictionary.Add(NameOf(CustomSettingStr7), CustomSettingStr7)
                m_CaptionDictionary.Add(NameOf(CustomSettingStr8), CustomSettingStr8)
                ' This is the ninth text entry. Only CustomSettingStr10 is left to add.
                m_CaptionDictionary.Add(NameOf(CustomSettingStr9), CustomSettingStr9)
                ' The finished dictionary holds 50 entries, 40 numeric and 10 text captions.
                m_CaptionDictionary.Add(NameOf(CustomSettingStr10), CustomSettingStr10)
            End If

            ' The same instance is handed out on every call, so a change a caller makes to it
            ' is seen by all later readers.
            Return m_CaptionDictionary
        End Get
    End Property
End Class
