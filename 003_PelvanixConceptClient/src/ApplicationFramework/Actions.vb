Namespace ApplicationFramework

    ''' <summary>
    ''' Routes the shell's commands to the modules. The shared side holds every registered action
    ''' by key (a String or a boxed Guid); each module's instance holds the keys it supports and
    ''' their handlers.
    ''' </summary>
    Public Class Actions

#Region " Shared "

        Private Shared _registered As New Hashtable

        Public Shared Sub RegisterAction(ByVal key As Object, ByVal action As Action)
            action.Key = key
            _registered(key) = action
        End Sub

        ''' <summary>
        ''' Sends the action to the current module, which runs it only if it supports its key.
        ''' </summary>
        Public Shared Sub PerformAction(ByVal action As Action, ByVal sender As Object, ByVal e As EventArgs)
            Dim info As ModuleInfo = ModuleInfoCollection.CurrentModuleInfo
            If Not info Is Nothing AndAlso Not info.Module Is Nothing Then info.Module.Actions.Perform(action.Key, sender, e)
        End Sub

#End Region

#Region " Module "

        Private _supported As New Hashtable

        Public Event OnPerformModuleAction As ActionModuleHandler

        Public Sub AddSupportedAction(ByVal key As Object)
            AddSupportedAction(key, Nothing)
        End Sub

        Public Sub AddSupportedAction(ByVal key As Object, ByVal handler As ActionModuleHandler)
            _supported(key) = handler
        End Sub

        ''' <summary>
        ''' The registered action of that key, or Nothing.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal key As Object) As Action
            Get
                Return CType(_registered(key), Action)
            End Get
        End Property

        ''' <summary>
        ''' Shows the actions this module supports and does not hide, and hides all others.
        ''' </summary>
        Public Sub UpdateVisibility()
            Dim entry As DictionaryEntry
            For Each entry In _registered
                CType(entry.Value, Action).Visible = _supported.ContainsKey(entry.Key) AndAlso Not CType(entry.Value, Action).Hidden
            Next
        End Sub

        Private Sub Perform(ByVal key As Object, ByVal sender As Object, ByVal e As EventArgs)
            If Not _supported.ContainsKey(key) Then Return
            Dim handler As ActionModuleHandler = CType(_supported(key), ActionModuleHandler)
            If Not handler Is Nothing Then handler(key, sender, e)
            RaiseEvent OnPerformModuleAction(key, sender, e)
        End Sub

#End Region

    End Class

End Namespace
