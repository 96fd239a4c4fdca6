''' <summary>
''' Tests the INI helpers on a fresh temp file: reading before the file exists gives the default,
''' writes add or replace a key within its section, and section and key names match whatever their
''' case.
''' </summary>
Public Class INIConnectTests

    <Fact>
    Public Sub WriteAddsOrChangesTheKeyInItsSectionAndReadFindsIt()
        Dim File = IO.Path.Combine(IO.Path.GetTempPath(), "DICE ini " & Guid.NewGuid().ToString("N") & ".dice")
        Assert.Equal("none", INIConnect.INIRead(File, "RISK", "ResED", "none"))
        INIConnect.INIWrite(File, "RISK", "ResED", 30)
        INIConnect.INIWrite(File, "STEPS", "Step1", "N")
        INIConnect.INIWrite(File, "RISK", "WorkerED", Nothing)
        INIConnect.INIWrite(File, "steps", "STEP1", "Y")
        ' STEP1 replaces Step1 under the existing [STEPS] header, and Nothing writes an empty
        ' value.
        Assert.Equal({"[RISK]", "ResED=30", "WorkerED=", "[STEPS]", "STEP1=Y"}, IO.File.ReadAllLines(File))
        Assert.Equal("30", INIConnect.INIRead(File, "risk", "resed", ""))
        Assert.Equal("", INIConnect.INIRead(File, "RISK", "WorkerED", "none"))
        Assert.Equal("none", INIConnect.INIRead(File, "STEPS", "ResED", "none"))
    End Sub

End Class
