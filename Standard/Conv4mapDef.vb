' Finds the first layer whose name equals the given text in the focus map of the document reached
' through CheckFolder's shared dialog instance.
Imports System
Imports ESRI.ArcGIS.ArcMapUI
Imports ESRI.ArcGIS.Carto
Imports ESRI.ArcGIS.Geodatabase
Imports ESRI.ArcGIS.Geometry


Public Class Conv4mapDef
    Public Function FindLayer(ByVal lyName As String) As ILayer
        ' CheckFolder.DialogInstance must already be set.
        Dim pMxDocument As IMxDocument = CheckFolder.DialogInstance.m_application.Document
        Dim pMap As IMap = pMxDocument.FocusMap
        Dim lastIndex As Integer = pMap.LayerCount - 1
        Dim layer As ILayer = Nothing
        Dim kettei As Boolean = False
        For i As Integer = 0 To lastIndex Step 1
            layer = pMap.Layer(i)
            If layer.Name = lyName Then
                kettei = True
                Exit For
            End If
        Next
        ' The flag is needed because layer still holds the last checked layer when nothing
        ' matched.
        If kettei = True Then
            Return layer
        Else
            Return Nothing
        End If
    End Function

End Class
