Imports System.Collections.Generic

''' <summary>
''' Scales controls and fonts by the form's size relative to the size recorded at construction.
''' </summary>
Public Class clsResizer
    Private ox, oy, menu As Long
    Public f As Form
    Sub New(ByRef f As Form, Optional ByVal Width As Integer = 0, Optional ByVal Height As Integer = 0)
        Me.f = f
        AddHandler f.Resize, AddressOf Me.ResizeEnd
        ' Bordered forms lose 35 pixels of height, which is kept out of the vertical ratio.
        If f.FormBorderStyle > 0 Then menu = 35
        If Width > 0 Then ox = Width Else ox = f.Width
        If Height > 0 Then oy = Height - menu Else oy = f.Height - menu
        ' Two levels of controls are recorded here, keyed by Name; deeper ones are recorded by
        ' rezize when it first reaches them, still unscaled, in the ResizeEnd call below. A
        ' repeated name makes Add throw.
        For Each cc As Control In f.Controls
            If cc.Name IsNot Nothing Then
                include.Add(cc.Name, New coordinates(cc.Left, cc.Top, cc.Width, cc.Height, cc.Font))
            End If
            For Each k As Control In cc.Controls
                If k.Name IsNot Nothing Then
                    include.Add(k.Name, New coordinates(k.Left, k.Top, k.Width, k.Height, k.Font))
                End If
            Next
        Next


        ' Applies the scale at once, so a Width or Height base passed in takes effect immediately.
        ResizeEnd(f, Nothing)
    End Sub
    Dim include As New SortedList(Of String, coordinates)
    Private Sub rezize(ByRef o As Control, ByVal fx As Single, ByVal fy As Single)
        ' A shown control stays hidden while it and its children change, so it is not repainted at
        ' every step. A control that does not show (hidden by the program, or under a parent hidden
        ' here) is left as it is, so it shows again with its parent only if it did before.
        Dim shown As Boolean = o.Visible
        If shown Then o.Visible = False
        For Each c As Control In o.Controls
            If c.Name <> Nothing AndAlso c.Name <> String.Empty Then
                rezize(c, fx, fy)
            End If
        Next

        If o.Name <> Nothing AndAlso o.Name <> String.Empty Then
            If Not include.ContainsKey(o.Name) Then include.Add(o.Name, New coordinates(o.Left, o.Top, o.Width, o.Height, o.Font))
            Dim cc As Font = include(o.Name).controlfont
            o.Width = include(o.Name).width * fx
            o.Height = include(o.Name).height * fy
            o.Left = include(o.Name).x * fx
            o.Top = include(o.Name).y * fy

            ' Font size follows only the vertical factor, so 1.5 turns 8 pt into 12 pt. A size of
            ' zero is skipped. The font made by the previous resize is disposed; the recorded one
            ' is kept.
            Dim old As Font = o.Font
            If cc IsNot Nothing AndAlso cc.Size * fy > 0 Then o.Font = New Font(cc.Name, cc.Size * fy, cc.Style)
            If old IsNot cc AndAlso old IsNot o.Font Then old.Dispose()
        End If

        If shown Then o.Visible = True

    End Sub
    Private Sub ResizeEnd(ByVal sender As Object, ByVal e As EventArgs)
        Dim f As Form = CType(sender, Form)
        ' Factors are taken against the stored originals, so repeated resizes never compound.
        Dim fx As Single = f.Width / ox
        Dim fy As Single = (f.Height - menu) / oy

        For Each cc As Control In sender.Controls
            rezize(cc, fx, fy)
        Next

    End Sub

End Class

Public Class coordinates
    Public x, y, width, height As Integer
    Public controlfont As Font

    Sub New(ByVal x As Integer, ByVal y As Integer, ByVal width As Integer, ByVal height As Integer, ByVal controlfont As Font)
        Me.x = x
        Me.y = y
        Me.height = height
        Me.width = width
        Me.controlfont = controlfont
    End Sub
End Class
