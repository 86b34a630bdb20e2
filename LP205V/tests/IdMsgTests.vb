' The index of the older data mode (mdlID), 印字内容変更's grid conversion (PrConvB) and the
' program's message box (frmMSG.Msg205).
Public Class IdMsgTests
    ' As PutFmDt stores and writes an entry and FmInit reads the index (30-byte names in 32-byte
    ' records), the start's look-up by name (IdSrch) finds it.
    <Fact>
    Public Sub IndexWrittenReadsBackAndFindsJapaneseName()
        Ui.Run(Sub()
                   Dim dp = StartIn("index")
                   Dim id As New IdStrct With {.NamLen = 30, .IdLen = 32, .maxq = 5000, .flnam = dp & "FMID.L01"}
                   Dim bfr() As Byte = Nothing
                   IdStore(id, bfr, 1, "ABC", 1)
                   IdStore(id, bfr, 2, "商品ラベル（大）", 3)
                   Assert.Equal(0S, IdWrite(id, bfr))
                   Dim back As New IdStrct With {.NamLen = 30, .IdLen = 32, .maxq = 5000, .flnam = id.flnam}
                   Dim b2() As Byte = Nothing
                   Assert.Equal(0S, IdRead(back, b2))
                   Assert.Equal(2S, back.regQ)
                   Dim reg, rec As Short
                   Assert.Equal(0S, IdSrch(back, b2, "商品ラベル（大）", 0, reg, rec))
                   Assert.Equal({2S, 3S}, {reg, rec})
                   Assert.Equal(1S, IdSrch(back, b2, "商品ラベル", 0, reg, rec))
               End Sub)
    End Sub

    ' PrCrct fills frmFM's grid data from the label (Direction 0) and puts it back after 登録
    ' (Direction 1); unedited, the label's texts and variable marks come back as they were.
    <Fact>
    Public Sub PrConvBRoundTripLeavesLabelUnchanged()
        Ui.Run(Sub()
                   StartIn("prconvb")
                   Dim fm As FmDvStrct
                   GetFmNewDt(fm)
                   Dim pr As New PrSnStrct
                   pr.Initialize()
                   fm.fldQ = 3
                   fm.FldDt(1).FldType = 2
                   fm.FldDt(2).FldType = 3
                   fm.FldDt(2).FontName = "logo.png"
                   pr.PrDt(0) = "品名" : pr.VarType_Renamed(0) = 1
                   pr.PrDt(1) = "(罫線)" : pr.PrDt(2) = "(画像)logo.png"
                   Dim q() As Short = {1, fm.fldQ}
                   Dim d(1, 2, MaxFldQ - 1) As String
                   PrConvB("登録名", fm, q, pr, d, 0)
                   Assert.Equal({"登録名", "品名", "連番", "(罫線)", "(画像)logo.png"}, {d(0, 0, 0), d(1, 0, 0), d(1, 1, 0), d(1, 0, 1), d(1, 0, 2)})
                   PrConvB("登録名", fm, q, pr, d, 1)
                   Assert.Equal({"品名", "(罫線)", "(画像)logo.png"}, {pr.PrDt(0), pr.PrDt(1), pr.PrDt(2)})
                   Assert.Equal({1S, 0S, 0S}, {pr.VarType_Renamed(0), pr.VarType_Renamed(1), pr.VarType_Renamed(2)})
               End Sub)
    End Sub

    ' With no label the start offers NoFmSelect's menu, filled from 1; Msg205 answers the
    ' 1-based number of the button pressed.
    <Fact>
    Public Sub Msg205AnswersTheButtonNumberFromOne()
        Ui.Run(Sub()
                   StartIn("msg205")
                   Ui.Answer("ラベル選択")
                   Assert.Equal(CShort(MfilLbl), NoFmSelect())
               End Sub)
    End Sub
End Class
