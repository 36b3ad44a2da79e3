' Stand-in for the TarCode barcode library (TarCode.Barcode), written for this project.
' Only what the TSHIP and TGDS reports call: Linear with BarcodeType (Code 39 only), Valid_Data and
' drawToBytes, which draws a real Code 39 barcode of Valid_Data (with the text under the bars) through
' ZXing.Net and returns it as PNG bytes. No other symbologies, sizes or colours of the real library;
' data that Code 39 cannot hold (even in its extended form) is refused with ZXing's ArgumentException.

Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.IO
Imports ZXing
Imports ZXing.Common

Namespace TarCode.Barcode.Control

    Public Enum LinearBarcode
        Code39 = 7
    End Enum

    Public Class Linear
        Public Property BarcodeType As LinearBarcode = LinearBarcode.Code39
        Public Property Valid_Data As String = ""

        Public Function drawToBytes() As Byte()
            If BarcodeType <> LinearBarcode.Code39 Then
                Throw New NotSupportedException("This stand-in draws Code 39 only.")
            End If
            Dim writer As New BarcodeWriter()
            writer.Format = BarcodeFormat.CODE_39
            ' Two pixels to the narrowest bar: a Code 39 character is 13 modules, with a start and a stop character.
            Dim modules As Integer = (Valid_Data.Length + 2) * 13 + 20
            writer.Options = New EncodingOptions With {.Width = modules * 2, .Height = 60, .Margin = 10, .PureBarcode = False}
            Using bmp As Bitmap = writer.Write(Valid_Data)
                Using ms As New MemoryStream()
                    bmp.Save(ms, ImageFormat.Png)
                    Return ms.ToArray()
                End Using
            End Using
        End Function
    End Class

End Namespace

Namespace TarCode.Barcode.Base
    ' The program imports this namespace but uses nothing from it; one type makes the namespace exist.
    Friend NotInheritable Class NamespaceMarker
    End Class
End Namespace
