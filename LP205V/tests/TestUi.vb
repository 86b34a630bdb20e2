Imports System.Collections.Concurrent
Imports System.IO
Imports System.Linq
Imports System.Runtime.ExceptionServices
Imports System.Threading

' Runs each test body on one UI thread, as the program runs, answers its dialogs by clicking their
' buttons, and gives each test a data folder of its own (DP.lp points the program at it).
Friend Module Ui
    Private Work As BlockingCollection(Of Action)
    Private UiThread As Thread
    Private ReadOnly Answers As New Queue(Of String)
    <ThreadStatic> Private AnswerTimer As System.Windows.Forms.Timer

    Public Sub Run(ByVal body As Action)
        If UiThread Is Nothing Then
            Work = New BlockingCollection(Of Action)
            Dim q = Work
            UiThread = New Thread(Sub()
                                      For Each a In q.GetConsumingEnumerable()
                                          a()
                                      Next
                                  End Sub)
            UiThread.SetApartmentState(ApartmentState.STA)
            UiThread.IsBackground = True
            UiThread.Start()
        End If
        Dim err As Exception = Nothing
        Dim done As New ManualResetEvent(False)
        Work.Add(Sub()
                     Try
                         body()
                     Catch ex As Exception
                         err = ex
                     Finally
                         Answers.Clear()
                         done.Set()
                     End Try
                 End Sub)
        If Not done.WaitOne(120000) Then
            ' A test left hanging in a dialog: the next test gets a UI thread of its own.
            UiThread.Abort()
            UiThread = Nothing
            Throw New TimeoutException("UI thread did not finish")
        End If
        If err IsNot Nothing Then ExceptionDispatchInfo.Capture(err).Throw()
    End Sub

    ' Queues the captions of the buttons to press, in order, on the dialogs that open next.
    Public Sub Answer(ByVal ParamArray captions() As String)
        For Each c In captions
            Answers.Enqueue(c)
        Next
        If AnswerTimer Is Nothing Then
            AnswerTimer = New System.Windows.Forms.Timer With {.Interval = 150}
            AddHandler AnswerTimer.Tick, AddressOf PressNext
            AnswerTimer.Start()
        End If
    End Sub

    Private Sub PressNext(ByVal sender As Object, ByVal e As EventArgs)
        If Answers.Count = 0 Then Exit Sub
        For Each f As Form In Application.OpenForms
            If f.Visible AndAlso f.Enabled Then
                Dim b = FindButton(f, Answers.Peek())
                If b IsNot Nothing Then
                    Answers.Dequeue()
                    ' The rest go to a new timer: this one does not tick again while the click it
                    ' makes runs, and that click may open the next dialog.
                    AnswerTimer.Dispose()
                    AnswerTimer = Nothing
                    Answer()
                    b.PerformClick()
                    Exit Sub
                End If
            End If
        Next
    End Sub

    Private Function FindButton(ByVal c As Control, ByVal caption As String) As Button
        For Each k As Control In c.Controls
            If TypeOf k Is Button AndAlso k.Visible AndAlso k.Text.Replace("&", "").Trim() = caption Then Return k
            Dim b = FindButton(k, caption)
            If b IsNot Nothing Then Return b
        Next
        Return Nothing
    End Function

    ' Runs act once the form that find gives is up (a dialog the code under test opens).
    Public Sub WhenShown(ByVal find As Func(Of Form), ByVal act As Action(Of Form))
        Dim t As New System.Windows.Forms.Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               Dim f = find()
                               If f Is Nothing OrElse Not f.Visible Then Exit Sub
                               t.Stop()
                               act(f)
                           End Sub
        t.Start()
    End Sub

    ' Clicks the item of the main window's menu bar that has this text.
    Public Sub Menu(ByVal text As String)
        Forms.frmMain.Menu.MenuItems.Cast(Of MenuItem).SelectMany(Function(m) m.MenuItems.Cast(Of MenuItem)).Single(Function(m) m.Text = text).PerformClick()
    End Sub

    ' The mouse or key event c gets from the user (OnMouseDown etc.).
    Public Sub Raise(ByVal c As Control, ByVal evt As String, ByVal e As EventArgs)
        c.GetType().GetMethod("On" & evt, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(c, {e})
    End Sub

    Public Function Mouse(ByVal b As MouseButtons, ByVal clicks As Integer, ByVal x As Single, ByVal y As Single) As MouseEventArgs
        Return New MouseEventArgs(b, clicks, CInt(x), CInt(y), 0)
    End Function

    ' A new, empty data folder for the program, chosen through DP.lp as the program reads it.
    Public Function FreshDataPath(ByVal name As String) As String
        Dim root = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments), "205", "print205")
        Dim dp = Path.Combine(Path.GetTempPath(), "lp205v-tests", name) & "\"
        If Directory.Exists(dp) Then Directory.Delete(dp, True)
        Directory.CreateDirectory(root)
        File.WriteAllText(Path.Combine(root, "DP.lp"), """" & dp & """" & vbCrLf)
        Return dp
    End Function

    ' The program's start path up to its settings (frmMain_Load's InitialVarSet and MainPrcs), in
    ' a fresh data folder; the first-run question is answered OK. Demo mode stays as the start
    ' leaves it: the user check (frmUsr) answers demo mode.
    Public Function StartIn(ByVal name As String) As String
        Dim dp = FreshDataPath(name)
        InitialVarSet()
        DemoF = True
        Answer("OK")
        Assert.Equal(CShort(0), MainPrcs(Forms.frmMain))
        Return DataPath
    End Function

    ' Puts the main window on screen with its Load taken as done: its first pass would take the
    ' test runner's command line for a label to open.
    Public Sub ShowMain()
        GetType(frmMain).GetFields(Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Single(Function(f) f.Name.EndsWith("$AppLoadF")).SetValue(Forms.frmMain, True)
        Forms.frmMain.Show()
    End Sub

    ' The program's default form instances (My.Forms).
    Public ReadOnly Property Forms As LP205V.My.MyProject.MyForms
        Get
            Return LP205V.My.MyProject.Forms
        End Get
    End Property
End Module
