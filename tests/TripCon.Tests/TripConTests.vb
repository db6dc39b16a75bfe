Imports System.IO
Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' 038 TripCon: its jobs through frmMain, started as the program joins it (see TripConHarness).
''' </summary>
<Collection("CommonAppData")>
Public Class TripConTests
    Implements IDisposable

    Private ReadOnly TC As New TripConHarness()

    <Fact>
    Public Sub StartsToTheMainWindowWithItsTabs()
        TC.Start()

        Dim tabs As TabControl = TC.Find(Of TabControl)("TabControl1")
        Assert.True(TC.Run(Function() TC.Main.Visible))
        Assert.Equal({"tab_Configuration", "tab_Console", "tab_Eintragungen", "tab_Auswertung", "tab_Weather"},
                     TC.Run(Function() tabs.TabPages.Cast(Of TabPage).Select(Function(t) t.Name).ToArray()))
        Assert.Equal(TC.Database, TripCon.db.fn_Database)
        Assert.Contains(TC.Seen, Function(s) s.StartsWith("frm_QuickStart"))
        Assert.Empty(TC.Unanswered)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        TC.Dispose()
    End Sub

End Class
