Option Strict On
Option Explicit On

Imports ESRI.ArcGIS.esriSystem

Namespace My
Friend Module ThisAddIn

  Friend ReadOnly Property Name() As String
    Get
      Return  "数値地図画像変換ツール"
    End Get
  End Property

  Friend ReadOnly Property AddInID() As String
    Get
      Return "{5053c722-68b8-4b5c-be72-dd5c5585a9bc}"
    End Get
  End Property

  Friend ReadOnly Property Company() As String
    Get
      Return "Contoso Mapping Ltd."
    End Get
  End Property

  Friend ReadOnly Property Version() As String
    Get
      Return "10.3"
    End Get
  End Property

  Friend ReadOnly Property Description() As String
    Get
      Return "国土地理院発行の数値地図 地図画像データの幾何補正をします。"
    End Get
  End Property

  Friend ReadOnly Property Author() As String
    Get
      Return "Contoso Mapping Ltd."
    End Get
  End Property

  Friend ReadOnly Property [Date]() As String
    Get
      Return "2015/4/1"
    End Get
  End Property

  ''' <summary>
  ''' The unique id of each Component (button, tool, Or menu)
  ''' </summary> 
  Friend Class IDs
    Friend Shared ReadOnly Property OpenDialog() As String
      Get
        Return "ArcMapAddin1_OpenDialog"
      End Get
    End Property
    Friend Shared ReadOnly Property AddDataFrame() As String
      Get
        Return "ESRI_Japan_ArcMapAddin2_AddDataFrame"
      End Get
    End Property
    Friend Shared ReadOnly Property Help() As String
      Get
        Return "ESRIJapan_ArcMapAddin3_Help"
      End Get
    End Property
  End Class


#Region "Utility members - You will not need to modify this code"
  ''' <summary>
  ''' Wrapper for ESRI.ArcGIS.ESRISystem.createGuidFromString
  ''' </summary>
  ''' <param name="id">The string To convert/wrap</param>
  ''' <returns>UID from string</returns>
  ''' <remarks>Assumes string is in guid format {DC19AC24-666A-4E3C-9818-44F006CAD271}</remarks>
  Friend Function ToUID(ByVal id As String) As UID
    Dim pUID As UID = New UIDClass()
    pUID.Value = id
    Return pUID
  End Function


#End Region
End Module
End Namespace
