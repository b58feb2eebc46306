' Stand-in for ArcMap 10.3 (ArcObjects, ESRI.ArcGIS.ArcMapUI): the ArcMap application and its map
' document, in memory. A new document holds one empty data frame, which is its focus map.
Imports ESRI.ArcGIS.Carto
Imports ESRI.ArcGIS.Framework

Namespace ESRI.ArcGIS.ArcMapUI

    Public Interface IMxApplication
    End Interface

    Public Interface IMxDocument
        ReadOnly Property FocusMap As IMap
        Property ActiveView As IActiveView
        Sub UpdateContents()
    End Interface

    Public Interface IBasicDocument2
        ReadOnly Property Maps As IMaps
        Sub UpdateContents()
    End Interface

    Public Interface IDocumentEvents_Event
    End Interface

    Public Class MxApplicationClass
        Implements IApplication, IMxApplication

        ''' <summary>
        ''' Setting it opens another document, as File > New does.
        ''' </summary>
        Public Property Document As IMxDocument = New MxDocumentClass() Implements IApplication.Document
        Public Property CurrentTool As Object Implements IApplication.CurrentTool
    End Class

    Public Class MxDocumentClass
        Implements IMxDocument, IBasicDocument2

        Private ReadOnly m_maps As New MapsClass
        Private m_focusMap As IMap

        ''' <summary>
        ''' Raised by UpdateContents, so that the host redraws its table of contents.
        ''' </summary>
        Friend Event ContentsUpdated()

        Public Sub New()
            m_focusMap = New MapClass With {.Name = "Layers"}
            m_maps.Add(m_focusMap)
        End Sub

        Public ReadOnly Property FocusMap As IMap Implements IMxDocument.FocusMap
            Get
                Return m_focusMap
            End Get
        End Property

        ''' <summary>
        ''' In the data view the active view is the focus map, so a map set here becomes the focus map.
        ''' </summary>
        Public Property ActiveView As IActiveView Implements IMxDocument.ActiveView
            Get
                Return TryCast(m_focusMap, IActiveView)
            End Get
            Set(ByVal value As IActiveView)
                If TypeOf value Is IMap Then m_focusMap = DirectCast(value, IMap)
            End Set
        End Property

        Public ReadOnly Property Maps As IMaps Implements IBasicDocument2.Maps
            Get
                Return m_maps
            End Get
        End Property

        Public Sub UpdateContents() Implements IMxDocument.UpdateContents, IBasicDocument2.UpdateContents
            RaiseEvent ContentsUpdated()
        End Sub
    End Class

End Namespace
