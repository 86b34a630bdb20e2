Option Strict Off
Option Explicit On
Partial Module mdlFM

    ''' <summary>
    ''' Moves a label between its fields and the data of frmFM's grids (MxDefinePR's layout).
    ''' Direction 0 fills Data: Data(0,0,0) the registered name (Data(0,1,0) the label name, for the
    ''' two-column sub grid) and, for field i, Data(1,0,i-1) its print text ("(罫線)" or "(画像)" and
    ''' the file for lines and images, which SetGridReadOnly locks) and Data(1,1,i-1) its variable
    ''' mark. Direction 1 puts the edited print texts and marks back into PRSN.
    ''' </summary>
    Public Sub PrConvB(ByVal PrRegNam As String, ByRef FM As FmDvStrct, ByRef DataQ() As Short, ByRef PRSN As PrSnStrct, ByRef Data(,,) As String, ByVal Direction As Integer)
        Dim i, k As Short

        If Direction = 0 Then
            Data(0, 0, 0) = RTrim(PrRegNam)
            Data(0, 1, 0) = RtrimNull(FM.FmNam)
            For i = 1 To DataQ(1)
                Select Case FM.FldDt(i - 1).FldType
                    Case 2
                        Data(1, 0, i - 1) = "(罫線)"
                    Case 3
                        Data(1, 0, i - 1) = "(画像)" & RtrimNull(FM.FldDt(i - 1).FontName)
                    Case Else
                        Data(1, 0, i - 1) = PRSN.PrDt(i - 1)
                End Select
                k = PRSN.VarType_Renamed(i - 1)
                If k > 0 Then
                    Data(1, 1, i - 1) = VarDspMark(k)
                Else
                    Data(1, 1, i - 1) = ""
                End If
            Next
        Else
            For i = 1 To DataQ(1)
                If FM.FldDt(i - 1).FldType < 2 Then
                    PRSN.PrDt(i - 1) = CStr(Data(1, 0, i - 1))
                End If
                PRSN.VarType_Renamed(i - 1) = 0
                For k = 1 To VarNmQ
                    If Data(1, 1, i - 1) <> "" AndAlso Data(1, 1, i - 1) = VarDspMark(k) Then
                        PRSN.VarType_Renamed(i - 1) = k
                    End If
                Next
            Next
        End If
    End Sub

End Module
