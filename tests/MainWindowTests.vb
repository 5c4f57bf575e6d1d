' Checks that the start routine opens the main window with every status label hidden and that
' About shows its box modally. Both modMain.Main and the About click block in a message loop until
' a form closes. So a WinForms Timer, whose Tick runs on the UI thread inside that loop, inspects
' the forms and then closes them; without it, the test would never return.
Imports Xunit

Public Class MainWindowTests

    <Fact>
    Public Sub StartOpensMainWindowWithEveryStatusLabelHidden()
        FreshDatabase()
        Dim shown As FrmMain = Nothing
        Dim visible As New List(Of String)
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick, Sub()
                                   shown = Application.OpenForms.OfType(Of FrmMain)().FirstOrDefault()
                                   ' Ticks that come before the window is shown just return and
                                   ' wait for the next interval.
                                   If shown Is Nothing OrElse Not shown.Visible Then Return
                                   ' The timer stops first, so no later tick runs the checks again
                                   ' on a window that is closing.
                                   timer.Stop()
                                   For Each label As Control In New Control() {shown.Lab_NoVehMake, shown.Lab_NoVehModel, shown.Lab_NoVehYear, shown.Lab_ConfigComp, shown.Lab_ConfigNotComp, shown.Lab_ConfigProg, shown.Lab_NoTool, shown.ImgYes, shown.ImgNo, shown.Lab_WrongTacho, shown.Lab_Verify, shown.Lab_NoVehSer, shown.Lab_NoSerFound}
                                       If label.Visible Then visible.Add(label.Name)
                                   Next
                                   ' Closing the main window ends Application.Run, and
                                   ' modMain.Main returns.
                                   shown.Close()
                               End Sub
        timer.Start()
        modMain.Main()
        timer.Dispose()

        Assert.NotNull(shown)
        ' The window was given a clsComm even though no tool is running.
        Assert.NotNull(shown.comport)
        Assert.Empty(visible)
        Assert.True(shown.Butt_Config.Visible AndAlso shown.Combo_VehicleMake.Visible)
    End Sub

    <Fact>
    Public Sub AboutOpensTheAboutBoxModallyAndOkClosesIt()
        FreshDatabase()
        Using frm As FrmMain = OpenMain()
            Dim modal As Boolean = False
            Dim stayedOpen As Boolean = False
            Dim timer As New Timer With {.Interval = 100}
            AddHandler timer.Tick, Sub()
                                       Dim box As frmAboutBox = Application.OpenForms.OfType(Of frmAboutBox)().FirstOrDefault()
                                       If box Is Nothing OrElse Not box.Visible Then Return
                                       ' On the first tick that sees the box, Modal is recorded
                                       ' and OK is clicked. If the box is still there on a later
                                       ' tick, stayedOpen records the failure, and the box is
                                       ' closed so the test can finish.
                                       If modal Then
                                           stayedOpen = True
                                           box.Close()
                                       Else
                                           modal = box.Modal
                                           box.Butt_ok.PerformClick()
                                       End If
                                   End Sub
            timer.Start()
            ' A modal box blocks here until it closes, so the checks below run only after the
            ' timer has dealt with it.
            frm.Butt_About.PerformClick()
            timer.Dispose()

            Assert.True(modal)
            Assert.False(stayedOpen)
        End Using
    End Sub
End Class
