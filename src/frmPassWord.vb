Option Strict On
Option Explicit On

''' <summary>
''' システムパスワードの確認画面。OKは入力がPasswordと一致したときだけ閉じる。
''' </summary>
Public Class frmPassWord

#Region "エンティティ"

    ''' <summary>
    ''' 照合するパスワード
    ''' </summary>
    ''' <remarks></remarks>
    Private MstrPassword As String = String.Empty
    ''' <summary>
    ''' The caller sets this before showing the dialog, and cmdOK_Click compares the typed text
    ''' against it.
    ''' </summary>
    Public Property Password() As String
        Set(ByVal Value As String)
            MstrPassword = Value
        End Set
        Get
            Return (MstrPassword)
        End Get
    End Property

#End Region

#Region "コントロールイベント"

    ''' <summary>
    ''' OKボタン押下
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        ' String.Equals is an exact, case-sensitive ordinal match. A Nothing password counts as
        ' empty, so with no password set only an empty text box is accepted.
        If txtPassword.Text.Equals(If(MstrPassword, String.Empty)) Then
            ' Only this path returns OK from ShowDialog. On a mismatch the dialog stays open and
            ' DialogResult is left unchanged.
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Else
            MessageBox.Show(Me _
                            , "パスワードが違います。" _
                            , "パスワード確認" _
                            , MessageBoxButtons.OK _
                            , MessageBoxIcon.Warning)
            ' Selecting all the text and focusing the box lets the next attempt be typed over the
            ' wrong one.
            txtPassword.SelectAll()
            txtPassword.Select()
        End If
    End Sub

    ''' <summary>
    ''' キャンセルボタン押下
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        ' Cancel is returned whether or not anything was typed.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

#End Region

End Class
