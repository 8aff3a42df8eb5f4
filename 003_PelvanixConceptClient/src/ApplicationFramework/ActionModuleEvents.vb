' Declares a handler signature that passes a key ahead of the usual sender and event arguments.
Namespace ApplicationFramework
    Public Delegate Sub ActionModuleHandler(ByVal key As Object, ByVal sender As Object, ByVal e As EventArgs)


End Namespace
