''' <summary>
''' Shows an animated about dialog whose text and logo appear only after the window has grown to
''' full size. The load handler builds the text, hides the text and logo, and sets OP. Timer2 then
''' widens and heightens the window around its centre until it reaches maxx by maxy, reveals both
''' and clears OP. Timer1 scrolls them upward in a loop while neither OP nor CL is set. A key press
''' or click sets CL, and Timer2 shrinks the window until both sides are at most 35 pixels, then
''' closes and disposes it.
''' </summary>
Public Class frmAboutTelbevel
    Dim maxx As Integer = 400
    Dim maxy As Integer = 206
    Dim OP As Boolean ' Dialog is opening
    Dim CL As Boolean ' Dialog is closing

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Text1.Text = Application.ProductName & "  V " & Application.ProductVersion & Chr(13) & Chr(10)
        Text1.Text = Text1.Text & Chr(13) & Chr(10)
        Text1.Text = Text1.Text & "Copyright by" & Chr(13) & Chr(10)
        Text1.Text = Text1.Text & Chr(13) & Chr(10)

        Text1.Text = Text1.Text & "                  Telbevel Industrieanlagen GmbH" & Chr(13) & Chr(10)
        Text1.Text = Text1.Text & "                  Musterstraße 1" & Chr(13) & Chr(10)
        Text1.Text = Text1.Text & "                  D-12345 Musterstadt" & Chr(13) & Chr(10) & Chr(13) & Chr(10)

        Text1.Text = Text1.Text & "Tel. : +49(0)1234 / 567 - 0" & Chr(13) & Chr(10)
        Text1.Text = Text1.Text & "Fax : +49(0)1234 / 567 - 0" & Chr(13) & Chr(10)
        Text1.Text = Text1.Text & Chr(13) & Chr(10)
        Text1.Text = Text1.Text & "eMail : info@company.example" & Chr(13) & Chr(10)
        Text1.Text = Text1.Text & "Home : www.company.example"

        ' The height follows the font size, so a 9-point font gives 189.
        Text1.Height = 21 * Text1.Font.SizeInPoints

        ' Starting at the panel's height puts the text below the panel, so it scrolls in from the
        ' bottom.
        Text1.Top = Panel1.Height
        Logo.Top = Text1.Top + 80
        Logo.Visible = False
        Text1.Visible = False
        OP = True
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        If OP = False And CL = False Then
            Text1.Top = Text1.Top - 1
            ' Once the whole block is above the top, it wraps to the bottom. With a height of 189,
            ' this happens when Top reaches -190.
            If Text1.Top < (0 - Text1.Height) Then
                Text1.Top = Panel1.Height
            End If
            Logo.Top = Text1.Top + 80
        End If
    End Sub

    Private Sub frmAbout_Keydown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        CL = True
    End Sub

    Private Sub frmAbout_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseClick, Me.Click, Panel1.Click, Text1.Click
        CL = True
    End Sub

    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        Dim plusx As Integer = 20
        Dim plusy As Integer = 5
        If OP Then
            ' Clearing CL here discards any close request made while the window is still growing.
            CL = False
            ' The width grows by 20 per tick without clamping, so it can overshoot maxx.
            If Me.Width < maxx Then
                Me.Width = Me.Width + plusx
                Me.Left = Me.Left - plusx / 2
            End If
            If Me.Height < maxy Then
                Me.Height = Me.Height + plusy
                ' plusy / 2 is 2.5, so Top is rounded on assignment and the vertical centering can
                ' drift by a pixel.
                Me.Top = Me.Top - plusy / 2
            End If

            If Me.Width >= maxx And Me.Height >= maxy Then
                Text1.Top = Panel1.Height
                Logo.Top = Text1.Top + 80
                Logo.Visible = True
                Text1.Visible = True
                OP = False
            End If
        End If

        If CL Then
            OP = False
            ' The height drops by 5 from 206, so it reaches 31 after 35 ticks. That already meets
            ' the 35 limit below.
            If Me.Width > 30 Then
                Me.Width = Me.Width - plusx
                Me.Left = Me.Left + plusx / 2
            End If

            If Me.Height > 30 Then
                Me.Height = Me.Height - plusy
                Me.Top = Me.Top + plusy / 2
            End If

            If Me.Width <= 35 And Me.Height <= 35 Then
                CL = False
                Me.Close()
                Me.Dispose()
            End If
        End If
    End Sub

End Class
