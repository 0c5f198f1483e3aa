Option Strict On
''' <summary>
''' Settings dialog; each control writes straight to a shared setting as it changes, so there is no
''' separate save step on close.
''' </summary>
Public Class frmConfig

#Region "録音パスの変更"
    ''' <summary>
    ''' 画面項目の変更(録音パス関連)
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub butRecPath_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles butRecPath.Click
        Dim r As DialogResult

        Dim fb As New FolderBrowserDialog
        fb.SelectedPath = System.Environment.GetFolderPath(System.Environment.SpecialFolder.Personal)
        fb.ShowNewFolderButton = True
        fb.Description = "出力先フォルダの選択"
        r = fb.ShowDialog()
        ' Cancel leaves RecPath and the box unchanged.
        If r = DialogResult.OK Then
            RecPath = fb.SelectedPath
            txtRecPath.Text = RecPath
        End If
    End Sub

    ''' <summary>
    ''' 画面項目の変更(録音パス関連)
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub nudCut_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudCut.ValueChanged
        ' CByte cannot overflow only because nudCut is limited to 1..99 in the designer; raising
        ' its Maximum above 255 would make this throw.
        RecCut = CByte(nudCut.Value)
    End Sub

    ''' <summary>
    ''' 画面項目の変更(新規登録時のカット位置)
    ''' </summary>
    Private Sub nudDefoStart_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudDefoStart.ValueChanged
        DefoStart = CInt(nudDefoStart.Value)
    End Sub

    Private Sub nudDefoLength_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudDefoLength.ValueChanged
        DefoLength = CInt(nudDefoLength.Value)
    End Sub

    ''' <summary>
    ''' 画面項目の変更(録音パス関連)
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub rad_3_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rad_3.CheckedChanged
        txtRecPath.Enabled = rad_3.Checked
        butRecPath.Enabled = rad_3.Checked
    End Sub

    ''' <summary>
    ''' 画面項目の変更(録音パス関連)
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub txtRecPath_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtRecPath.LostFocus
        ' A typed folder that does not exist is ignored; RecPath keeps its previous value and the
        ' box is not reset.
        If Not System.IO.Directory.Exists(txtRecPath.Text) Then Exit Sub
        RecPath = txtRecPath.Text
    End Sub

    ''' <summary>
    ''' 画面項目の変更(録音パス関連)
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub rad_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rad_2.CheckedChanged, rad_1.CheckedChanged
        txtRecPath.Enabled = False
        butRecPath.Enabled = False
        ' This handler runs for both the radio that was cleared and the one that was set, so it
        ' can run twice per switch. IIf evaluates both XlPath and AppPath every time.
        ' When switching to the specified-folder option, RecPath and the box keep the current path.
        If rad_3.Checked = False Then RecPath = CStr(IIf(rad_1.Checked, XlPath, AppPath))
        If rad_3.Checked = False Then txtRecPath.Text = RecPath
    End Sub

    ''' <summary>
    ''' 画面項目の変更(自動更新関連)
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub chbAuto_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chbAuto.CheckedChanged
        Auto = chbAuto.Checked
    End Sub

    ''' <summary>
    ''' 項目に変更
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub chbSearchMess_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chbSearchMess.CheckedChanged
        SearchMess = chbSearchMess.Checked
    End Sub

    ''' <summary>
    ''' 録音開始
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub butLetsRec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butLetsRec.Click
        ' The dialog closes first, then the main form's record handler runs with this button as
        ' sender.
        Me.Close()
        frmMain.butRec_Click(sender, e)
    End Sub
#End Region

End Class
