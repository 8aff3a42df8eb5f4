' Adapts a DevExpress bar item into an Action, so the abstract visibility, enabled, caption and
' pressed-state properties read and write the item directly. The constructor subscribes to the
' item's click event, and for edit items also to value changes. Both handlers forward this action,
' the original sender and the event arguments to Actions.PerformAction.
Imports DevExpress.XtraBars

Namespace ApplicationFramework

    Public Class BarItemAction
        Inherits Action

        Sub New(ByVal barItem As DevExpress.XtraBars.BarItem)
            MyBase.New(barItem)

            ' aby nezobrazoval opakovane event
            If barItem.GetType Is GetType(DevExpress.XtraBars.BarEditItem) Then
                AddHandler CType(barItem, DevExpress.XtraBars.BarEditItem).EditValueChanged, AddressOf DoEditItemChanged
            End If
            ' Every item gets ItemClick, including edit items, so an edit item can reach
            ' PerformAction both when clicked and when its value changes.
            AddHandler barItem.ItemClick, AddressOf DoItemClick
        End Sub

        Public ReadOnly Property Item() As DevExpress.XtraBars.BarItem
            Get
                Return CType(Control, DevExpress.XtraBars.BarItem)
            End Get
        End Property

        Public Overrides Property Visible() As Boolean
            Get
                ' Any visibility other than Never reads as visible, including the
                ' customization-only or runtime-only settings; the setter only ever writes Always
                ' or Never.
                Return (Item.Visibility <> DevExpress.XtraBars.BarItemVisibility.Never)
            End Get
            Set(ByVal Value As Boolean)
                If Value Then
                    Item.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                Else
                    Item.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                End If
            End Set
        End Property

        Public Overrides Property Caption() As String
            Get
                Return Item.Caption
            End Get
            Set(ByVal Value As String)
                Item.Caption = Value
            End Set
        End Property

        Public Overrides Property Enabled() As Boolean
            Get
                Return Item.Enabled
            End Get
            Set(ByVal Value As Boolean)
                Item.Enabled = Value
            End Set
        End Property

        Public Overrides Property IsDown() As Boolean
            Get
                ' Exact type match again: for anything other than a plain BarButtonItem, including
                ' its subclasses, the getter returns False and the setter does nothing.
                If Item.GetType Is GetType(DevExpress.XtraBars.BarButtonItem) Then
                    Return CType(Item, BarButtonItem).Down
                Else
                    Return False
                End If
            End Get
            Set(ByVal Value As Boolean)
                If Item.GetType Is GetType(DevExpress.XtraBars.BarButtonItem) Then
                    CType(Item, BarButtonItem).Down = Value
                End If
            End Set
        End Property

        Sub DoItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs)
            ' Passes this action as the first argument, so PerformAction receives the wrapper
            ' together with the DevExpress sender and click arguments.
            Actions.PerformAction(Me, sender, e)
        End Sub

        Sub DoEditItemChanged(ByVal sender As Object, ByVal e As System.EventArgs)
            Actions.PerformAction(Me, sender, e)
        End Sub
    End Class

End Namespace
