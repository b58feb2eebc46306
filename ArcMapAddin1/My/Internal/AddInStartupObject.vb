' Keeps the objects the host passes in at startup so that other code can find them by type. The
' first Initialize call makes its instance the shared host and starts the hook list, and later
' calls only add new hooks to that list. Shutdown clears the shared state, so a later Initialize
' starts over.
Imports ESRI.ArcGIS.Framework
Imports ESRI.ArcGIS.Desktop.AddIns
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Diagnostics

Namespace My.Internal

  <StartupObjectAttribute()> _
  <DebuggerNonUserCodeAttribute()> _
  Public Class AddInStartupObject
    Inherits ESRI.ArcGIS.Desktop.AddIns.AddInEntryPoint

    Public Sub New()
    End Sub

    Private m_addinHooks As List(Of Object)
    Private Shared _sAddInHostManager As AddInStartupObject

    <EditorBrowsable(EditorBrowsableState.Advanced)> _
    Protected Overrides Function Initialize(ByVal hook As Object) As Boolean
      ' Returns True only for the first instance; a second call returns False and adds its hook to
      ' the first instance's list unless the hook is already there.
      Dim initialized As Boolean = (_sAddInHostManager Is Nothing)
      If initialized Then
        ' Set the static reference to this instance
        _sAddInHostManager = Me
        m_addinHooks = New List(Of Object)
        ' Add the initial object being hooked to the list
        m_addinHooks.Add(hook)
      Else
        If Not _sAddInHostManager.m_addinHooks.Contains(hook) Then
          ' Add the hook to the list of objects
          _sAddInHostManager.m_addinHooks.Add(hook)
        End If
      End If
      Return initialized
    End Function

    <EditorBrowsable(EditorBrowsableState.Advanced)> _
    Protected Overrides Sub Shutdown()
      _sAddInHostManager = Nothing
      m_addinHooks = Nothing
    End Sub 

    ''' <summary>
    ''' Gets a reference to the internally constructed BaseApplicationAddInHostManager instance
    ''' </summary>
    <EditorBrowsable(EditorBrowsableState.Advanced)> _
    Friend Shared Function GetHook(Of T As Class)() As T
      If _sAddInHostManager IsNot Nothing Then
        ' Hooks are checked in the order they were added, so the earliest one of type T wins;
        ' Nothing is returned before Initialize or after Shutdown.
        For Each hook As Object In _sAddInHostManager.m_addinHooks
          If TypeOf hook Is T Then
            Return DirectCast(hook, T)
          End If
        Next
      End If
      Return Nothing
    End Function

    Public Shared Function [GetThis]() As AddInStartupObject
      Return _sAddInHostManager
    End Function

  End Class 

End Namespace
