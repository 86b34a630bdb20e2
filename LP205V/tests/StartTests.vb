Imports System.IO

' The start. A new data folder gets default settings; INIT.lp written at the end reads back,
' also with a value left empty.
Public Class StartTests
    <Fact>
    Public Sub FirstRunTakesDefaultsAndInitLpReadsBack()
        Ui.Run(Sub()
                   Dim dp = StartIn("start")
                   Assert.False(File.Exists(InitFile))
                   Assert.Equal(1.04F, IT.ImgDpiOfst)
                   IT.PrinterName = "PDF"
                   IT.AllPrintQ = 1234
                   IT.FormWidth2(1) = 640
                   IT.AdrsPathName = "C:\住所録\a,b.csv"
                   Assert.Equal(CShort(0), InitWrite(InitFile, IT))
                   Dim back As mdlIni.InitStrct
                   back.Initialize()
                   Assert.Equal(CShort(0), InitRead(InitFile, back))
                   Assert.Equal("PDF", back.PrinterName)
                   Assert.Equal(1234.0F, back.AllPrintQ)
                   Assert.Equal(640, back.FormWidth2(1))
                   Assert.Equal("C:\住所録\a,b.csv", back.AdrsPathName)
                   Assert.Equal(IT.ImgDpiOfst, back.ImgDpiOfst)
                   ' An empty window position (line 201) reads as 0.
                   Dim sjis = Text.Encoding.GetEncoding("shift_jis"), lines = File.ReadAllLines(InitFile, sjis)
                   lines(200) = ""
                   File.WriteAllLines(InitFile, lines, sjis)
                   Assert.Equal(CShort(0), InitRead(InitFile, back))
                   Assert.Equal(0, back.FormPosX(0))
               End Sub)
    End Sub
End Class
