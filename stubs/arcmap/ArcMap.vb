' Stand-in for ArcMap 10.3: the host program, and the add-in's start. It loads an add-in from its
' folder as ArcMap does, hands the startup object the application as its hook, puts the manifest's
' buttons on a toolbar and shows the document's table of contents. It draws no maps.
Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports ESRI.ArcGIS.ArcMapUI
Imports ESRI.ArcGIS.Carto
Imports ESRI.ArcGIS.Desktop.AddIns

Public Class AddInHost
    Public ReadOnly Application As New MxApplicationClass
    Public ReadOnly StartupObject As AddInEntryPoint
    ''' <summary>
    ''' The buttons that the manifest's toolbars list, in order, each with its caption.
    ''' </summary>
    Public ReadOnly Buttons As New List(Of KeyValuePair(Of String, ESRI.ArcGIS.Desktop.AddIns.Button))

    ''' <summary>
    ''' Reads Config.esriaddinx in the add-in's folder and loads the library that it names.
    ''' </summary>
    Public Sub New(ByVal folder As String)
        Dim manifest As XElement = XDocument.Load(Path.Combine(folder, "Config.esriaddinx")).Root
        Dim ns As XNamespace = manifest.Name.Namespace
        Dim addIn As XElement = manifest.Element(ns + "AddIn")
        Dim library As Assembly = Assembly.LoadFrom(Path.Combine(folder, addIn.@library))

        For Each type As Type In library.GetTypes()
            If type.IsDefined(GetType(StartupObjectAttribute), False) Then
                StartupObject = Activator.CreateInstance(type)
                StartupObject.Hook(Application)
            End If
        Next

        Dim commands = addIn.Descendants(ns + "Commands").Elements(ns + "Button").ToDictionary(Function(b) b.@id)
        For Each item As XElement In addIn.Descendants(ns + "Toolbar").Descendants(ns + "Button")
            Dim command As XElement = commands(item.@refID)
            Dim button = Activator.CreateInstance(library.GetType(addIn.@namespace & "." & command.@class, True))
            Buttons.Add(New KeyValuePair(Of String, ESRI.ArcGIS.Desktop.AddIns.Button)(command.@caption, button))
        Next
    End Sub

    Public Shared Sub Main(ByVal args() As String)
        System.Windows.Forms.Application.Run(New HostWindow(New AddInHost(args(0))))
    End Sub
End Class

''' <summary>
''' ArcMap's main window: the add-in's toolbar, and the table of contents, where ▶ marks the focus
''' map and a layer's definition expression stands in brackets.
''' </summary>
Public Class HostWindow
    Inherits Form

    Private ReadOnly m_host As AddInHost
    Private ReadOnly m_contents As New ListBox With {.Dock = DockStyle.Fill, .IntegralHeight = False}
    Private ReadOnly m_toolbar As New ToolStrip
    Private ReadOnly m_updateTimer As New Timer With {.Interval = 500}

    Public Sub New(ByVal host As AddInHost)
        m_host = host
        Text = "ArcMap"
        ClientSize = New Drawing.Size(520, 360)
        For Each item In host.Buttons
            Dim button = item.Value
            m_toolbar.Items.Add(item.Key, Nothing, Sub() button.Click()).Tag = button
        Next
        Controls.Add(m_contents)
        Controls.Add(m_toolbar)
        AddHandler DirectCast(host.Application.Document, MxDocumentClass).ContentsUpdated, AddressOf ShowContents
        AddHandler m_updateTimer.Tick, AddressOf UpdateButtons
        UpdateButtons()
        ShowContents()
        m_updateTimer.Start()
    End Sub

    Private Sub UpdateButtons()
        For Each item As ToolStripItem In m_toolbar.Items
            item.Enabled = DirectCast(item.Tag, ESRI.ArcGIS.Desktop.AddIns.Button).Update()
        Next
    End Sub

    Private Sub ShowContents()
        Dim document As IMxDocument = m_host.Application.Document
        m_contents.Items.Clear()
        For Each map As IMap In DirectCast(DirectCast(document, IBasicDocument2).Maps, MapsClass).Items
            m_contents.Items.Add(If(map Is document.FocusMap, "▶ ", "   ") & map.Name)
            For i As Integer = 0 To map.LayerCount - 1
                Dim definition = TryCast(map.Layer(i), IFeatureLayerDefinition)
                Dim expression As String = If(definition Is Nothing, "", definition.DefinitionExpression)
                m_contents.Items.Add("      " & map.Layer(i).Name & If(expression = "", "", "  [" & expression & "]"))
            Next
        Next
    End Sub

    Protected Overrides Sub OnFormClosed(ByVal e As FormClosedEventArgs)
        m_updateTimer.Stop()
        m_host.StartupObject.Unhook()
        MyBase.OnFormClosed(e)
    End Sub
End Class
