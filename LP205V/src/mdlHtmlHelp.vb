''' <summary>
''' HelpOnF records that a help window was opened, so each Show call closes the previous window
''' first.
''' </summary>
Module mdlHtmlHelp
    Public HelpOnF As Boolean
    Public HelpNonFocusF As Boolean
    Public HelpFocusOnFlag As Boolean
    Private Const HH_DISPLAY_TOC As Short = &H1
    Private Const HH_HELP_CONTEXT As Short = &HF
    Private Const HH_DISPLAY_INDEX As Short = &H2
    Private Const HH_CLOSE_ALL As Short = &H12
    Private Const SW_NORMAL As Short = 1

    Private Declare Function HtmlHelp Lib "hhctrl.ocx" Alias "HtmlHelpA" (ByVal hwndCaller As Integer, ByVal pszFile As String, ByVal uCommand As Integer, ByVal dwData As Integer) As Integer
    Private Declare Function htmlHelpTopic Lib "hhctrl.ocx" Alias "HtmlHelpA" (ByVal hwnd As Integer, ByVal lpHelpFile As String, ByVal wCommand As Integer, ByVal dwData As String) As Integer
    Private Declare Function ShellExecute Lib "shell32" Alias "ShellExecuteA" (ByVal hwnd As Integer, ByVal lpOperation As String, ByVal lpFile As String, ByVal lpParameters As String, ByVal lpDirectory As String, ByVal nShowCmd As Integer) As Integer
    Private Declare Function GetDesktopWindow Lib "user32" () As Integer

    Public Sub ShowHhelp(ByVal inhwnd As Integer, ByVal inHelpfile As String)
        '   This procedure shows  the specified  help file  having  by  Interface Help API & XTC class
        If HelpOnF = True Then Call CloseHhelp()
        Dim ret As Integer
        ret = HtmlHelp(inhwnd, inHelpfile, HH_DISPLAY_TOC, 0)
        ' DoEvents lets the newly opened help window process its messages before control returns.
        System.Windows.Forms.Application.DoEvents()
        HelpOnF = True
        HelpFocusOnFlag = True
    End Sub

    Public Sub ShowHhelpCT(ByVal inhwnd As Integer, ByVal inHelpfile As String, ByVal inContext As Integer)
        '  This procedure shows  the specified  help file  having  by Interface Help API & XTC class
        If HelpOnF = True Then Call CloseHhelp()
        Dim ret As Integer

        ret = HtmlHelp(inhwnd, inHelpfile, HH_HELP_CONTEXT, inContext)
        System.Windows.Forms.Application.DoEvents()
        HelpOnF = True
        HelpFocusOnFlag = True
    End Sub

    Public Sub ShowHhelpTopic(ByVal inhwnd As Integer, ByVal inHelpfile As String, Optional ByVal inKeyword As String = "")
        '   This procedure shows  the specified  topic  of  the specified help file having by Interface Help API & XTC class
        If HelpOnF = True Then Call CloseHhelp()
        Dim ret As Integer
        ' This declaration passes dwData as a string, so the keyword goes to the index display.
        ret = htmlHelpTopic(inhwnd, inHelpfile, HH_DISPLAY_INDEX, inKeyword)
        System.Windows.Forms.Application.DoEvents()
        HelpOnF = True
        HelpFocusOnFlag = True
    End Sub

    ''' <summary>
    ''' HH_CLOSE_ALL closes every help window opened by this process. It runs only while HelpOnF is
    ''' set.
    ''' </summary>
    Public Sub CloseHhelp()
        '  This procedure closes the currently open  HTML Help window.
        If HelpOnF = True Then
            Dim hgw As Integer = 0
            Dim str As String = vbNullChar
            HtmlHelp(hgw, str, HH_CLOSE_ALL, 0)
            System.Windows.Forms.Application.DoEvents()
            HelpOnF = False
            HelpFocusOnFlag = False
        End If

    End Sub

End Module
