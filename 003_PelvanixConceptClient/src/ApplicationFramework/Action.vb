' Defines string keys that name the application's actions, and an abstract wrapper that pairs a UI
' control with an action key. Subclasses supply visibility, enabled state and caption by mapping
' them onto their own control. The base class keeps the control passed to the constructor, a key
' assigned after construction, and a separate Hidden flag.
Namespace ApplicationFramework

    Public Class ActionKeys
        Public Const ImportData As String = "ImportData"


        Public Const GuestNew As String = "GuestNew"
        Public Const GuestEdit As String = "GuestEdit"
        Public Const GuestDelete As String = "GuestDelete"
        Public Const GuestPrint As String = "GuestPrint"
        Public Const GuestLookup As String = "GuestLookup"



        Public Const BookingNew As String = "BookingNew"
        Public Const BookingDate As String = "BookingDate"
        Public Const BookingDate2 As String = "BookingDate2"
        Public Const BookingViewMenu As String = "BookingViewMenu"
        Public Const BookingSingleDayView As String = "BookingSingleDayView"
        Public Const BookingMultiDayView As String = "BookingMultiDayView"
        Public Const LocationChanged As String = "LocationChanged"

        Public Const Test As String = "Test"
    End Class

    Public MustInherit Class Action
        Private _control As Object
        ''' <summary>
        ''' Typed as Object and set after construction through the Protected Friend setter, so it
        ''' stays Nothing until code in this assembly or a subclass assigns it.
        ''' </summary>
        Private _key As Object
        ''' <summary>
        ''' Stored independently of Visible, so setting Hidden does not change the control's
        ''' visibility.
        ''' </summary>
        Private _hidden As Boolean = False

        Public MustOverride Property Visible() As Boolean
        Public MustOverride Property Enabled() As Boolean
        Public MustOverride Property Caption() As String

        Public Sub New(ByVal control As Object)
            _control = control
        End Sub

        ''' <summary>
        ''' The default reports False and discards any assigned value; subclasses override it for
        ''' controls that have a pressed state.
        ''' </summary>
        Public Overridable Property IsDown() As Boolean
            Get
                Return False
            End Get
            Set(ByVal Value As Boolean)
            End Set
        End Property

        Protected ReadOnly Property Control() As Object
            Get
                Return _control
            End Get
        End Property

        Protected Friend Property Key() As Object
            Get
                Return _key
            End Get
            Set(ByVal Value As Object)
                _key = Value
            End Set
        End Property

        Public Property Hidden() As Boolean
            Get
                Return _hidden
            End Get
            Set(ByVal Value As Boolean)
                _hidden = Value
            End Set
        End Property
    End Class

End Namespace
