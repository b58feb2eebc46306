' Stand-in for ArcMap 10.3 (ArcObjects, ESRI.ArcGIS.Framework): the application that ArcMap hands
' its add-ins as their hook. It holds its document in memory.
Imports ESRI.ArcGIS.ArcMapUI

Namespace ESRI.ArcGIS.Framework

    Public Interface IApplication
        ReadOnly Property Document As IMxDocument
        Property CurrentTool As Object
    End Interface

    Public Interface IDockableWindowManager
    End Interface

End Namespace
