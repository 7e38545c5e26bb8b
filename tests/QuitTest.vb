Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

' In a test process of its own: "Beenden" in the tray menu ends the server and the program.
Public Class QuitTest
    <Fact>
    Public Sub BeendenStopsServerAndProgram()
        Start()
        Dim clicked = GetType(ToolStrip).GetMethod("OnItemClicked", BindingFlags.NonPublic Or BindingFlags.Instance)
        Form.Invoke(Sub() clicked.Invoke(Form.traymenu, {New ToolStripItemClickedEventArgs(Form.close_item)}))
        Assert.False(Form.loop_act)
        Assert.True(Form.thread.Join(5000))
        Assert.True(Main.Join(5000))
        Assert.True(Form.IsDisposed)
    End Sub
End Class
