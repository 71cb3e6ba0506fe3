''' <summary>
''' The list picker ClsParser.GetListData opens. The caller fills sNames, their definitions in
''' sDefines and the default, and reads the choice from sResult after OK: the picked names,
''' joined with sSep, or "" when none is picked.
''' </summary>
Public Class frmGetList
    Public sNames() As String
    Public sDefines() As String
    Public sDefault As String
    Public sSep As String
    Public bMultiple As Boolean
    Public sResult As String = ""

    Private Sub DoInit()
        lbItems.SelectionMode = If(bMultiple, SelectionMode.MultiExtended, SelectionMode.One)
        lbItems.Items.Clear()
        lbItems.Items.AddRange(sNames)
        If lbItems.Items.Contains(sDefault) Then lbItems.SelectedItem = sDefault
        DoShowDefine()
    End Sub

    Private Sub DoShowDefine()
        If lbItems.SelectedIndex >= 0 Then
            txtDefine.Text = sDefines(lbItems.SelectedIndex)
        Else
            txtDefine.Text = ""
        End If
    End Sub

    Private Sub DoSave()
        sResult = String.Join(sSep, lbItems.SelectedItems.Cast(Of String)())
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub frmGetList_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        DoInit()
    End Sub

    Private Sub lbItems_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lbItems.SelectedIndexChanged
        DoShowDefine()
    End Sub

    Private Sub bbnOK_Click(sender As Object, e As EventArgs) Handles bbnOK.Click
        DoSave()
    End Sub
End Class
