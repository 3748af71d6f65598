Public Class frmStats
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code"

    ''' <summary>
    ''' The base Form is set up first, then InitializeComponent creates the controls, including
    ''' cmdClose, whose Click event the handler below is wired to.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

#End Region

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        ' Closing the form ends its display.
        Close()
    End Sub

    Private Sub frmStats_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

End Class
