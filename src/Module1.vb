Imports System.Runtime.InteropServices
Imports System.Reflection

''' <summary>
''' Entry point. It picks the mode from the first argument and, in run or preview mode, runs one
''' Form1 until it closes.
''' </summary>
Module Module1

    Public Enum ActionType
        actConfigure
        actPreview
        actRun
    End Enum
    ''' <summary>
    ''' Main sets this before any form is created, and Form1_Load reads it to choose between
    ''' full-screen and preview behaviour.
    ''' </summary>
    Public m_Action As ActionType


    'Declare a structure for APIs to fill (will be used in SetForm)
    Public Structure RECT
        ''' <summary>
        ''' Field order must stay left, top, right, bottom, because GetClientRect fills the fields
        ''' by position.
        ''' </summary>
        Dim left As Integer
        Dim top As Integer
        Dim right As Integer
        Dim bottom As Integer
    End Structure

    'Here we declare all APIs and constants used in the tutorial
    ' to learn more how to declare APIs look at
    'http://www.vbapi.com/ref/a/
    Public Declare Function GetClientRect Lib "user32" _
    (ByVal hwnd As Integer, ByRef lpRect As RECT) As Integer

    Public Declare Function GetWindowLong Lib "user32" Alias _
    "GetWindowLongA" (ByVal hwnd As Integer, ByVal nIndex As _
    Integer) As Integer

    Public Declare Function SetWindowLong Lib "user32" Alias _
    "SetWindowLongA" (ByVal hwnd As Integer, ByVal nIndex As _
    Integer, ByVal dwNewInteger As Integer) As Integer

    Public Declare Function SetWindowPos Lib "user32" (ByVal _
    hwnd As Integer, ByVal hWndInsertAfter As Integer, ByVal x _
    As Integer, ByVal y As Integer, ByVal cx As Integer, ByVal _
    cy As Integer, ByVal wFlags As Integer) As Integer

    Public Declare Function SetParent Lib "user32" (ByVal _
    hWndChild As Integer, ByVal hWndNewParent As Integer) As _
    Integer

    Public Const SWP_NOACTIVATE = &H10
    Public Const SWP_NOZORDER = &H4
    Public Const SWP_SHOWWINDOW = &H40
    Public Const GWL_STYLE = (-16)
    Public Const WS_CHILD = &H40000000
    Public Const GWL_HWNDPARENT = (-8)
    Public Const HWND_TOP = 0

    ''' <summary>
    ''' arg must hold the preview window handle as decimal text; Integer.Parse throws on anything
    ''' else.
    ''' </summary>
    Private Sub SetForm(ByRef frm As Form, ByRef arg As String)

        Dim hwndPreviewParent As Integer = Integer.Parse(arg)

        Dim rctParentRect As New RECT
        'Get boundary of preview window to get size
        GetClientRect(hwndPreviewParent, rctParentRect)

        'set form to parent
        With frm
            ' The designer starts the form maximized, which would override the width and height
            ' set below.
            .WindowState = FormWindowState.Normal
            .FormBorderStyle = FormBorderStyle.None
            ' A client rectangle has left and top at zero, so right and bottom are the size, e.g.
            ' 152 by 112.
            .Width = rctParentRect.right
            .Height = rctParentRect.bottom
        End With

        'Make our form a child of our screen saver
        Dim dwOldStyle As Integer
        ' WS_CHILD is set before SetParent so the form becomes a real child window, clipped to the
        ' preview box.
        dwOldStyle = GetWindowLong(frm.Handle.ToInt32, GWL_STYLE)
        dwOldStyle = dwOldStyle Or WS_CHILD
        SetWindowLong(frm.Handle.ToInt32, GWL_STYLE, dwOldStyle)
        SetParent(frm.Handle.ToInt32, hwndPreviewParent)
        SetWindowLong(frm.Handle.ToInt32, GWL_HWNDPARENT, hwndPreviewParent)
        ' SWP_NOZORDER makes the insert-after handle ignored, and SWP_NOACTIVATE keeps the
        ' settings dialog active.
        SetWindowPos(frm.Handle.ToInt32, HWND_TOP, rctParentRect.left, 0, _
        rctParentRect.right, rctParentRect.bottom, SWP_NOZORDER Or _
        SWP_NOACTIVATE Or SWP_SHOWWINDOW)

    End Sub

    ''' <summary>
    ''' Windows Forms needs a single-threaded apartment.
    ''' </summary>
    <STAThread()> _
    Public Sub Main(ByVal args As String())

        'decide what to do: for simplicity we check only for a parameter,
        'not checking if it is permittable
        If args.Length = 0 Then
            'no parameters, so the form must be shown
            m_Action = ActionType.actRun
        Else
            'we can simple cut of the slash or the minus
            ' untill we can have an argument that two chars
            Dim arg As String
            ' Only two characters are compared, so "/c:1234" reads as "/c" and "/S" as "/s"; an
            ' argument shorter than two characters throws here.
            arg = args(0).ToLower.Substring(0, 2)
            Select Case arg
                Case "/p"
                    m_Action = ActionType.actPreview
                Case "/c"
                    m_Action = ActionType.actConfigure
                Case "/s"
                    m_Action = ActionType.actRun
                ' Unknown switches such as "-s" run full screen.
                Case Else
                    'we should show an error message here or just run form
                    m_Action = ActionType.actRun
            End Select
        End If
        Dim frm As Form
        Select Case m_Action
            Case ActionType.actRun
                frm = New Form1
                'Normal Screen saver Code will come here
                Application.Run(frm)

            ' No form is created, so Main returns and the program ends.
            Case ActionType.actConfigure
                'You can make here a message box with about this screen saver
                'Or in the tutorial Config.frm I will explain another tecnique
                'to show information

            Case ActionType.actPreview
                'Our Preview Mode Code will come here
                'We will create our form and  hide it's border
                'and set it as a child of the Picture Box at the
                'Screen Saver Control Panel
                frm = New Form1
                ' The handle comes as the next argument, so "/p" on its own throws here.
                SetForm(frm, args(1))
                Application.Run(frm)

        End Select


    End Sub

End Module
