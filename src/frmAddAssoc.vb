''' <summary>
''' Collects the text of one new rule and saves it as an empty-valued key under FileAssociations.
''' The key gets a prefix of [S] for starts-with or [A] for contains, with no prefix for an
''' extension rule. CSTFA in the main module parses these prefixes back.
''' </summary>
Public Class frmAddAssoc
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

#End Region

    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        If txtRule.Text = "" Then
            MsgBox("Please enter the text of the rule.", MsgBoxStyle.Exclamation, "Add Rule")
            Exit Sub
        End If

        Dim key As String = txtRule.Text
        If optStartsWith.Checked Then
            key = "[S]" & key
        ElseIf optContains.Checked Then
            key = "[A]" & key
        End If
        ' The value stays empty because the rule's directories go in a subsection named by this
        ' key.
        SaveSetting("DocWatcher", "FileAssociations", key, "")
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub
End Class
