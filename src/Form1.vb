Public Class Form1
    Dim areaSettings As New TwainDotNet.AreaSettings(TwainDotNet.TwainNative.Units.Centimeters, 0.1F, 5.7F, 2.6999998F, 8.299999F) 'Tarama genişligi mm ve tarama kalınlığı
    Private WithEvents twain As TwainDotNet.Twain 'Tarama için TwainDotNet kütüphanesine ihtiyacımız var
    Dim settings As TwainDotNet.ScanSettings 'twain icin tarama ayarlari
    Private images As New List(Of Bitmap) 'Taranan sayfalar
    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            twain = New TwainDotNet.Twain(New TwainDotNet.WinFroms.WinFormsWindowMessageHook(Me)) 'twain formunu projemize dahil ettik
            ' Scanning starts as soon as the form loads, with no user action.
            tarama()
        Catch
            MessageBox.Show(Err.Description)
            Me.Close()
        End Try
    End Sub
    Private Sub twain_TransferImage(ByVal sender As Object, ByVal e As TwainDotNet.TransferImageEventArgs) Handles twain.TransferImage
        Try
            ' Pages are appended in the order the scanner delivers them, and that order sets the
            ' file numbers.
            images.Add(e.Image)
        Catch
            MessageBox.Show(Err.Description)
            Me.Close()
        End Try
    End Sub

    Private Sub twain_ScanningComplete(ByVal sender As Object, ByVal e As TwainDotNet.ScanningCompleteEventArgs) Handles twain.ScanningComplete
        Try
            If e.Exception IsNot Nothing Then Throw e.Exception
            For s = 0 To images.Count - 1
                PictureBox1.Image = images.Item(s)
                ' Files are numbered from 1 in transfer order, so the first page becomes "1.pc".
                ' The content is JPEG despite the extension. The "tarama" folder must already
                ' exist, because Save does not create it and throws otherwise.
                PictureBox1.Image.Save(IO.Path.Combine(Application.StartupPath, "tarama", s + 1 & ".pc"), System.Drawing.Imaging.ImageFormat.Jpeg)
            Next
            ' Closing after the last save ends the run, so the form never waits for further input.
            Me.Close()

        Catch
            MessageBox.Show(Err.Description)
            Me.Close()
        End Try
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        tarama()
    End Sub
    Sub tarama()
        If twain.DefaultSourceName.ToString = "" Then twain.SelectSource() 'arama kaynağınızsekçili değilse , tarat dediginizde twee.DefaultSourceName.ToString on deger döndürür ve tarayıcı seçemezsiniz. Bu kodla tarayıcı seçenegini enjekte ediyoruz. Bunu yazmazsanız tarayıcı bulunamadı hatasını alırsınız.
        settings = New TwainDotNet.ScanSettings 'kullanıcı almek istediği orijinal belgeleri almak için scan fonksiyonuna aktarırız.
        settings.ShowProgressIndicatorUI = True 'Progress göstergesi tikleyin
        settings.UseDuplex = True 'Arkalı önlü tarama
        settings.ShouldTransferAllPages = True 'Hangisi sayfayı transfer edin ,bu söylenemez bürrandan tek bir sayfa da transfer başarılmaması sorunundan dolayı uzun uzadıya tartışıldı ve bu seçenek ile birden fazla sayfa transfer edileceği  açıka belirtilmesi gerektiği  sonucuna varıldı.
        Try
            Label2.Text = twain.DefaultSourceName
            twain.StartScanning(settings) ' Bu satırda scan düğmesini arayarak tarama işlemini başlatır.
        Catch ex As TwainDotNet.TwainException
            MessageBox.Show(ex.Message)
            Me.Close()
        End Try
    End Sub
End Class
