' Stand-in for the fingerprint reader's SDK (namespace DPUruNet), a device this machine does not
' have. Only the members this program calls. One simulated reader: a finger is put on it by
' dropping a PNG image into the folder Lector of the working directory; after CaptureAsync each file
' found there is taken once it reads as a whole image (read as 8-bit grey, then removed; one still being
' written stays for the next look) and handed to On_Captured through the
' SynchronizationContext current when CaptureAsync was called. The features of a capture are its
' image reduced to a 16 x 16 grid of mean grey levels, so the same image always gives the same Fmd;
' two Fmds match when their dissimilarity is under the caller's threshold.
Imports System.IO
Imports System.Linq
Imports System.Threading
Imports System.Xml.Linq

Namespace Global.DPUruNet

    Public Class Constants
        Public Enum ResultCode
            DP_SUCCESS = 0
            DP_DEVICE_FAILURE = 1
            DP_ENROLLMENT_NOT_SAME_FINGER = 96076080
        End Enum

        Public Enum CapturePriority
            DP_PRIORITY_COOPERATIVE = 2
        End Enum

        Public Enum CaptureProcessing
            DP_IMG_PROC_DEFAULT = 0
        End Enum

        Public Enum CaptureQuality
            DP_QUALITY_GOOD = 0
            DP_QUALITY_CANCELED = 1
        End Enum

        Public Class Formats
            Public Enum Fid
                ANSI = 1
            End Enum

            Public Enum Fmd
                ANSI = 1
            End Enum
        End Class
    End Class

    Public Class DataResult(Of T)
        Public Property ResultCode As Constants.ResultCode
        Public Property Data As T
    End Class

    Public Class Fid
        Public Class Fiv
            Public Property RawImage As Byte()
            Public Property Width As Integer
            Public Property Height As Integer
        End Class

        Public ReadOnly Property Views As New List(Of Fiv)
    End Class

    Public Class CaptureResult
        Public Property Data As Fid
        Public Property ResultCode As Constants.ResultCode
        Public Property Quality As Constants.CaptureQuality
    End Class

    Public Class Fmd
        Private Const Lado As Integer = 16
        Friend ReadOnly Rasgos As Byte()

        Friend Sub New(ByVal Rasgos As Byte())
            Me.Rasgos = Rasgos
        End Sub

        ' The image reduced to a Lado x Lado grid of mean grey levels.
        Friend Shared Function DeImagen(ByVal Vista As Fid.Fiv) As Fmd
            Dim Suma(Lado * Lado - 1) As Long, Cuenta(Lado * Lado - 1) As Long
            For Y As Integer = 0 To Vista.Height - 1
                For X As Integer = 0 To Vista.Width - 1
                    Dim Celda As Integer = (Y * Lado \ Vista.Height) * Lado + X * Lado \ Vista.Width
                    Suma(Celda) += Vista.RawImage(Y * Vista.Width + X)
                    Cuenta(Celda) += 1
                Next
            Next
            Return New Fmd(Enumerable.Range(0, Lado * Lado).Select(Function(C) CByte(If(Cuenta(C) = 0, 0, Suma(C) \ Cuenta(C)))).ToArray())
        End Function

        ' 0 for the same features, up to &H7FFFFFFF for the most different.
        Friend Function Disimilitud(ByVal Otra As Fmd) As Integer
            Dim Diferencia As Long = 0
            For I As Integer = 0 To Rasgos.Length - 1
                Diferencia += Math.Abs(CInt(Rasgos(I)) - CInt(Otra.Rasgos(I)))
            Next
            Return CInt(Diferencia * Integer.MaxValue \ (255L * Rasgos.Length))
        End Function

        Public Shared Function SerializeXml(ByVal Huella As Fmd) As String
            Return New XElement("Fmd", Convert.ToBase64String(Huella.Rasgos)).ToString()
        End Function

        Public Shared Function DeserializeXml(ByVal Xml As String) As Fmd
            Return New Fmd(Convert.FromBase64String(XElement.Parse(Xml).Value))
        End Function
    End Class

    Public Class FeatureExtraction
        Public Shared Function CreateFmdFromFid(ByVal Captura As Fid, ByVal Formato As Constants.Formats.Fmd) As DataResult(Of Fmd)
            Return New DataResult(Of Fmd) With {.Data = Fmd.DeImagen(Captura.Views(0))}
        End Function
    End Class

    Public Class Enrollment
        Private Const Umbral As Integer = Integer.MaxValue \ 100000

        ' The samples must be of one finger; the template is their mean.
        Public Shared Function CreateEnrollmentFmd(ByVal Formato As Constants.Formats.Fmd, ByVal Muestras As IEnumerable(Of Fmd)) As DataResult(Of Fmd)
            Dim Lista As List(Of Fmd) = Muestras.ToList()
            If Lista.Any(Function(M) M.Disimilitud(Lista(0)) >= Umbral) Then
                Return New DataResult(Of Fmd) With {.ResultCode = Constants.ResultCode.DP_ENROLLMENT_NOT_SAME_FINGER}
            End If
            Dim Media As Byte() = Enumerable.Range(0, Lista(0).Rasgos.Length).Select(Function(I) CByte(Lista.Sum(Function(M) CInt(M.Rasgos(I))) \ Lista.Count)).ToArray()
            Return New DataResult(Of Fmd) With {.Data = New Fmd(Media)}
        End Function
    End Class

    Public Class IdentifyResult
        Public Property ResultCode As Constants.ResultCode
        Public Property Indexes As Integer()()
    End Class

    Public Class Comparison
        ' The indexes of the candidates (Nothing skipped) that match the probe, at most Cuantos.
        Public Shared Function Identify(ByVal Sonda As Fmd, ByVal Vista As Integer, ByVal Candidatos As IEnumerable(Of Fmd), ByVal Umbral As Integer, ByVal Cuantos As Integer) As IdentifyResult
            Dim Encontrados = Candidatos.Select(Function(C, I) New With {C, I}).Where(Function(P) P.C IsNot Nothing AndAlso Sonda.Disimilitud(P.C) < Umbral)
            Return New IdentifyResult With {.Indexes = Encontrados.Take(Cuantos).Select(Function(P) New Integer() {P.I, 0}).ToArray()}
        End Function
    End Class

    Public Class ReaderCollection
        Inherits List(Of Reader)

        Public Shared Function GetReaders() As ReaderCollection
            Return New ReaderCollection From {New Reader}
        End Function
    End Class

    Public Class Reader
        Implements IDisposable

        Public Class ReaderDescription
            Public Property Name As String = "Lector simulado"
        End Class

        Public Class ReaderCapabilities
            Public Property Resolutions As Integer() = {500}
        End Class

        Public Delegate Sub CaptureCallback(ByVal captureResult As CaptureResult)
        Public Event On_Captured As CaptureCallback
        Public ReadOnly Property Description As New ReaderDescription
        Public ReadOnly Property Capabilities As New ReaderCapabilities
        Private Capturando As Boolean

        Public Function Open(ByVal Prioridad As Constants.CapturePriority) As Constants.ResultCode
            Return Constants.ResultCode.DP_SUCCESS
        End Function

        Public Function CaptureAsync(ByVal Formato As Constants.Formats.Fid, ByVal Proceso As Constants.CaptureProcessing, ByVal Resolucion As Integer) As Constants.ResultCode
            Dim Contexto As SynchronizationContext = SynchronizationContext.Current
            Directory.CreateDirectory("Lector")
            Capturando = True
            Dim Hilo As New Thread(Sub() Esperar(Contexto)) With {.IsBackground = True}
            Hilo.Start()
            Return Constants.ResultCode.DP_SUCCESS
        End Function

        Private Sub Esperar(ByVal Contexto As SynchronizationContext)
            While Capturando
                For Each Archivo As String In Directory.GetFiles("Lector", "*.png").OrderBy(Function(A) A)
                    If Not Capturando Then Exit While
                    Dim Resultado As CaptureResult
                    Try
                        Resultado = Capturar(Archivo)
                    Catch Incompleta As ArgumentException
                        Continue For
                    End Try
                    If Contexto Is Nothing Then
                        RaiseEvent On_Captured(Resultado)
                    Else
                        Contexto.Send(Sub() RaiseEvent On_Captured(Resultado), Nothing)
                    End If
                Next
                Thread.Sleep(100)
            End While
        End Sub

        ' The image as 8-bit grey bytes, row by row; the file is removed once read.
        Private Shared Function Capturar(ByVal Archivo As String) As CaptureResult
            Dim Vista As New Fid.Fiv
            Using Imagen As New Bitmap(New MemoryStream(File.ReadAllBytes(Archivo)))
                Vista.Width = Imagen.Width
                Vista.Height = Imagen.Height
                Vista.RawImage = New Byte(Imagen.Width * Imagen.Height - 1) {}
                For Y As Integer = 0 To Imagen.Height - 1
                    For X As Integer = 0 To Imagen.Width - 1
                        Dim Pixel As Color = Imagen.GetPixel(X, Y)
                        Vista.RawImage(Y * Imagen.Width + X) = CByte((299 * Pixel.R + 587 * Pixel.G + 114 * Pixel.B) \ 1000)
                    Next
                Next
            End Using
            File.Delete(Archivo)
            Dim Captura As New Fid
            Captura.Views.Add(Vista)
            Return New CaptureResult With {.Data = Captura, .ResultCode = Constants.ResultCode.DP_SUCCESS, .Quality = Constants.CaptureQuality.DP_QUALITY_GOOD}
        End Function

        Public Sub CancelCapture()
            Capturando = False
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            CancelCapture()
        End Sub
    End Class

End Namespace
