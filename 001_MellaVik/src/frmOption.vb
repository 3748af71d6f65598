' Shows a question with choice buttons that the caller adds, and hands back the text of the button
' the user clicks. The caller calls SetQuestion and then CreateButton once per choice, and shows
' the form. A click stores that button's text, removes the buttons and hides the form. The caller
' then reads Result and Remember.
Partial Public Class frmOption
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Holds one empty slot after the last button, so the array's upper bound equals the number of
    ''' buttons.
    ''' </summary>
    Private btnButtons() As Button
    Private Clicktext As String

    Public Sub SetQuestion(ByVal question As String)
        lblQuestion.Text = question
    End Sub

    ''' <summary>
    ''' Reading this clears the stored text, so only the first read after a click returns it, and
    ''' later reads give an empty string.
    ''' </summary>
    Public ReadOnly Property Result() As String
        Get
            Dim Temp As String = Clicktext
            Clicktext = ""
            Return Temp
        End Get
    End Property

    Public ReadOnly Property Remember() As Boolean
        Get
            ' Any check state other than Unchecked converts to True.
            Return chkRemember.CheckState
        End Get
    End Property

    Public Sub Clearbuttons()
        Dim Count As Integer
        For Count = 0 To btnButtons.GetUpperBound(0) - 1
            Controls.Remove(btnButtons(Count))
        Next
        ' Count is now the number of buttons; the rows that CreateButton added below the first one
        ' are given back.
        If Count > 0 Then Height -= btnButtons(Count - 1).Top - btnButtons(0).Top
        ReDim btnButtons(0)
    End Sub

    Private Sub frmOption_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Clearbuttons()
        chkRemember.CheckState = CheckState.Unchecked
    End Sub

    Public Sub CreateButton(ByVal text As String)
        Dim Count As Short
        Dim X, Y As Integer
        Try
            ' On the first call the array is Nothing, so this throws and the Catch starts a
            ' two-slot array with the button in slot 0.
            Count = btnButtons.GetUpperBound(0)
            ReDim Preserve btnButtons(btnButtons.GetUpperBound(0) + 1)
        Catch ex As Exception
            Count = 0
            ReDim btnButtons(1)
        End Try
        btnButtons(Count) = New Button
        With btnButtons(Count)
            .Text = text
            .Size = New Size(78, 23)
            .FlatStyle = FlatStyle.Popup
            AddHandler .Click, AddressOf btnButtons_Click
        End With
        Controls.AddRange(btnButtons)
        If Count = 0 Then
            X = 10
            Y = 46
        Else
            X = btnButtons(Count - 1).Location.X + btnButtons(Count - 1).Width + 5
            Y = btnButtons(Count - 1).Location.Y
        End If
        ' With 78-pixel buttons and 5-pixel gaps, the first row holds X 10, 93, 176, 259 and 342,
        ' and a sixth button would start at 425, so it wraps to X 12.
        If X > 342 Then
            X = 12
            Y = btnButtons(Count - 1).Location.Y + btnButtons(Count - 1).Height + 5
            Height += btnButtons(Count).Height + 5
        End If
        btnButtons(Count).Location = New Point(X, Y)
    End Sub

    Private Sub btnButtons_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Clicktext = sender.Text
        Clearbuttons()
        ' Hiding rather than closing leaves the form for the caller to read Result and Remember.
        Hide()
    End Sub

    Private Sub frmOption_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
    End Sub
End Class
