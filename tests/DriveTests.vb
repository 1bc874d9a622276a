''' <summary>
''' Checks that Cls_PhysicalDrive.GetSerialNumber(n) returns the PHYSICALDRIVEn environment
''' variable, or null when it is unset, and that the form shows drive 0's value as the PC id.
''' </summary>
Public Class DriveTests
    <Fact>
    Public Sub ShowsTheFirstDrivesSerialNumberAsThePcId()
        Environment.SetEnvironmentVariable("PHYSICALDRIVE0", "WD-XYZ123")
        Environment.SetEnvironmentVariable("PHYSICALDRIVE1", Nothing)
        Assert.Equal("WD-XYZ123", Cls_PhysicalDrive.GetSerialNumber(0))
        Assert.Null(Cls_PhysicalDrive.GetSerialNumber(1))
        Using form As CncControllerForm = ShowForm()
            Assert.Equal("WD-XYZ123", form.PcidTextBox.Text)
        End Using
    End Sub
End Class
