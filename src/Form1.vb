' Makes QR code images with QRCoder, shows them in the picture box and saves them beside the
' executable. On load, four lines are read from qrfile.nmi and turned into a UPI payment URI. That
' URI is rendered as a small QR code, saved as a JPEG in the qrfile folder, and then the form
' closes. Button1 encodes typed text at a larger scale into QRCODEIMAGE/QRCode.png. Button2 clears
' the text and the picture.
Imports QRCoder
Imports System.IO

Public Class Form1
    Dim qrGenerator As New QRCodeGenerator

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Try
            ' Trimming means input of only whitespace gets the error instead of an encoded blank.
            Dim qrText As String = txtqrname.Text.Trim()


            If String.IsNullOrEmpty(qrText) Then
                MessageBox.Show("Please enter text to generate QR Code", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return
            End If

            Dim qrGen As New QRCodeGenerator()
            Dim qrData As QRCodeData = qrGen.CreateQrCode(qrText, QRCodeGenerator.ECCLevel.L)
            Dim qrCodeObject As New QRCode(qrData)
            ' Each QR module is drawn 10 pixels square, so the image grows with the module count.
            Dim qrCodeImage As Bitmap = qrCodeObject.GetGraphic(10)
            ' The old bitmap is disposed before replacement to release its GDI handle.
            If picqrcode.Image IsNot Nothing Then picqrcode.Image.Dispose()
            picqrcode.Image = qrCodeImage

            Dim folderPath As String = System.IO.Path.Combine(System.Windows.Forms.Application.StartupPath(), "QRCODEIMAGE")
            If Not System.IO.Directory.Exists(folderPath) Then
                System.IO.Directory.CreateDirectory(folderPath)
            End If

            Dim qrImagePath As String = System.IO.Path.Combine(folderPath, "QRCode.png")
            ' The fixed file name means each generation overwrites the previous file.
            qrCodeImage.Save(qrImagePath, Imaging.ImageFormat.Png)

            MessageBox.Show($"QR Code saved successfully to: {qrImagePath}", "Success", MessageBoxButtons.OK, MessageBoxIcon.Information)

        Catch ex As Exception
            MessageBox.Show($"Error generating QR Code: {ex.Message}", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        txtqrname.Clear()
        If picqrcode.Image IsNot Nothing Then picqrcode.Image.Dispose()
        picqrcode.Image = Nothing
    End Sub

    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' If the file is missing, FileMode.Open throws, the catch shows the message, and the
            ' form stays open.
            Dim reader As New IO.StreamReader(New System.IO.FileStream((Application.StartupPath & "\qrfile.nmi"), IO.FileMode.Open))
            reader.BaseStream.Seek(0, SeekOrigin.Begin)


            ' Lines are read by position, and ReadLine returns Nothing past the end of the file.
            Dim upaddress As String = reader.ReadLine()
            Dim payeename As String = reader.ReadLine()
            Dim qramount As String = reader.ReadLine()
            Dim filename As String = reader.ReadLine()


            reader.Close()


            ' Val keeps the leading number, so "150.50" becomes "150.5" and "abc" becomes "0". The
            ' invariant culture keeps a dot as the decimal separator.
            Dim paystring As String = "upi://pay?pa=" & upaddress & "&pn=" & Uri.EscapeDataString(If(payeename, "")) & "&am=" & Val(qramount).ToString(Globalization.CultureInfo.InvariantCulture) & "&cu=INR"

            Dim qrGen As New QRCodeGenerator()
            Dim qrData As QRCodeData = qrGen.CreateQrCode(paystring, QRCodeGenerator.ECCLevel.L)
            Dim qrCodeObject As New QRCode(qrData)
            Dim qrCodeImage As Bitmap = qrCodeObject.GetGraphic(2)
            picqrcode.Image = qrCodeImage

            Dim folderPath As String = System.IO.Path.Combine(System.Windows.Forms.Application.StartupPath(), "qrfile")
            If Not System.IO.Directory.Exists(folderPath) Then
                System.IO.Directory.CreateDirectory(folderPath)
            End If

            ' A missing fourth line leaves filename as Nothing, and the name becomes ".jpg".
            Dim qrImagePath As String = System.IO.Path.Combine(folderPath, filename & ".jpg")
            qrCodeImage.Save(qrImagePath, Imaging.ImageFormat.Jpeg)

            Me.Close()

        Catch ex As Exception
            ' Err.Description carries the caught exception's message.
            MsgBox(Err.Description)
        End Try
    End Sub

    Private Sub txtqrname_TextChanged(sender As Object, e As EventArgs) Handles txtqrname.TextChanged

    End Sub
End Class
