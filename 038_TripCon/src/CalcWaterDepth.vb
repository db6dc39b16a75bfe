''' <summary>
''' Water depth from the echo sounder: the transducer measures from its own depth below the
''' surface. Tiefgang (draft) and EinbautiefeSensor (transducer depth) are those of the ship of the
''' open trip, in metres.
''' </summary>
Friend Class CalcWaterDepth

    Friend Shared Tiefgang As Double = 0
    Friend Shared EinbautiefeSensor As Double = 0

    ''' <summary>
    ''' Depth below the surface from the transducer reading.
    ''' </summary>
    Friend Shared Function GetWassertiefe(ByVal Transducer As Double) As Double
        Return Transducer + EinbautiefeSensor
    End Function

    ''' <summary>
    ''' Depth below the keel from the transducer reading.
    ''' </summary>
    Friend Shared Function GetWassertiefeKiel(ByVal Transducer As Double) As Double
        Return Transducer - (Tiefgang - EinbautiefeSensor)
    End Function

End Class
