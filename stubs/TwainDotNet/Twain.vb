' Stand-in for the TwainDotNet library and the scanner, which no registry here serves.
' The scanner's document feeder is the folder named by the environment variable TWAIN_SCANNER:
' its files, in ordinal name order, are the pages; the source's name is the folder's name.
Public Class Twain
    Private ReadOnly messageHook As WinFroms.WinFormsWindowMessageHook
    Private feeder As String = ""

    Public Event TransferImage As EventHandler(Of TransferImageEventArgs)
    Public Event ScanningComplete As EventHandler(Of ScanningCompleteEventArgs)

    Public Sub New(messageHook As WinFroms.WinFormsWindowMessageHook)
        Me.messageHook = messageHook
    End Sub

    ' "" until a source is selected: the stand-in keeps no default between runs.
    Public ReadOnly Property DefaultSourceName As String
        Get
            If feeder = "" Then Return ""
            Return New IO.DirectoryInfo(feeder).Name
        End Get
    End Property

    ' Stands for the source dialog: selects the attached scanner, if there is one.
    Public Sub SelectSource()
        Dim folder = Environment.GetEnvironmentVariable("TWAIN_SCANNER")
        If folder <> "" AndAlso IO.Directory.Exists(folder) Then feeder = folder
    End Sub

    ' Returns at once; the pages and then ScanningComplete arrive on the form's message loop.
    Public Sub StartScanning(settings As ScanSettings)
        If feeder = "" Then Throw New TwainException("No scanner is attached: no TWAIN source is selected.")
        Dim pages = IO.Directory.GetFiles(feeder)
        Array.Sort(pages, StringComparer.Ordinal)
        ' A page that can't be read stands for a transfer error: the scan ends with it.
        messageHook.Form.BeginInvoke(Sub()
                                         Try
                                             For Each page In pages
                                                 RaiseEvent TransferImage(Me, New TransferImageEventArgs(New Bitmap(page)))
                                             Next
                                         Catch ex As Exception
                                             RaiseEvent ScanningComplete(Me, New ScanningCompleteEventArgs(ex))
                                             Return
                                         End Try
                                         RaiseEvent ScanningComplete(Me, New ScanningCompleteEventArgs(Nothing))
                                     End Sub)
    End Sub
End Class

Public Class ScanSettings
    Public Property ShowProgressIndicatorUI As Boolean
    Public Property UseDuplex As Boolean
    Public Property ShouldTransferAllPages As Boolean
End Class

' The stand-in scanner hands on whole pages: it crops to no area.
Public Class AreaSettings
    Public Sub New(units As TwainNative.Units, top As Single, left As Single, bottom As Single, right As Single)
    End Sub
End Class

Namespace TwainNative
    Public Enum Units
        Centimeters
    End Enum
End Namespace

Public Class TransferImageEventArgs
    Inherits EventArgs
    Public ReadOnly Property Image As Bitmap

    Public Sub New(image As Bitmap)
        Me.Image = image
    End Sub
End Class

Public Class ScanningCompleteEventArgs
    Inherits EventArgs
    ' The transfer error that ended the scan, or Nothing.
    Public ReadOnly Property Exception As Exception

    Public Sub New(exception As Exception)
        Me.Exception = exception
    End Sub
End Class

Public Class TwainException
    Inherits Exception

    Public Sub New(message As String)
        MyBase.New(message)
    End Sub
End Class
