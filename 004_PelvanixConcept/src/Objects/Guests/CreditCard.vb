Imports System
Imports DevExpress.Xpo

Namespace Objects.Guests
    Public Class CreditCard
        Inherits XPCustomObject
        'CreditCard has both the real field and the public property take the same name so that the persistent object
        'field which is a private class end up having the same name as the public property when the class definition is stripped
        'of the [Persistent] and [Nonpersistent] Attribute tagss.
        Private persistentID_ As Guid
        <KeyAttribute(AutoGenerate:=True), Persistent("OID")> Public Property Oid() As System.Guid
            Get
                Return persistentID_
            End Get
            Set(ByVal value As System.Guid)
                persistentID_ = value
            End Set
        End Property
        'Have to take a different approach in this class
        'encrypted fields cannot be successfully used to create index entries, that is even if the entropy of the field is high enough it will not lead to
        'the creation of an index.
        'instead we create a set of decrypting public properties which read the decrypted value of the underlying private fields
        'likewise for the set properties they read stores the encrypted value of the value passed in the private fields
        <Association("GuestCreditCards")> Public Guest As Guest
        <Size(255), Persistent("Type")> Private _type As String
        <Size(255), Persistent("Number")> Private _number As String
        <Size(255), Persistent("Cardholder")> Private _cardholder As String
        <Size(255), Persistent("Expiry")> Private _expiry As String
        <NonPersistent()> Public Property Number() As String
            Get
                Return _crypto.DecryptString(_number)
            End Get
            Set(ByVal value As String)
                _number = _crypto.EncryptString(value)
            End Set
        End Property
        <NonPersistent()> Public Property Cardholder() As String
            Get
                Return _crypto.DecryptString(_cardholder)
            End Get
            Set(ByVal value As String)
                _cardholder = _crypto.EncryptString(value)
            End Set
        End Property
        <NonPersistent()> Public Property Expiry() As String
            Get
                Return _crypto.DecryptString(_expiry)
            End Get
            Set(ByVal value As String)
                _expiry = _crypto.EncryptString(value)
            End Set
        End Property

        <NonPersistent()> Public Property Type() As String
            Get
                Return _crypto.DecryptString(_type)
            End Get
            Set(ByVal value As String)
                _type = _crypto.EncryptString(value)
            End Set
        End Property
        Private _crypto As Crypto

        Public Sub New()
            _crypto = New Crypto("00000000-0000-0000-0000-000000000000")
        End Sub


        Public Function ToString() As Object
            Throw New NotSupportedException
        End Function
    End Class


End Namespace
