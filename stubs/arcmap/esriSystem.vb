' Stand-in for ArcMap 10.3 (ArcObjects, ESRI.ArcGIS.esriSystem and ESRI.ArcGIS.Geometry): a UID that
' holds its value, and the spatial reference as a bare type.
Namespace ESRI.ArcGIS.esriSystem

    Public Interface UID
        Property Value As Object
    End Interface

    Public Class UIDClass
        Implements UID

        Public Property Value As Object Implements UID.Value
    End Class

End Namespace

Namespace ESRI.ArcGIS.Geometry

    Public Interface ISpatialReference
    End Interface

End Namespace
