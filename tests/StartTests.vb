Imports System.Reflection

Public Class StartTests
    Inherits TestBase

    <Fact>
    Public Sub MainFormThatTheApplicationMakesLoadsWithItsTrayIcons()
        Dim oApplication As New Global.PelriNex.My.MyApplication
        Dim oType As Type = GetType(Global.PelriNex.My.MyApplication)
        ' Runs the non-public OnCreateMainForm through reflection, as the application framework
        ' does at start, so MainForm is set without running the application.
        oType.GetMethod("OnCreateMainForm", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(oApplication, Nothing)
        ' The cast fails if the created form is not a dlgJournal.
        Dim oForm As dlgJournal = CType(oType.GetProperty("MainForm", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(oApplication), dlgJournal)
        oForm.Show()
        Assert.Equal("PrinoLio Outlook", oForm.Text)
        Assert.NotNull(oForm.notifyIconIdle.Icon)
        Assert.NotNull(oForm.NotifyIconWorking.Icon)
        ' Only the idle icon is checked as visible.
        Assert.True(oForm.notifyIconIdle.Visible)
    End Sub

End Class
