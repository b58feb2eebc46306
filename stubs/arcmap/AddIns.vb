' Stand-in for ArcMap 10.3 (ESRI.ArcGIS.Desktop.AddIns): the base classes of an add-in. The Friend
' members are the host's side: AddInHost and its window call them.
Namespace ESRI.ArcGIS.Desktop.AddIns

    ''' <summary>
    ''' Marks the class that the host creates when it loads the add-in and hands its hook to.
    ''' </summary>
    <AttributeUsage(AttributeTargets.Class)>
    Public NotInheritable Class StartupObjectAttribute
        Inherits Attribute
    End Class

    Public MustInherit Class AddInEntryPoint
        Protected Overridable Function Initialize(ByVal hook As Object) As Boolean
            Return True
        End Function

        Protected Overridable Sub Shutdown()
        End Sub

        Friend Function Hook(ByVal application As Object) As Boolean
            Return Initialize(application)
        End Function

        Friend Sub Unhook()
            Shutdown()
        End Sub
    End Class

    Public MustInherit Class Button
        Protected Property Enabled As Boolean = True

        Protected Overridable Sub OnClick()
        End Sub

        Protected Overridable Sub OnUpdate()
        End Sub

        Friend Sub Click()
            OnClick()
        End Sub

        ''' <summary>
        ''' Asks OnUpdate, as ArcMap does while it runs, and returns whether the button is enabled.
        ''' </summary>
        Friend Function Update() As Boolean
            OnUpdate()
            Return Enabled
        End Function
    End Class

End Namespace
