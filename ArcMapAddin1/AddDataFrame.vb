' Loads every .lyr file from a fixed folder beside the host application's folder into a map named
' "数値地図画像変換", sorted by layer name. OnClick gets the folder from GetLayerPath. It then either
' reuses the focused map, when that map is empty and has no spatial reference, or adds a new map
' to the document and makes it the active view. Any failure along the way, including a missing
' folder, ends in one message box asking the user to install the data. LayerComparer supplies the
' sort order.
Imports ESRI.ArcGIS.ArcMapUI
Imports ESRI.ArcGIS.Framework
Imports ESRI.ArcGIS.Desktop.AddIns
Imports ESRI.ArcGIS.Carto
Imports ESRI.ArcGIS.Catalog
Imports ESRI.ArcGIS.esriSystem
Imports ESRI.ArcGIS.Geometry

Public Class AddDataFrame
    Inherits ESRI.ArcGIS.Desktop.AddIns.Button
    Public Sub New()
    End Sub

    Protected Overrides Sub OnClick()
        Dim pMxDoc As IMxDocument = My.ArcMap.Application.Document
        Dim pMap As IMap = pMxDoc.FocusMap
        Dim Path As String = ""
        Dim Files() As String

        Try
            Path = GetLayerPath()
            ' An empty path is turned into an exception so that it reaches the same install
            ' message as a missing folder.
            If Path <> "" Then
                Files = System.IO.Directory.GetFiles(Path, "*.lyr")
            Else
                Throw New Exception
            End If

            ' A focus map with no layers and no spatial reference is treated as an unused default
            ' frame, so it is renamed and filled instead of adding another one.
            If pMap.LayerCount = 0 And pMap.SpatialReference Is Nothing Then 'データフレームが存在しない場合
                pMap.Name = "数値地図画像変換"

                'レイヤーオブジェクト作成
                Dim pLayer As ILayer
                Dim pMapLayers As New List(Of ILayer)

                For i As Integer = 0 To Files.Length - 1
                    Dim pLayerFile As GxLayerClass = New GxLayerClass()
                    Dim pGxLayer As IGxFile = pLayerFile
                    pGxLayer.Path = Files(i)

                    pLayer = pLayerFile.Layer
                    pMapLayers.Add(pLayer)

                Next

                pMapLayers.Sort(New LayerComparer)  'レイヤーの名前でソート

                For i As Integer = 0 To pMapLayers.Count - 1
                    pMap.AddLayer(pMapLayers.Item(i))
                Next
                pMxDoc.UpdateContents()
            Else 'データフレームがある場合
                Dim pBasicDoc As IBasicDocument2 = pMxDoc
                Dim pMaps As IMaps = pBasicDoc.Maps

                'データフレームを追加する
                Dim newMap As IMap = New MapClass
                newMap.Name = "数値地図画像変換"
                pMaps.Add(newMap)
                pBasicDoc.UpdateContents()

                'レイヤーオブジェクト作成
                Dim pLayer As ILayer
                Dim pMapLayers As New List(Of ILayer)

                For i As Integer = 0 To Files.Length - 1
                    Dim pLayerFile As GxLayerClass = New GxLayerClass()
                    Dim pGxLayer As IGxFile = pLayerFile
                    pGxLayer.Path = Files(i)

                    pLayer = pLayerFile.Layer
                    pMapLayers.Add(pLayer)
                Next

                pMapLayers.Sort(New LayerComparer)  'レイヤーの名前でソート

                For i As Integer = 0 To pMapLayers.Count - 1
                    newMap.AddLayer(pMapLayers.Item(i))
                Next

                Dim pActiveView As IActiveView = newMap
                Dim pDoc As IMxDocument = pBasicDoc
                pDoc.ActiveView = pActiveView
                pBasicDoc.UpdateContents()
            End If

        Catch ex As Exception
            MsgBox("レイヤー ファイルが見つかりません。数値地図画像変換用データをインストールしてください。", vbInformation, "数値地図画像変換")

            Console.WriteLine("エラー:{0}", ex.Message)
            Return
        End Try

        ' This is reached only on success, because the Catch returns early; it clears the current
        ' tool.
        My.ArcMap.Application.CurrentTool = Nothing
    End Sub

    Protected Overrides Sub OnUpdate()
        Enabled = Not (My.ArcMap.Application Is Nothing)
    End Sub

    ''' <summary>
    ''' Takes the parent of the executable's startup folder, appends a fixed two-level subfolder and
    ''' lowercases the whole path; e.g. startup folder C:\A\bin gives c:\a\ followed by the
    ''' lowercased subfolder.
    ''' </summary>
    Public Function GetLayerPath() As String
        GetLayerPath = System.Windows.Forms.Application.StartupPath
        GetLayerPath = System.IO.Path.GetDirectoryName(GetLayerPath)
        GetLayerPath = GetLayerPath & "\Contoso Mapping\DMRasterConv"

        Return GetLayerPath.ToLower
    End Function

    ''' <summary>
    ''' Sets appPath to the folder part of the running assembly's CodeBase; any exception is only
    ''' written to the console.
    ''' </summary>
    Public Shared Function GetExecutingAssembly(ByRef appPath As Object) As System.Reflection.Assembly
        Dim assembly As System.Reflection.Assembly
        Try
            'すべてのライブラリが同じフォルダにある想定している場合 
            assembly = System.Reflection.Assembly.GetExecutingAssembly()
            appPath = System.IO.Path.GetDirectoryName(assembly.CodeBase)
        Catch e As NullReferenceException
            Console.WriteLine("エラー:{0}", e.Message)
        Catch ex As Exception
            Console.WriteLine("エラー:{0}", ex.Message)
        End Try
    End Function
End Class

#Region "レイヤーオブジェクトのソート用クラスを指定"
Public Class LayerComparer
    Implements IComparer(Of ILayer)
    Public Function Compare(ByVal x As ILayer, ByVal y As ILayer) As Integer _
                    Implements IComparer(Of ILayer).Compare
        ' The arguments are swapped, so names compare in reverse: for x "A" and y "B" the result
        ' is positive, and "B" sorts before "A".
        Return String.Compare(y.Name, x.Name)
    End Function
End Class
#End Region
