' Persists one reservation as an XPO object with a Guid key, separate date and time values, party
' size, notes, user fields, a creation stamp, a status and a type, and references to a guest,
' event, section, outlet and location. Tables are reached through the BookingTables association,
' which Table.Bookings also names, so XPO links both sides as many-to-many. The read-only String
' properties turn the linked objects into display text.
Imports System.ComponentModel

Imports DevExpress.Xpo
Imports DevExpress.Data.Filtering

Imports Pelvanix.Concept.Objects.Guests
Imports Pelvanix.Concept.Objects.Mapping


Namespace Objects.Bookings
    Public Class Booking
        Inherits XPCustomObject

        Private persistentID_ As Guid

#Region "Xpo Overrides"

        ''' <summary>
        ''' XPCustomObject has no built-in key, so the class declares one: Key(True) has XPO
        ''' generate a new Guid when the object is first saved, and the column is named OID.
        ''' </summary>
        <Key(True), Persistent("OID")> _
        Public Property Oid() As Guid
            Get
                Return persistentID_
            End Get
            Set(ByVal value As Guid)
                persistentID_ = value
            End Set
        End Property

#End Region

#Region "Class Members"

        Private TablesCore As New SortedList()
        Private DateCore, TimeCore As DateTime

        Public Size As Integer
        ''' <summary>
        ''' SizeAttribute.Unlimited maps the column to unlimited length, not XPO's default size.
        ''' </summary>
        <Size(SizeAttribute.Unlimited)> Public Note As String
        Private Created_ As DateTime
        Public TakenBy As String
        <Size(SizeAttribute.Unlimited)> Public UserField1 As String
        <Size(SizeAttribute.Unlimited)> Public UserField2 As String

        Public Status As BookingStatus
        Public TurnMinutes As Integer

        <Association("GuestBookings")> _
        Public Guest As Guest

        Public Type As BookingType

        Public [Event] As [Event]

        Public Section As Section
        Public Outlet As Outlet
        Public Location As Location

#End Region

#Region "Generation Code"

#End Region

#Region "BookingType"

        ''' <summary>
        ''' None is 0, the value that an unset BookingType field holds; the other values are spaced
        ''' by ten.
        ''' </summary>
        Enum BookingType
            None
            Hold = 10
            Booking = 20
            EventHold = 30
            EventBooking = 40
        End Enum

#End Region


    
#Region "Constructors"

#End Region

#Region "Primitive Properties"

#End Region

#Region "Properties"

        <Association("BookingTables", GetType(Table))> _
        Public ReadOnly Property Tables() As XPCollection
            Get
                ' GetCollection finds the association by property name, so this string must stay
                ' equal to the property's name.
                Return GetCollection("Tables")
            End Get
        End Property

        Public Property [Date]() As Date
            Get
                Return DateCore
            End Get
            Set(ByVal Value As Date)
                DateCore = Value
            End Set
        End Property

        Public Property Time() As Date
            Get
                Return TimeCore
            End Get
            Set(ByVal Value As Date)
                TimeCore = Value
            End Set
        End Property

        Public ReadOnly Property TableString() As String
            Get
                ' s starts as Nothing, which VB treats as equal to String.Empty, so the first name
                ' is taken as is and later names get a comma prefix; tables A and B give "A, B",
                ' and with no tables the result is Nothing.
                Dim s As String
                Dim t As Table
                For Each t In Tables
                    If s = String.Empty Then
                        s = t.Name
                    Else
                        s = s + ", " & t.Name
                    End If
                Next

                Return s
            End Get
        End Property

        Public ReadOnly Property GuestString() As String
            Get
                ' Any exception from reading the guest, including one from a Nothing Guest, yields
                ' the placeholder text instead.
                Try
                    Return Guest.ToString
                Catch
                    Return "[Guest Unavailable]"
                End Try
            End Get
        End Property

        Public ReadOnly Property SectionString() As String
            Get
                Return Section.ToString
            End Get
        End Property
        Public ReadOnly Property OutletString() As String
            Get
                Return Outlet.ToString
            End Get
        End Property
        Public ReadOnly Property LocationString() As String
            Get
                Return Location.ToString
            End Get
        End Property

        Public Property Created() As Date
            Get
                ' Created_ holds UTC; the getter converts to local time and the setter converts
                ' back, so reading a value and writing it again keeps the same instant.
                Return Created_.ToLocalTime
            End Get
            Set(ByVal Value As Date)
                Created_ = Value.ToUniversalTime
            End Set
        End Property


#End Region

#Region "Protected Methods"

#End Region

#Region "Public Methods"

#End Region

#Region "Abstract Methods"

#End Region

#Region "Static Methods"

#End Region

    End Class
End Namespace
