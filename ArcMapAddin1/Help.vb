' Opens manual.pdf from the folder holding this add-in's assembly with the system's default
' handler for that file type, and silently ignores any failure such as a missing file. The button
' is enabled only while the ArcMap application is available.
Imports ESRI.ArcGIS.Framework
Imports ESRI.ArcGIS.ArcMapUI
Imports ESRI.ArcGIS.Carto
Imports ESRI.ArcGIS.Geometry
Imports ESRI.ArcGIS.esriSystem
Public Class Help
  Inherits ESRI.ArcGIS.Desktop.AddIns.Button

  Protected Overrides Sub OnClick()
    Try
            'マニュアルパス取得
            Dim helppath As String
            helppath = System.IO.Path.GetDirectoryName(
                        System.Reflection.Assembly.GetExecutingAssembly().Location)
      helppath = System.IO.Path.Combine(helppath, "manual.pdf")
      'ヘルプPDFファイルを開く
      System.Diagnostics.Process.Start(helppath)
    Catch ex As System.Exception

    End Try
  End Sub

  Protected Overrides Sub OnUpdate()
    Enabled = Not (My.ArcMap.Application Is Nothing)
  End Sub
End Class
