'The Add Rule window.
Public Class AddRuleTests

    ''' <summary>
    ''' An empty text shows the warning, keeps the window open and saves nothing. One rule of each
    ''' kind is then added, and a cancelled fourth adds none. That leaves four list entries,
    ''' counting &lt;Other&gt;.
    ''' </summary>
    <Fact> Public Sub AddingARuleOfEachKindShowsItAndAnEmptyTextIsRefused()
        Reset()
        RunDocWatcher(Sub()
                          Dim form As frmDocWatcher = docWatcherForm
                          form.btnAdd.PerformClick()
                          ' Answer is armed before the click because the message box blocks until
                          ' its OK is pressed.
                          Answer("OK")
                          form.addWindow.btnAdd.PerformClick()
                          Assert.Equal("Add Rule", LastDialog)
                          Assert.True(form.addWindowOpen)
                          ' Nothing means the FileAssociations section holds no keys yet.
                          Assert.Null(GetAllSettings("DocWatcher", "FileAssociations"))

                          form.addWindow.txtRule.Text = "pdf"
                          form.addWindow.btnAdd.PerformClick()
                          form.btnAdd.PerformClick()
                          form.addWindow.txtRule.Text = "Invoice"
                          form.addWindow.optStartsWith.Checked = True
                          form.addWindow.btnAdd.PerformClick()
                          form.btnAdd.PerformClick()
                          form.addWindow.txtRule.Text = "report"
                          form.addWindow.optContains.Checked = True
                          form.addWindow.btnAdd.PerformClick()
                          form.btnAdd.PerformClick()
                          form.addWindow.txtRule.Text = "never"
                          form.addWindow.btnCancel.PerformClick()

                          Dim rules As Object() = form.lstAssociationsType.Items.Cast(Of Object).ToArray
                          Assert.Equal(4, rules.Length)
                          Assert.Contains("pdf", rules)
                          Assert.Contains("[S]Invoice", rules)
                          Assert.Contains("[A]report", rules)
                      End Sub)
    End Sub

End Class
