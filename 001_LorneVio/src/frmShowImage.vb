''' <summary>
''' Displays a product image in a form centred on a screen point. Callers set Position before the
''' form loads, since the Load handler places the window from the stored X and Y. ProductCode fills
''' the caption. Filename shows the image, scaled down when it exceeds the picture box, or shows the
''' no-image label when the file does not exist.
''' </summary>
Public Class frmShowImage
    Private X As Integer
    Private Y As Integer

    Public WriteOnly Property Position() As System.Drawing.Point
        Set(ByVal value As System.Drawing.Point)
            X = value.X
            Y = value.Y
        End Set
    End Property

    Public WriteOnly Property ProductCode() As String
        Set(ByVal value As String)
            Me.Text = ("Product Code: " & value)
        End Set
    End Property

    Public WriteOnly Property Filename() As String
        Set(ByVal value As String)
            If IO.File.Exists(value) Then
                Dim loadedImage As Image = System.Drawing.Image.FromFile(value)

                ' Scaling happens if either dimension is too large. Smaller images are shown at
                ' their original size.
                If (Me.pctProductImage.Size.Height < loadedImage.Size.Height) Or _
                 (Me.pctProductImage.Size.Width < loadedImage.Size.Width) Then
                    Dim imageSize As Size = GetScaledImageDimension(loadedImage.Size.Width, _
                                                                    loadedImage.Size.Height, _
                                                                    Me.pctProductImage.Size.Width, _
                                                                    Me.pctProductImage.Size.Height)
                    Dim resizedImage As Bitmap = New Bitmap(loadedImage, imageSize.Width, imageSize.Height)
                    Me.pctProductImage.Image = resizedImage
                    ' The scaled Bitmap holds its own pixels, so the source image can be released.
                    loadedImage.Dispose()
                Else
                    Me.pctProductImage.Image = loadedImage

                End If
                Me.pctProductImage.Visible = True
                Me.lblNoImage.Visible = False
                Me.pctProductImage.Invalidate()
                Me.pctProductImage.Refresh()
            Else
                Me.pctProductImage.Visible = False
                Me.lblNoImage.Visible = True
            End If
        End Set
    End Property

    Private Sub frmShowImage_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        ' Half sizes centre the form on the point. For example, X 100 with Width 300 gives Left
        ' -50, which is clamped to 0.
        Dim w As Integer = CInt(Width / 2)
        Dim h As Integer = CInt(Height / 2)
        Left = (X - w)
        If (Left < 0) Then
            Left = 0
        End If

        ' This check runs after the left clamp, so it wins when the form is wider than the screen.
        If (Left + Width) > Screen.PrimaryScreen.Bounds.Width Then
            Left = Screen.PrimaryScreen.Bounds.Width - Width
        End If


        Top = (Y - h)


        If (Top < 0) Then
            Top = 0
        End If

        If (Top + Height) > Screen.PrimaryScreen.Bounds.Height Then
            Top = Screen.PrimaryScreen.Bounds.Height - Height
        End If
    End Sub
End Class
