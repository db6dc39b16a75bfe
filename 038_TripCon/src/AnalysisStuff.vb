''' <summary>
''' Evaluation tab (tab_Auswertung): its layout is kept in the database.
''' </summary>
Friend Class AnalysisStuff

    ''' <summary>
    ''' Stores the splitter position between the found trips and their log entries, read back in
    ''' SplitContainer1_HandleCreated.
    ''' </summary>
    Friend Shared Sub SaveSplitterDistance(ByVal Distance As Integer)
        Dim Config As DV_Config = db.DK_Config.GetConfig(TConfig.FoundTrips_TripLogs_Splitter)
        If Config.ID > 0 Then
            Config.I = Distance
            db.DK_Config.Update(Config)
        End If
    End Sub

End Class
