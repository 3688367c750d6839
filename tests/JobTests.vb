Imports L1011FlightTablet_v1_1

''' <summary>One test a job of ../shared/JOBS.md that runs without a dialog.</summary>
Public Class JobTests

    Private Shared ReadOnly Page1251 As System.Text.Encoding = System.Text.Encoding.GetEncoding(1251)

    <Fact>
    Public Sub Start_FirstStartInstallsThenLaterStartReadsSettings()
        Using t As New Tablet()
            t.Start()
            Assert.True(File.Exists(t.App & "/ARPT_RWY.dat"))
            Assert.True(File.Exists(t.App & "/FlightTabletL1011.bin"))
            Assert.True(File.Exists(t.App & "/help.htm"))
            Dim cfg As String = File.ReadAllText(t.Aircraft & "/Aircraft.cfg")
            Assert.Contains("kb_checklists=l1011_check", cfg)
            Assert.Contains("kb_reference=l1011_ref", cfg)
            Assert.True(File.Exists(t.Aircraft & "/l1011_ref.htm"))
            Assert.Contains("Hello!", File.ReadAllText(t.Aircraft & "/l1011_check.htm", Page1251))

            t.Control("TextBox_Total_load").Text = "12000"
            t.Form.обновление_файла_конфига()
            t.Start()
            Assert.Equal("12000", t.Control("TextBox_Total_load").Text)
            Assert.Equal(t.Aircraft, t.Control("TextBox_AircraftPath").Text.Replace("\", "/"))
        End Using
    End Sub
End Class
