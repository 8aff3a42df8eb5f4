' Keeps named categories with an image index in one shared list. Entries reach that list only
' through the shared Add methods, and each entry finds its own position by scanning the shared
' list for itself by reference.
Namespace ApplicationFramework

    Public Class CategoryInfo
        Private _name As String
        Private _imageIndex As Integer

        Public Sub New(ByVal name As String, ByVal imageIndex As Integer)
            _name = name
            _imageIndex = imageIndex
        End Sub

        Public ReadOnly Property Name() As String
            Get
                Return _name
            End Get
        End Property

        Public ReadOnly Property ImageIndex() As Integer
            Get
                Return _imageIndex
            End Get
        End Property

        Public ReadOnly Property Index() As Integer
            Get
                Dim i As Integer
                For i = 0 To CategoriesInfo.Instance.Count - 1
                    If CategoriesInfo.Instance.Item(i) Is Me Then
                        Return i
                    End If
                Next
                ' Returns -1 when this object is not in the shared list, for example a
                ' CategoryInfo constructed directly rather than through CategoriesInfo.Add.
                Return -1
            End Get
        End Property

    End Class


    <System.ComponentModel.ListBindable(False)> _
    Public Class CategoriesInfo
        Inherits System.Collections.CollectionBase

        ''' <summary>
        ''' Created once when the type is first used; both Add overloads always write to this
        ''' instance, and a separately constructed CategoriesInfo is not filled by them.
        ''' </summary>
        Shared _instance As New CategoriesInfo

        Public Default ReadOnly Property Item(ByVal index As Integer) As CategoryInfo
            Get
                Return CType(List.Item(index), CategoryInfo)
            End Get
        End Property

        Public Default ReadOnly Property Item(ByVal name As String) As CategoryInfo
            Get
                Dim i As Integer
                For i = 0 To Me.Count - 1
                    ' The comparison is case-insensitive through ToUpper, so "Guests" matches
                    ' "GUESTS"; with duplicate names the first entry wins, and a Nothing name
                    ' throws when ToUpper is called.
                    If name.ToUpper() = Me.Item(i).Name.ToUpper() Then
                        Return Me.Item(i)
                    End If
                Next
                Return Nothing
            End Get
        End Property

        ''' <summary>
        ''' There is no duplicate check, so adding the same name twice stores two entries.
        ''' </summary>
        Public Shared Sub Add(ByVal [name] As String, ByVal imageIndex As Integer)
            Dim info As New CategoryInfo([name], imageIndex)
            _instance.List.Add(info)
        End Sub

        Public Shared Sub Add(ByVal [name] As String)
            Add([name], -1)
        End Sub

        Public Shared ReadOnly Property Instance() As CategoriesInfo
            Get
                Return _instance
            End Get
        End Property
    End Class

End Namespace
