''' <summary>
''' Holds one shared crew panel; InitJobInfo loads its jobs, then clears it and makes it read-only.
''' </summary>
Module SharedVar
    Friend JobInfo As New TripCon.Classes.CrewPanel

    Friend Sub InitJobInfo()
        With JobInfo
            .LoadJobs()
            .Clear()
            .ReadOnly = True
        End With

    End Sub
End Module
