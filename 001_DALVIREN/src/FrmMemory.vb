Public Class FrmMemory
    Inherits System.Windows.Forms.Form
    Public iMemNo As Integer
    Public iDo As Integer = 1
    Public Property MemNo As Integer
        Get
            Return iMemNo
        End Get
        Set(ByVal value As Integer)
            iMemNo = value
        End Set
    End Property
    Private Sub FrmMemory_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub BtnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnOK.Click
        iDo = 1
        ' The control coerces input to 0–9; CInt rounds halves to even, so 2.5 gives 2.
        iMemNo = CInt(rangeMemory.Value)
        ' Closing a form shown with ShowDialog only hides it (and, under Mono, re-enables the
        ' other windows, which Hide leaves disabled), so the caller can still read iMemNo and iDo.
        Me.Close()
    End Sub

    Private Sub BtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancel.Click
        ' iMemNo stays unchanged; check iDo first.
        iDo = 0
        Me.Close()
    End Sub

    Public Sub New(ByVal Title As String)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        Text = Title
        ' Add any initialization after the InitializeComponent() call.

    End Sub
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
    Private Sub Label1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label1.Click

    End Sub
End Class
