' Base user control for application modules, each owning its own Actions collection. The
' constructor connects that collection's module-action event to an overridable handler, then calls
' RegisterActions so that subclasses can add their actions.
Namespace ApplicationFramework

    Public Class BaseModule
        Inherits System.Windows.Forms.UserControl

        Private _Actions As New Actions

        Public Sub New()
            AddHandler _Actions.OnPerformModuleAction, AddressOf DoActionModuleHandler
            ' This overridable call runs inside the base constructor, before a subclass's field
            ' initializers and constructor body have run.
            RegisterActions()

        End Sub

        Public ReadOnly Property Actions() As Actions
            Get
                Return _Actions
            End Get
        End Property

        Public Overridable Sub UpdateActions()
            ' Default UpdateActions implementation
        End Sub

        Protected Overridable Sub RegisterActions()
        End Sub

        Protected Overridable Sub DoActionModuleHandler(ByVal key As Object, ByVal sender As Object, ByVal e As EventArgs)
        End Sub

    End Class

End Namespace
