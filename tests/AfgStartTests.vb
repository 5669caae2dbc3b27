Imports AFGWaveform

Public Class AfgStartTests
    Inherits WindowTest

    <Fact>
    Public Sub StartShowsMdiMainWithItsFirstWaveFormWindow()
        StartProgram(GetType(mdiMain).Assembly)
        Dim main = Find(Of mdiMain)()
        ' Load ends by choosing the start's interface, USB.
        WaitUntil(main, Function() main.USBToolStripMenuItem.Checked)
        Run(main, Sub()
                      Assert.Equal(1, main.MdiChildren.Length)
                      Assert.StartsWith("Wave Form", main.MdiChildren(0).Text)
                      Assert.Same(main.MdiChildren(0), ActiveForm1)
                      Assert.Equal(4096, DefaultPoints)
                  End Sub)
    End Sub
End Class
