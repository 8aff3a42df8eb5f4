' Contract for a schedule: an open flag plus opening and closing times as Date values.
Namespace Objects.Mapping

    Public Interface ISchedule

        Property IsOpen As Boolean
        Property OpeningTime As Date
        Property ClosingTime As Date

    End Interface

End Namespace
