Namespace Guests.Forms

Partial Public Class Profile
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are released only on an explicit Dispose, because during finalization the
        ' managed objects they hold may already have been finalized.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base call runs in both cases, so the form's window handle and child controls are
        ' still released.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    '-- Membres Obtenus via la Conception Windows Form

#End Region

    '-- Variables
    Private GuestCore As Objects.Guests.Guest

    ''' <summary>
    ''' Only the parameterless constructor assigns the three Current fields. After New(profileGuest)
    ''' they stay Nothing unless GuestDisplay sets them. IsAddressChanged starts False in both
    ''' constructors because nothing here sets it.
    ''' </summary>
    Private IsAddressChanged As Boolean
    Private CurrentAddress As String
    Private CurrentTelephone As String
    Private CurrentEmail As String

    '-- Propriétés

    Public Property Guest() As Objects.Guests.Guest
        Get
            Return GuestCore
        End Get
        Set(ByVal Value As Objects.Guests.Guest)
            ' Setting the property only stores the value. It neither checks for Nothing nor
            ' refreshes the controls, which is why the constructor calls GuestDisplay itself.
            GuestCore = Value
        End Set
    End Property

    '-- Constructeur
    Public Sub New()
        MyBase.New()

        ' InitializeComponent creates every control, so nothing that touches a control may run
        ' before it.
        Me.InitializeComponent()
        ' A new form gets an empty Guest, so Guest is not Nothing right after construction.
        Guest = New Objects.Guests.Guest
        ' These are the starting values for a new profile: Home for the address and telephone, and
        ' E-mail for the e-mail.
        CurrentEmail = "E-mail"
        CurrentTelephone = "Home"
        CurrentAddress = "Home"
    End Sub
    ''' <summary>
    ''' profileGuest is passed ByRef, but this constructor only reads it and never reassigns the
    ''' caller's variable.
    ''' </summary>
    Public Sub New(ByRef profileGuest As Objects.Guests.Guest)
        MyBase.New()

        Me.InitializeComponent()
        ' GuestDisplay takes no argument, so the guest has to be in place before that call.
        Me.Guest = profileGuest
        ' Only this constructor calls GuestDisplay. A form made with New() keeps the designer's
        ' initial control values.
        GuestDisplay()
    End Sub

    ''' <summary>
    ''' These labels are 13 pixels high, a line of their Tahoma. Where Tahoma is missing Mono draws them in
    ''' DejaVu Sans, whose line is a pixel higher, and leaves out a line that does not fit whole, so they
    ''' showed no text.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        For Each label As Label In New Label() {Label39, Label40, Label41, Label27, Label30}
            label.Height = Math.Max(label.Height, TextRenderer.MeasureText(label.Text, label.Font).Height)
        Next
        MyBase.OnLoad(e)
    End Sub

End Class

End Namespace
