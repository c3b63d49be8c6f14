' Stand-in for the IDAutomation linear barcode control (IDAutomation.Windows.Forms.LinearBarCode):
' Picture is an enhanced metafile of bars drawn from DataToEncode (each character's 8 bits, a 1 a
' wide bar or space, a 0 a narrow one, between two guard bars). It is a picture, not a symbology.
Namespace IDAutomation.Windows.Forms.LinearBarCode

    Public Class Barcode
        Public Property DataToEncode As String = ""

        Public ReadOnly Property Picture As System.Drawing.Imaging.Metafile
            Get
                Dim myWidths As New List(Of Integer) From {1, 1, 1}
                For Each c As Char In If(DataToEncode, "")
                    For b As Integer = 7 To 0 Step -1
                        myWidths.Add(If(((AscW(c) >> b) And 1) = 1, 4, 2))
                    Next
                Next
                myWidths.AddRange({1, 1, 1})
                ' EMF records: a black polygon (EMR_POLYGON16) for every other width.
                Dim myBars As New IO.MemoryStream, w As New IO.BinaryWriter(myBars)
                Dim x As Integer = 10, iCount As Integer = 0, iHeight As Integer = 60
                For i As Integer = 0 To myWidths.Count - 1
                    Dim x2 As Integer = x + myWidths(i) * 2
                    If i Mod 2 = 0 Then
                        w.Write(86) : w.Write(44) : w.Write(x) : w.Write(0) : w.Write(x2) : w.Write(iHeight) : w.Write(4)
                        For Each p As Integer In {x, 0, x2, 0, x2, iHeight, x, iHeight}
                            w.Write(CShort(p))
                        Next
                        iCount += 1
                    End If
                    x = x2
                Next
                Dim iWidth As Integer = x + 10
                Dim myEmf As New IO.MemoryStream, h As New IO.BinaryWriter(myEmf)
                ' EMR_HEADER: bounds, frame (0.01 mm), signature, version, bytes, records, handles, device size.
                h.Write(1) : h.Write(88) : h.Write(0) : h.Write(0) : h.Write(iWidth - 1) : h.Write(iHeight - 1)
                h.Write(0) : h.Write(0) : h.Write(iWidth * 26) : h.Write(iHeight * 26)
                h.Write(&H464D4520) : h.Write(&H10000) : h.Write(88 + 24 + CInt(myBars.Length) + 20) : h.Write(iCount + 4)
                h.Write(CShort(1)) : h.Write(CShort(0)) : h.Write(0) : h.Write(0) : h.Write(0)
                h.Write(1024) : h.Write(768) : h.Write(270) : h.Write(203)
                ' EMR_SELECTOBJECT: the stock black brush and null pen.
                h.Write(37) : h.Write(12) : h.Write(&H80000004)
                h.Write(37) : h.Write(12) : h.Write(&H80000008)
                h.Write(myBars.ToArray())
                ' EMR_EOF
                h.Write(14) : h.Write(20) : h.Write(0) : h.Write(16) : h.Write(20)
                myEmf.Position = 0
                Return New System.Drawing.Imaging.Metafile(myEmf)
            End Get
        End Property
    End Class

End Namespace
