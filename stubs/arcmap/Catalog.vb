' Stand-in for ArcMap 10.3 (ArcObjects, ESRI.ArcGIS.Catalog): a layer (.lyr) file. The file is not
' read: its layer is a feature layer named after the file without its extension.
Imports ESRI.ArcGIS.Carto

Namespace ESRI.ArcGIS.Catalog

    Public Interface IGxFile
        Property Path As String
    End Interface

    Public Class GxLayerClass
        Implements IGxFile

        Private m_layer As ILayer

        Public Property Path As String Implements IGxFile.Path

        Public ReadOnly Property Layer As ILayer
            Get
                If m_layer Is Nothing Then
                    m_layer = New FeatureLayerClass With {.Name = System.IO.Path.GetFileNameWithoutExtension(Path)}
                End If
                Return m_layer
            End Get
        End Property
    End Class

End Namespace
