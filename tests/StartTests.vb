''' <summary>
''' Checks the main form as application startup creates it: OnCreateMainForm is called through
''' reflection on the application object, and the form is read from MainForm without running the
''' message loop.
''' </summary>
Public Class StartTests
    Inherits FormTest

    <Fact>
    Sub Start_shows_the_main_form_with_its_toolbar_and_saving_disabled()
        Dim App As Object = CalneRio.My.MyProject.Application
        Dim Base As Type = GetType(Microsoft.VisualBasic.ApplicationServices.WindowsFormsApplicationBase)
        Base.GetMethod("OnCreateMainForm", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(App, Nothing)
        Using frm As frmContent = Base.GetProperty("MainForm", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(App)
            frm.Show()
            Application.DoEvents()
            Assert.Equal("CALDATEC Table Editor", frm.Text)
            Assert.True(frm.ToolStrip1.Visible)
            ' Only buttons that show text are listed, in toolbar order; image-only buttons are
            ' skipped.
            Assert.Equal({"Open xml", "Open Db", "Save", "Saveas", "Read Current Dir", "Read Folder"},
                         From i As ToolStripItem In frm.ToolStrip1.Items Where TypeOf i Is ToolStripButton And i.DisplayStyle <> ToolStripItemDisplayStyle.Image Select i.Text)
            ' With no data open, neither save button is enabled and there is no tab.
            Assert.False(frm.ToolStripButtonSave.Enabled)
            Assert.False(frm.ToolStripButtonSaveas.Enabled)
            Assert.Equal(0, frm.TabControlData1.TabCount)
        End Using
    End Sub
End Class
