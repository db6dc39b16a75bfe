' Finds the first or last track point of a trip in a list of track records and returns its stored
' latitude or longitude divided by 60. For example, a stored 3150 becomes 52.5. The first-point
' lookups scan forward and return NaN when no record carries the TripID. The last-point lookups
' scan backward and fall back to a caller-supplied default, which is divided by 60 the same way.
Imports OBLEVIO.DBConnector.def
Imports TripCon.m_Tools


Namespace GoogleEarth
Public Class GoogleEarthHelper
    Friend Shared Function GetFirstLatitude(ByVal Trackinfos As List(Of DV_TrackInfo), ByVal TripID As Integer) As Double
        Dim RV As Double = Double.NaN
        For Each DVT As DV_TrackInfo In Trackinfos
            If DVT.TripID = TripID Then
                ' Only the earliest matching entry is used, so the order of the list decides which
                ' point counts as first.
                RV = DVT.Latitude / 60
                Exit For
            End If
        Next
        Return RV
    End Function
    Friend Shared Function GetFirstLongitude(ByVal Trackinfos As List(Of DV_TrackInfo), ByVal TripID As Integer) As Double
        Dim RV As Double = Double.NaN
        For Each DVT As DV_TrackInfo In Trackinfos
            If DVT.TripID = TripID Then
                RV = DVT.Longitude / 60
                Exit For
            End If
        Next
        Return RV
    End Function
    Friend Shared Function GetLastLatitude(ByVal Trackinfos As List(Of DV_TrackInfo), ByVal TripID As Integer, ByVal [default] As Double) As Double
        Dim RV As Double = Double.NaN
        ' Scanning from the end means the latest matching entry in list order wins. An empty list
        ' or an unknown trip leaves RV as NaN.
        For i As Integer = Trackinfos.Count - 1 To 0 Step -1
            Dim DVT As DV_TrackInfo = Trackinfos.Item(i)
            If DVT.TripID = TripID Then
                RV = DVT.Latitude / 60
                Exit For
            End If
        Next

        ' The default is in the same unit as the stored coordinates, so it is also divided by 60.
        ' IIf returns Object, which is converted back to Double on return.
        Return IIf(Double.IsNaN(RV), [default] / 60, RV)
    End Function
    Friend Shared Function GetLastLongitude(ByVal Trackinfos As List(Of DV_TrackInfo), ByVal TripID As Integer, ByVal [default] As Double) As Double
        Dim RV As Double = Double.NaN
        For i As Integer = Trackinfos.Count - 1 To 0 Step -1
            Dim DVT As DV_TrackInfo = Trackinfos.Item(i)
            If DVT.TripID = TripID Then
                RV = DVT.Longitude / 60
                Exit For
            End If
        Next
        Return IIf(Double.IsNaN(RV), [default] / 60, RV)
    End Function
End Class
End Namespace
