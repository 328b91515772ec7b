''' <summary>
''' About window that fades by moving Opacity 0.05 toward transparenz on each 50 ms tick.
''' </summary>
Public Class frmAboutNew
    Dim transparenz As Double
    Public autoclose As Boolean
    Dim autocount As Integer
    Dim reallyexit As Boolean = False

    Private Sub frmAboutNew_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated, Me.VisibleChanged
        ' Opacity caps at 1, so this target simply means fade fully in. Mono raises no Activated when
        ' a form is shown, so becoming visible starts the fade-in as well.
        transparenz = 100
    End Sub

    ''' <summary>
    ''' A close request is cancelled and starts a fade-out instead. The timer closes the form for
    ''' real once reallyexit is set.
    ''' </summary>
    Private Sub frmMAboutNew_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If reallyexit Then Exit Sub
        transparenz = 0
        e.Cancel = True
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        'Fade In Form 
        If transparenz > Opacity Then
            Opacity = Opacity + 0.05
        End If
        'Fade Out Form 
        If transparenz < Opacity Then
            Opacity = Opacity - 0.05
        End If
        If Opacity = 0 Then
            reallyexit = True
            Me.Close()
        End If
        ' With autoclose, fading out starts after 61 ticks, about 3 seconds.
        If autoclose Then autocount += 1

        If autocount > 60 Then transparenz = 0


    End Sub

    Private Sub frmAboutNew_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        ' In autoclose mode Escape closes at once, without fading.
        If e.KeyCode = Keys.Escape Then
            If autoclose Then
                reallyexit = True
                Me.Close()
            Else
                transparenz = 0
            End If
        End If
    End Sub

    Private Sub frmAboutNew_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Button1.Visible = Not autoclose
        Label1.Text = Application.ProductName & "  V " & Application.ProductVersion
        text1.Text = vbCrLf & "Copyright by" & vbCrLf
        text1.Text += vbCrLf
        text1.Text += "Galtavio GmbH" & vbCrLf
        text1.Text += "Musterstrasse 1a" & vbCrLf
        text1.Text += "D-12345 Example" & vbCrLf & vbCrLf
        text1.Text += "Tel. : +49(0)1234 / 5678 - 0" & vbCrLf
        text1.Text += "Fax : +49(0)1234 / 5678 - 32" & vbCrLf
        text1.Text += vbCrLf
        text1.Text += "eMail : info@scalecorp.example" & vbCrLf
        text1.Text += "Home : www.scalecorp.example"
        ' Load runs again each time the dialog is shown, so the links of the last showing go first.
        text1.Links.Clear()
        ' Link offsets count characters in the text built above, so any change to that text must
        ' move them.
        text1.Links.Add(140, 22, "mailto:info@scalecorp.example")
        text1.Links.Add(171, 21, "http://www.scalecorp.example")

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        transparenz = 0
    End Sub

    Private Sub text1_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles text1.LinkClicked
        System.Diagnostics.Process.Start(e.Link.LinkData.ToString())
    End Sub
End Class
