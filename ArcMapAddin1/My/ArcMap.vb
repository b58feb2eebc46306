' Gives the rest of the add-in typed access to the host application, its current document, its
' dockable window manager and the document's events. All of these are derived from one application
' reference, which comes from the hooks held by the startup object.
Imports ESRI.ArcGIS.Framework
Imports ESRI.ArcGIS.Desktop.AddIns
Imports ESRI.ArcGIS.ArcMapUI

#Region "This module is needed To use ArcMap and ArcCatalog"
Namespace My
Module ArcMap

  Private s_app As IApplication
  Private s_docEvent As IDocumentEvents_Event

  Public ReadOnly Property Application() As IApplication
    Get
      ' Cached after the first successful lookup; while no hook is registered it stays Nothing,
      ' and the lookup is tried again on the next read.
      If s_app Is Nothing Then
        s_app = TryCast(Internal.AddInStartupObject.GetHook(Of IMxApplication)(), IApplication)
      End If
      Return s_app
    End Get
  End Property

  Public ReadOnly Property Document() As IMxDocument
    Get
      If Application Is Nothing Then
        Return Nothing
      Else
        Return TryCast(Application.Document, IMxDocument)
      End If
    End Get
  End Property

  Public ReadOnly Property ThisApplication() As IMxApplication
    Get
      Return TryCast(Application, IMxApplication)
    End Get
  End Property

  Public ReadOnly Property DockableWindowManager() As IDockableWindowManager
    Get
      Return TryCast(Application, IDockableWindowManager)
    End Get
  End Property

  Public ReadOnly Property Events() As IDocumentEvents_Event
    Get
      s_docEvent = TryCast(Document, IDocumentEvents_Event)
      Return s_docEvent
    End Get
  End Property

End Module
End Namespace
#End Region
