Imports DALVIREN

Public Class DalvirenStartTests
    Inherits WindowTest
    <Fact>
    Public Sub StartOpensConnectionDialogAndDemoOkOpensMainForm1()
        ' StartProgram only queues the entry point on the shared UI thread and returns at once, so
        ' the connection dialog is found by polling rather than assumed to be open.
        StartProgram(GetType(frmVISAConn).Assembly)
        Dim conn = Find(Of frmVISAConn)()
        Run(conn, Sub()
                      ' With the Demo resource chosen, the test expects the main form to run in
                      ' test mode and to keep this same dialog as its connection.
                      Ctl(Of ListBox)(conn, "availableResourcesListBox").SelectedItem = "Demo"
                      conn.ModelNameComboBox.SelectedItem = "DALVIREN-2100"
                      Ctl(Of Button)(conn, "btnOK").PerformClick()
                  End Sub)
        Dim main = Find(Of MainForm1)()
        Run(main, Sub()
                      Assert.True(main.bTestMode)
                      Assert.Same(conn, main.oConn)
                      Assert.Equal("DALVIREN-2100", main.DeviceName)
                      ' Captions are trimmed and menu ampersands removed, so padding and
                      ' access-key markers do not break the comparison.
                      Assert.Equal({"Basic", "Sequence", "Simulate"}, main.TabControl1.TabPages.Cast(Of TabPage).Select(Function(t) t.Text.Trim()).ToArray())
                      Assert.Equal({"File", "Memory", "Status", "Tool", "About"}, main.MenuStrip1.Items.Cast(Of ToolStripItem).Select(Function(i) i.Text.Replace("&", "")).ToArray())
                  End Sub)
    End Sub
End Class
