Public Class Overlay
    Public Sub New(ByVal prnt As Form, ByVal frm As Form, ByVal op As Integer)

        ' Tomar una captura de lo que hay detrás del ventana.
        Dim img = ShotFrm(prnt, op)
        frm.FormBorderStyle = FormBorderStyle.None
        frm.ShowInTaskbar = False
        frm.ShowIcon = False
        ' A top-level form cannot be added to Controls, so this must come before the Add.
        frm.TopLevel = False
        frm.Dock = DockStyle.Fill
        frm.BackgroundImage = img
        prnt.Controls.Add(frm)
        frm.Show()
        ' New controls sit behind existing ones; this puts the overlay on top of them.
        frm.BringToFront()
    End Sub
    Private Function ShotFrm(ByVal theform As Form, ByVal op As Integer) As Bitmap


        Dim bmp As New Bitmap(theform.Width, theform.Height)

        'Dibujar la captura. 
        Using gr As Graphics = Graphics.FromImage(bmp)
            gr.CopyFromScreen(theform.PointToScreen(New Point(0, 0)),
                       New Point(0, 0),
                       New Size(theform.Width, theform.Height))
        End Using

        ' Oscurecer la imagen. El valor op corresponde al alfa
        ' y puede tomar valores entre 0 y 255.
        Using gr As Graphics = Graphics.FromImage(bmp), brush As New SolidBrush(Color.FromArgb(op, Color.Black))
            ' Alpha outside 0 to 255 throws; for example, 128 darkens the capture by about half.
            gr.FillRectangle(brush, theform.DisplayRectangle)
        End Using

        Return bmp
    End Function
End Class
