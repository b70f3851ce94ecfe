Imports System.IO
Imports System.Reflection
Imports System.Xml

Namespace ThreadMapping

    ''' <summary>
    ''' The thread of each hole diameter, read from the data file ThreadMapping.xml beside this
    ''' assembly, and set as custom properties on the hole features of that diameter.
    ''' </summary>
    ''' <remarks>
    ''' The file: &lt;ThreadMapping&gt; with one &lt;Thread Diameter="6.8" Name="M8x1.25" Size="8"
    ''' Pitch="1.25"/&gt; per hole diameter (in the unit of the documents it is used on).
    ''' </remarks>
    Public Class ThreadMapping

        ''' <summary>
        ''' The name of the data file beside this assembly.
        ''' </summary>
        Public Const FileName As String = "ThreadMapping.xml"

        ''' <summary>
        ''' Hole diameters that differ by less than this are the same.
        ''' </summary>
        Private Const Tolerance As Double = 0.0001

        Private _Threads As New List(Of Thread)

        ''' <summary>
        ''' One line of the mapping: a hole diameter and its thread.
        ''' </summary>
        Public Class Thread
            Public Diameter As Double
            Public Name As String
            Public Size As Double
            Public Pitch As Double
        End Class

        ''' <summary>
        ''' The threads read by ReadXML.
        ''' </summary>
        Public ReadOnly Property Threads() As List(Of Thread)
            Get
                Return _Threads
            End Get
        End Property

        ''' <summary>
        ''' Reads the mapping from ThreadMapping.xml beside this assembly.
        ''' </summary>
        Public Sub ReadXML()
            ' CodeBase is where the assembly was installed, also when it runs from a shadow copy.
            Dim FilePath As String = Path.Combine(Path.GetDirectoryName(New Uri(Assembly.GetExecutingAssembly.CodeBase).LocalPath), FileName)
            Dim Document As New XmlDocument

            Document.Load(FilePath)
            _Threads.Clear()
            For Each Node As XmlNode In Document.SelectNodes("/ThreadMapping/Thread")
                Dim Item As New Thread
                Item.Diameter = Double.Parse(Node.Attributes("Diameter").Value, Globalization.CultureInfo.InvariantCulture)
                Item.Name = Node.Attributes("Name").Value
                Item.Size = Double.Parse(Node.Attributes("Size").Value, Globalization.CultureInfo.InvariantCulture)
                Item.Pitch = Double.Parse(Node.Attributes("Pitch").Value, Globalization.CultureInfo.InvariantCulture)
                _Threads.Add(Item)
            Next
        End Sub

        ''' <summary>
        ''' Sets the custom properties ThreadName, ThreadSize and ThreadPitch on each hole feature
        ''' (FeaturePtops item FirstIndex to LastIndex; LastIndex 0: to the last) whose diameter the
        ''' mapping holds.
        ''' </summary>
        Public Sub AddCustomProperties(ByVal Document As Esprit.Document, ByVal FirstIndex As Integer, ByVal LastIndex As Integer)
            Dim PTop As Esprit.FeaturePtop

            If LastIndex < 1 Then LastIndex = Document.FeaturePtops.Count
            For Index As Integer = FirstIndex To LastIndex
                PTop = Document.FeaturePtops.Item(Index)
                For Each Item As Thread In _Threads
                    If Math.Abs(Item.Diameter - PTop.Diameter) >= Tolerance Then Continue For
                    With PTop.CustomProperties
                        .Add("ThreadName", "Thread", EspritConstants.espPropertyType.espStringProperty, Item.Name)
                        .Add("ThreadSize", "Thread size", EspritConstants.espPropertyType.espDoubleProperty, Item.Size)
                        .Add("ThreadPitch", "Thread pitch", EspritConstants.espPropertyType.espDoubleProperty, Item.Pitch)
                    End With
                    Exit For
                Next
            Next
        End Sub

    End Class

End Namespace
