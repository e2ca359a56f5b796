Public Class MetaDataUpdateForm


    Dim _CurrentCopyright As String
    Dim _CurrentTitle As String
    Dim _CurrentSubject As String
    Dim _CurrentComment As String

    Public Sub New(CurrentCopyright As String, CurrentTitle As String, CurrentComment As String, CurrentSubject As String)

        ' This call is required by the designer.
        InitializeComponent()

        _CurrentCopyright = CurrentCopyright
        _CurrentTitle = CurrentTitle
        _CurrentSubject = CurrentSubject
        _CurrentComment = CurrentComment

    End Sub

    Private Sub MetaDataUpdateForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Me.StartPosition = FormStartPosition.CenterParent
        Me.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.AcceptButton = btnOK
        Me.CancelButton = btnCancel
        Me.ControlBox = False


        ' The text boxes are filled here rather than in the constructor, so they hold the current
        ' values only once the form has loaded.
        tbCopyright.Text = _CurrentCopyright
        tbTitle.Text = _CurrentTitle
        tbSubject.Text = _CurrentSubject
        tbComment.Text = _CurrentComment


    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Public ReadOnly Property NewTitle As String
        Get
            Return tbTitle.Text
        End Get
    End Property

    Public ReadOnly Property NewComment As String
        Get
            Return tbComment.Text
        End Get
    End Property

    Public ReadOnly Property NewSubject As String
        Get
            Return tbSubject.Text
        End Get
    End Property

    Public ReadOnly Property NewCopyright As String
        Get
            Return tbCopyright.Text
        End Get
    End Property

End Class
