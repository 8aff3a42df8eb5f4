Imports System
Imports DevExpress.Xpo
Imports Pelvanix.Concept.Objects.Mapping

Namespace Objects.Guests
    <Serializable()> _
    Public Class Activity
        Inherits XPCustomObject
        Public Sub New()
            MyBase.New()
        End Sub
        'Activity has both the actual field declaration and the public property tag take the same name so that the persistent object
        ' ends up having the same name as the public property when the class definition is stripped
        'of the [Persistent] and [Nonpersistent] Attribute tagss
        Private persistentID_ As Guid

        <Persistent("OID"), KeyAttribute(AutoGenerate:=True)> Public Property Oid() As Guid
            Get
                Return persistentID_
            End Get
            Set(ByVal value As Guid)
                persistentID_ = value
            End Set
        End Property

        Public Type As String
        Public [Date] As Date
        Public StartTime As String
        Public EndTime As String

        'Specific key fields 
        'e.g. Outlet,Section, Table, Booking Category, Booking type, Facility, Server

        Public Location As Location
        Public Outlet As Outlet
        Public Section As Section
        Public Table As String
        Public Server As String
        Public AmountSpent As Single
        Public PointsEarned As Integer
        Public ItemsOrdered As String
        Public Comments As String

        Public Property FollowUpDate() As Object
            Get
                If _followUpDate.Equals(Date.MinValue) Then Return Nothing
                Return _followUpDate
            End Get
            Set(ByVal value As Object)
                _followUpDate = value
            End Set
        End Property

        <Persistent("FollowUpDate")> Private _followUpDate As Date
        <Association("GuestActivities")> Public Guest As Guest
    End Class
End Namespace
