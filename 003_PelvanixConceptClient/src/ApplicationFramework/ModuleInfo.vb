' Registers module types by name and shows one module at a time inside a host control. Each
' ModuleInfo creates its BaseModule through a public parameterless constructor on the first Show
' and keeps it, so switching back reuses the same instance. ModuleInfoCollection holds the
' registrations in a shared instance and tracks the current one. ShowModule hides the previous
' module, shows the new one, records it as current, then refreshes the new module's action
' visibility and calls its UpdateActions.
Imports System.Reflection
Namespace ApplicationFramework

    Public Class ModuleInfo
        Private _name As String
        Private _moduleType As System.Type
        Private _module As BaseModule


        Public Sub New(ByVal name As String, ByVal moduleType As System.Type)
            ' IsSubclassOf rejects BaseModule itself, so only strictly derived types are accepted;
            ' a Nothing type throws on this call.
            If Not moduleType.IsSubclassOf(GetType(BaseModule)) Then
                Throw New ArgumentException("moduleClass has to be inherited from ModuleBase")
            End If
            _name = name
            _moduleType = moduleType
            _module = Nothing
        End Sub

        Public ReadOnly Property Name() As String
            Get
                Return _name
            End Get
        End Property

        Public Sub Show(ByVal control As Control)
            CreateModule()
            ' The module stays hidden while it is reparented and sized, and becomes visible only
            ' after Dock is set.
            _module.Visible = False
            _module.Parent = control

            ' Sets the Width of the view to be the width of the Panel. This causes the panel to scroll horizontally
            ' This is needed beforte the anchor styles are set to the module control
            If control.GetType.Equals(GetType(System.Windows.Forms.Panel)) Or control.GetType.Equals(GetType(Pelvanix.Concept.Client.MyPanel)) Then
                _module.Width = control.Width - CType(control, System.Windows.Forms.Panel).DockPadding.Left - CType(control, System.Windows.Forms.Panel).DockPadding.Right
                _module.Height = control.Height - CType(control, System.Windows.Forms.Panel).DockPadding.Top - CType(control, System.Windows.Forms.Panel).DockPadding.Bottom
            End If

            'Set the module to take up the entire dock-rectangle of the panel.
            _module.Dock = DockStyle.Fill

            _module.Visible = True

        End Sub

        Public Sub Hide()
            ' Calling Hide before the module has ever been shown does nothing.
            If Not _module Is Nothing Then _module.Visible = False
        End Sub

        Protected Sub CreateModule()
            If _module Is Nothing Then
                ' EmptyTypes asks for a public constructor that takes no parameters; a type
                ' without one fails here on its first Show, not when it is registered.
                Dim info As ConstructorInfo = _moduleType.GetConstructor(System.Type.EmptyTypes)
                If (info Is Nothing) Then
                    Throw New ApplicationException(_moduleType.FullName & " doesn't have public constructor with empty parameters")
                End If
                ' The module is created only once; later calls keep the cached instance, including
                ' its state and parent.
                _module = CType(info.Invoke(Nothing), BaseModule)
            End If
        End Sub

        Public ReadOnly Property [Module]() As BaseModule
            Get
                Return _module
            End Get
        End Property
    End Class

    <System.ComponentModel.ListBindable(False)> _
    Public Class ModuleInfoCollection
        Inherits System.Collections.CollectionBase

        Shared _instance As New ModuleInfoCollection
        ''' <summary>
        ''' Read and written only on the shared instance, through ShowModule and CurrentModuleInfo.
        ''' </summary>
        Private currentModule As ModuleInfo = Nothing

        Public Sub New()
            currentModule = Nothing
        End Sub

        Public Default ReadOnly Property Item(ByVal index As Integer) As ModuleInfo
            Get
                Return CType(List.Item(index), ModuleInfo)
            End Get
        End Property

        Public Default ReadOnly Property Item(ByVal name As String) As ModuleInfo
            Get
                Dim info As ModuleInfo
                For Each info In Me
                    ' Equals here is case-sensitive, unlike the category lookup, and the first
                    ' matching registration is returned.
                    If info.Name.Equals(name) Then
                        Return info
                    End If
                Next
                Return Nothing
            End Get
        End Property

        Public Shared Sub Add(ByVal [name] As String, ByVal moduleType As System.Type)
            Dim info As New ModuleInfo([name], moduleType)
            ' A new ModuleInfo is built on each call, so the reference check in the instance Add
            ' does not stop a name from being registered twice; the lookup by name then finds the
            ' first entry.
            _instance.Add(info)
        End Sub

        Public Shared ReadOnly Property Instance() As ModuleInfoCollection
            Get
                Return _instance
            End Get
        End Property

        Public Shared Sub ShowModule(ByVal item As ModuleInfo, ByVal parent As Control)
            ' This is a reference comparison, so showing the current module again skips both the
            ' re-show and the action refresh.
            If item Is Instance.currentModule Then
                ' do nothing
            Else
                ' The previous module is only hidden; it stays parented to its host control.
                If Not Instance.currentModule Is Nothing Then Instance.currentModule.Hide()
                item.Show(parent)
                Instance.currentModule = item
                ' This runs after Show, so the module has been created before its actions are
                ' refreshed; passing Nothing as item throws inside the Show call above.
                item.Module.Actions.UpdateVisibility()
                item.Module.UpdateActions()
            End If
        End Sub

        Public Shared ReadOnly Property CurrentModuleInfo() As ModuleInfo
            Get
                ' Returns Nothing until the first ShowModule call.
                Return Instance.currentModule
            End Get
        End Property
        Public Sub Add(ByVal value As ModuleInfo)
            If List.IndexOf(value) < 0 Then
                List.Add(value)
            End If
        End Sub

    End Class
End Namespace
