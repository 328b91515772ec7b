''' <summary>
''' Plays an about box that grows from its centre when opened, scrolls its text upward while open,
''' and shrinks back before closing. Load fills the text, hides it and sets OP. Timer2 then adds 20
''' pixels of width and 5 of height per tick until the form reaches maxx by maxy, shows the text and
''' clears OP. Timer1 scrolls only while neither OP nor CL is set. A key or click sets CL, and
''' Timer2 then shrinks the form until both sides are at most 35 and closes it.
''' </summary>
Public Class frmAbout
    Dim maxx As Integer = 377 : Dim maxy As Integer = 206
    Dim OP, CL As Boolean

    Private Sub frmAbout_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Timer1.Enabled = False
        Timer2.Enabled = False
        Timer1.Dispose()
        Timer2.Dispose()
        Me.Dispose()
        Me.Close()
    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Text1.Text = Application.ProductName & "  V " & Application.ProductVersion & vbCrLf
        Text1.Text += vbCrLf
        Text1.Text += "Copyright by" & vbCrLf
        Text1.Text += vbCrLf
        Text1.Text += "                  Galtavio GmbH" & vbCrLf
        Text1.Text += "                  Musterstrasse 1a" & vbCrLf
        Text1.Text += "                  D-12345 Example" & vbCrLf & vbCrLf
        Text1.Text += "Tel. : +49(0)1234 / 5678 - 0" & vbCrLf
        Text1.Text += "Fax : +49(0)1234 / 5678 - 32" & vbCrLf
        Text1.Text += vbCrLf
        Text1.Text += "eMail : info@scalecorp.example" & vbCrLf
        Text1.Text += "Home : www.scalecorp.example"
        Text1.Height = 21 * Text1.Font.SizeInPoints
        Text1.Top = Panel1.Height
        Logo.Top = Text1.Top + 80
        Logo.Visible = False
        Text1.Visible = False
        ' OP hands control to the opening growth in Timer2, so the text cannot scroll before the
        ' form is full size.
        OP = True
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        If Not OP And Not CL Then
            Text1.Top -= 1
            ' Once the text has scrolled wholly above the top edge, it starts again at
            ' Panel1.Height. The logo stays 80 pixels below the text's top.
            If Text1.Top < -Text1.Height Then Text1.Top = Panel1.Height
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
        Dim plusx As Integer = 20 : Dim plusy As Integer = 5

        If OP Then
            ' A key or click during the opening is dropped, because every growing tick clears CL.
            CL = False
            If Me.Width < maxx Then
                Me.Width += plusx
                ' Shifting by half the growth keeps the centre still: the width goes up by 20 and
                ' the left edge moves back by 10.
                Me.Left -= plusx / 2
            End If
            If Me.Height < maxy Then
                Me.Height += plusy
                Me.Top -= plusy / 2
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
            If Me.Width > 30 Then
                Me.Width -= plusx
                Me.Left += plusx / 2
            End If
            If Me.Height > 30 Then
                Me.Height -= plusy
                Me.Top += plusy / 2
            End If
            If Me.Width <= 35 And Me.Height <= 35 Then
                CL = False
                Me.Close()
            End If
        End If
    End Sub
End Class
