''' <summary>
''' These tests drive Form1 end to end. A helper shows the form while a timer closes every other
''' open form and records its caption, and another helper reads QR images back with ZXing. Each test
''' clicks buttons found by control name and checks the captions, the picture box and any saved
''' file. One test instead runs the built program under mono in a temporary copy of the output
''' folder, with a qrfile.nmi beside it, and expects the program to save a UPI payment QR and exit
''' on its own.
''' </summary>
Public Class Form1Tests

    ' Reads the QR in an image, as a phone would.
    Private Function Decode(image As Image) As String
        ' Decodes a copy scaled to four times each side; if no code is found the result is Nothing
        ' and reading Text throws.
        Return New ZXing.BarcodeReader().Decode(New Bitmap(image, image.Width * 4, image.Height * 4)).Text
    End Function

    ' Runs act, closing each message box it opens; gives their captions.
    Private Function Messages(act As Action) As List(Of String)
        Dim seen As New List(Of String)
        ' This Windows Forms timer ticks on the UI thread, so it can close the boxes while act
        ' sits in their modal loops.
        Dim boxes As New Timer With {.Interval = 100}
        AddHandler boxes.Tick, Sub()
                                   ' ToList takes a snapshot because closing a form changes
                                   ' OpenForms during the loop.
                                   For Each box As Form In Application.OpenForms.Cast(Of Form).ToList()
                                       If Not TypeOf box Is QR.Form1 Then seen.Add(box.Text) : box.Close()
                                   Next
                               End Sub
        boxes.Start()
        act()
        boxes.Stop()
        Return seen
    End Function

    ' Form1 shown as the program shows it; no qrfile.nmi lies beside the runner.
    Private Function Shown() As QR.Form1
        Dim form As New QR.Form1
        ' A missing startup file must raise exactly one box, captioned "QR".
        Assert.Equal({"QR"}, Messages(Sub() form.Show()))
        Return form
    End Function

    <Fact>
    Public Sub StartupFileSavesUpiQrAndCloses()
        Dim folder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(folder)
        Try
            For Each file As String In Directory.GetFiles(AppDomain.CurrentDomain.BaseDirectory)
                System.IO.File.Copy(file, Path.Combine(folder, Path.GetFileName(file)))
            Next
            ' The lines hold payee, name, "amount currency" and file name, so "250.75 INR" is
            ' expected as am=250.75&cu=INR, "My Shop" as My%20Shop, and the image as
            ' qrfile\bill.jpg.
            System.IO.File.WriteAllLines(Path.Combine(folder, "qrfile.nmi"), {"shop@upi", "My Shop", "250.75 INR", "bill"})
            Dim program As Process = Process.Start(New ProcessStartInfo("mono", "QR.exe") With {.WorkingDirectory = folder, .UseShellExecute = False})
            Dim closed As Boolean = program.WaitForExit(60000)
            ' Kills a hung run before the assertion fails, so the process does not outlive the
            ' test.
            If Not closed Then program.Kill()
            Assert.True(closed)
            Using saved As New Bitmap(Path.Combine(folder, "qrfile", "bill.jpg"))
                Assert.Equal("upi://pay?pa=shop@upi&pn=My%20Shop&am=250.75&cu=INR", Decode(saved))
            End Using
        Finally
            Directory.Delete(folder, True)
        End Try
    End Sub

    <Fact>
    Public Sub MissingStartupFileShowsErrorAndStaysOpen()
        Dim form As QR.Form1 = Shown()
        Assert.True(form.Visible)
        form.Close()
    End Sub

    <Fact>
    Public Sub GenerateShowsAndSavesQr()
        Dim form As QR.Form1 = Shown()
        Dim folder As String = Path.Combine(Application.StartupPath, "QRCODEIMAGE")
        Try
            form.Controls("txtqrname").Text = "Hello QR"
            Assert.Equal({"Success"}, Messages(Sub() CType(form.Controls("Button1"), Button).PerformClick()))
            Assert.Equal("Hello QR", Decode(CType(form.Controls("picqrcode"), PictureBox).Image))
            Using saved As New Bitmap(Path.Combine(folder, "QRCode.png"))
                Assert.Equal("Hello QR", Decode(saved))
            End Using
        Finally
            If Directory.Exists(folder) Then Directory.Delete(folder, True)
            form.Close()
        End Try
    End Sub

    <Fact>
    Public Sub GenerateRefusesBlankText()
        Dim form As QR.Form1 = Shown()
        ' Text of spaces only must count as blank, leaving no image set.
        form.Controls("txtqrname").Text = "   "
        Assert.Equal({"Error"}, Messages(Sub() CType(form.Controls("Button1"), Button).PerformClick()))
        Assert.Null(CType(form.Controls("picqrcode"), PictureBox).Image)
        form.Close()
    End Sub

    <Fact>
    Public Sub ClearEmptiesTextAndPicture()
        Dim form As QR.Form1 = Shown()
        Dim text As TextBox = form.Controls("txtqrname"), picture As PictureBox = form.Controls("picqrcode")
        text.Text = "Hello QR"
        Messages(Sub() CType(form.Controls("Button1"), Button).PerformClick())
        ' Removes the folder that the click created, leaving only the clearing to be checked.
        Directory.Delete(Path.Combine(Application.StartupPath, "QRCODEIMAGE"), True)
        CType(form.Controls("Button2"), Button).PerformClick()
        Assert.Equal("", text.Text)
        Assert.Null(picture.Image)
        form.Close()
    End Sub
End Class
