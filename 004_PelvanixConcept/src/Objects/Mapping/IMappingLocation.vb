' Contract for a mapping location identified by a Guid and a name.
Namespace Objects.Mapping

    Public Interface IMappingLocation

        Property OID As Guid
        Property Name As String

    End Interface

End Namespace
