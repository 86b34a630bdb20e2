Imports System.IO

' J1: the start. A new data folder gets default settings; INIT.lp written at the end reads back.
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
               End Sub)
    End Sub
End Class
