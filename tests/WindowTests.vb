Option Explicit On
Option Strict On

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class WindowTests

    <Fact>
    Public Sub StartOpensTheWindowWithItsCommandsGreyed()
        Dim form = _4000SD_3100.My.MyProject.Forms.Form1
        form.Show()
        Application.DoEvents()
        Assert.Equal("IK TRAX 4000SD_3100_C00 CONFIG", form.Text)
        Assert.NotNull(form.Icon)
        Assert.NotNull(form.PictureBox2.BackgroundImage)
        Assert.True(form.btnConnect.Enabled)
        Assert.False(form.btnStatus.Enabled)
        Assert.False(form.btnPlay.Enabled)
        Assert.False(form.THRESHOLD.Enabled)
        form.Close()
    End Sub

End Class
