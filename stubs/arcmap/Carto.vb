' Stand-in for ArcMap 10.3 (ArcObjects, ESRI.ArcGIS.Carto): data frames (maps) and their layers, in
' memory. Nothing is drawn and no feature data is read.
Imports ESRI.ArcGIS.Geometry

Namespace ESRI.ArcGIS.Carto

    Public Interface ILayer
        Property Name As String
    End Interface

    Public Interface IFeatureLayerDefinition
        Property DefinitionExpression As String
    End Interface

    Public Interface IActiveView
    End Interface

    Public Interface IMap
        Property Name As String
        ReadOnly Property LayerCount As Integer
        ReadOnly Property Layer(ByVal index As Integer) As ILayer
        Sub AddLayer(ByVal layer As ILayer)
        Property SpatialReference As ISpatialReference
    End Interface

    Public Interface IMaps
        Sub Add(ByVal map As IMap)
    End Interface

    Public Class FeatureLayerClass
        Implements ILayer, IFeatureLayerDefinition

        Public Property Name As String Implements ILayer.Name
        Public Property DefinitionExpression As String = "" Implements IFeatureLayerDefinition.DefinitionExpression
    End Class

    ''' <summary>
    ''' A data frame. AddLayer appends, and SpatialReference is Nothing until it is set.
    ''' </summary>
    Public Class MapClass
        Implements IMap, IActiveView

        Private ReadOnly m_layers As New List(Of ILayer)

        Public Property Name As String Implements IMap.Name
        Public Property SpatialReference As ISpatialReference Implements IMap.SpatialReference

        Public ReadOnly Property LayerCount As Integer Implements IMap.LayerCount
            Get
                Return m_layers.Count
            End Get
        End Property

        Public ReadOnly Property Layer(ByVal index As Integer) As ILayer Implements IMap.Layer
            Get
                Return m_layers(index)
            End Get
        End Property

        ''' <summary>
        ''' Unlike ArcMap, which puts a newly added layer at the top of the data frame (index 0),
        ''' this stub puts it last, so Layer(0) here is the first layer added.
        ''' </summary>
        Public Sub AddLayer(ByVal newLayer As ILayer) Implements IMap.AddLayer
            m_layers.Add(newLayer)
        End Sub
    End Class

    Public Class MapsClass
        Implements IMaps

        Friend ReadOnly Items As New List(Of IMap)

        Public Sub Add(ByVal map As IMap) Implements IMaps.Add
            Items.Add(map)
        End Sub
    End Class

End Namespace
