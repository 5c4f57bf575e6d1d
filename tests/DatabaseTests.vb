' Checks FrmMain against a database rebuilt from src/se5kcs.sql: how choosing a make, model and
' year fills the combos, how Verify looks up a recorded tacho serial, and which keys the serial
' box lets through. Each test calls FreshDatabase first, so rows that one test inserts never reach
' another. Each test then opens the window through OpenMain, as the start does. The tests share
' one database file, and the harness turns off parallel runs.
Imports System.Reflection
Imports Xunit

Public Class DatabaseTests

    <Fact>
    Public Sub MakeListHoldsEachMakeOnce()
        FreshDatabase()
        Using frm As FrmMain = OpenMain()
            ' Items are sorted before comparing, so the query's order doesn't matter. DAF has two
            ' models, so a list holding DAF once shows that repeated makes are merged.
            Assert.Equal(New Object() {"DAF", "Volvo"}, frm.Combo_VehicleMake.Items.Cast(Of Object)().OrderBy(Function(i) i))
        End Using
    End Sub

    <Fact>
    Public Sub MakeFillsModelsAndEmptiesYearsAndModelFillsYears()
        FreshDatabase()
        Using frm As FrmMain = OpenMain()
            ' Setting SelectedItem runs the selection handling right away, so the model list is
            ' already filled when the next line reads it.
            frm.Combo_VehicleMake.SelectedItem = "DAF"
            Assert.Equal(New Object() {"CF", "XF"}, frm.Combo_VehicleModel.Items.Cast(Of Object)().OrderBy(Function(i) i))
            frm.Combo_VehicleModel.SelectedItem = "XF"
            Assert.Equal(New Object() {"2012", "2015"}, frm.Combo_VehicleYear.Items.Cast(Of Object)().OrderBy(Function(i) i))
            frm.Combo_VehicleYear.SelectedItem = "2015"

            ' Changing the make must replace the models and clear both the year items and the year
            ' text, so the 2015 picked for DAF XF cannot linger under Volvo.
            frm.Combo_VehicleMake.SelectedItem = "Volvo"
            Assert.Equal(New Object() {"FH"}, frm.Combo_VehicleModel.Items.Cast(Of Object)())
            Assert.Empty(frm.Combo_VehicleYear.Items)
            Assert.Equal("", frm.Combo_VehicleYear.Text)
        End Using
    End Sub

    <Fact>
    Public Sub VerifyShowsTheVehicleOfARecordedSerial()
        FreshDatabase()
        ' Columns are serial, ConfigID, make, model and year. The row is added before the window
        ' opens.
        Sql("INSERT INTO SerialList VALUES (555000111, 300, 'DAF', 'CF', '2014');")
        Using frm As FrmMain = OpenMain()
            frm.Text_TachoSerialNo.Text = "555000111"
            frm.Butt_Verify.PerformClick()
            Assert.True(frm.Lab_Verify.Visible)
            Assert.Equal({"DAF", "CF", "2014"}, {frm.Lab_VehMake.Text, frm.Lab_VehModel.Text, frm.Lab_VehYear.Text})
            Assert.False(frm.Lab_NoSerFound.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub VerifyReportsAnUnknownSerialAndAnEmptyBox()
        FreshDatabase()
        Sql("INSERT INTO SerialList VALUES (555000111, 300, 'DAF', 'CF', '2014');")
        Using frm As FrmMain = OpenMain()
            ' The serial is one digit off the recorded one, so only an exact match may count as
            ' found.
            frm.Text_TachoSerialNo.Text = "555000112"
            frm.Butt_Verify.PerformClick()
            Assert.True(frm.Lab_NoSerFound.Visible)
            Assert.False(frm.Lab_Verify.Visible)
            Assert.Equal("", frm.Lab_VehMake.Text)

            ' An empty box is a different case from an unknown serial, and it shows Lab_NoVehSer
            ' instead.
            frm.Text_TachoSerialNo.Text = ""
            frm.Butt_Verify.PerformClick()
            Assert.True(frm.Lab_NoVehSer.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub SerialBoxLetsThroughDigitsAndBackspaceAlone()
        FreshDatabase()
        Using frm As FrmMain = OpenMain()
            ' OnKeyPress is protected, so it is reached through reflection; calling it raises
            ' KeyPress, which runs the box's handlers as typing would.
            Dim onKeyPress As MethodInfo = GetType(Control).GetMethod("OnKeyPress", BindingFlags.Instance Or BindingFlags.NonPublic)
            ' ChrW(8) is Backspace and ChrW(13) is Enter; the rest are common separators.
            For Each key As Char In "0123456789" & ChrW(8) & "a/: -." & ChrW(13)
                Dim e As New KeyPressEventArgs(key)
                onKeyPress.Invoke(frm.Text_TachoSerialNo, New Object() {e})
                ' Handled True means the key is swallowed: '7' must pass, while 'a', '/' and Enter
                ' must be blocked.
                Assert.Equal(Not (Char.IsDigit(key) OrElse key = ChrW(8)), e.Handled)
            Next
        End Using
    End Sub
End Class
