Imports System.Data.SqlClient
Imports System.Threading

''' <summary>
''' Runs the program's screens for the tests: one UI thread for all WinForms work, screens made by the
''' program's own start, modal dialogs (E_MSG, print dialogs) answered and their texts kept.
''' </summary>
Public Module Harness
    ''' <summary>
    ''' Taken from PEACE_PORT, else 14330; Open's SER argument and Query's connection string both
    ''' use it, so screens and tests reach the same server.
    ''' </summary>
    Public ReadOnly Port As String = If(Environment.GetEnvironmentVariable("PEACE_PORT"), "14330")
    ''' <summary>
    ''' AnswerDialogs adds one entry per modal dialog it sees, made of the form's type name and its
    ''' non-button texts; Open clears the list.
    ''' </summary>
    Public ReadOnly Messages As New List(Of String)
    ''' <summary>Text (or tool tip) of the button to press in the next dialogs; Nothing presses the dialog's AcceptButton, or closes it.</summary>
    Public Answer As String
    ''' <summary>
    ''' Open sets this to Nothing before each start and passes it to START_FORM.
    ''' </summary>
    Public Pipe As C_Pipe
    ''' <summary>
    ''' A hidden form owned by the UI thread whose Invoke carries all work there; it stays Nothing
    ''' until the first OnUi starts the thread.
    ''' </summary>
    Private Ui As Form

    Public Sub OnUi(ByVal Action As Action)
        If Ui Is Nothing Then StartUi()
        Dim Failure As Exception = Nothing
        ' Invoke blocks until Action has run on the UI thread, and any exception is caught there
        ' so it can be rethrown on the calling thread.
        Ui.Invoke(Sub()
                      Try
                          Action()
                      Catch ex As Exception
                          Failure = ex
                      End Try
                  End Sub)
        ' Wrapping the exception with Failure.ToString() keeps the UI thread's stack trace in the
        ' test's failure message.
        If Failure IsNot Nothing Then Throw New Exception(Failure.ToString(), Failure)
    End Sub

    ''' <summary>Starts a screen as the menu program does (FORMID, RPARAMETER) and shows it.</summary>
    Public Function Open(ByVal FormId As String, Optional ByVal RParameter As String = "") As Form
        ' F is declared outside the lambda so the form made on the UI thread can be returned once
        ' Invoke completes.
        Dim F As Form = Nothing
        OnUi(Sub()
                 Messages.Clear()
                 Pipe = Nothing
                 F = Peace.My.MyApplication.START_FORM({"SER=127.0.0.1," & Port, "DBS=JWDB_VIET", "IDS=sa", "PWS=sa",
                     "NAM=TESTER", "SAN=TEST01", "FORMID=" & FormId, "RPARAMETER=" & RParameter}, Pipe)
                 F.Show()
                 ' DoEvents lets the new form's pending load and paint messages run before the
                 ' test goes on.
                 Application.DoEvents()
             End Sub)
        Return F
    End Function

    ''' <summary>Presses a key on a screen, as its KeyDown handlers see it (KeyPreview).</summary>
    Public Sub Press(ByVal F As Form, ByVal Key As Keys)
        ' OnKeyDown is protected, so it is reached through reflection on Control; no focus or real
        ' keystroke is needed.
        OnUi(Sub() GetType(Control).GetMethod("OnKeyDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(F, {New KeyEventArgs(Key)}))
    End Sub

    Public Sub Close(ByVal F As Form)
        OnUi(Sub() F.Dispose())
    End Sub

    Public Function Query(ByVal Sql As String, ParamArray Values() As Object) As DataTable
        Using Con As New SqlConnection(ConnectionString()), Cmd As New SqlCommand(Sql, Con)
            For i = 0 To Values.Length - 1
                ' Values are bound in order as @P0, @P1, and so on, so the SQL must use those
                ' names; AddWithValue infers each SQL type from the .NET value.
                Cmd.Parameters.AddWithValue("@P" & i, Values(i))
            Next
            Dim T As New DataTable
            Con.Open()
            ' Load reads the whole result before Using closes the connection; a statement that
            ' returns no rows leaves an empty table, which is how Exec works.
            T.Load(Cmd.ExecuteReader())
            Return T
        End Using
    End Function

    Public Sub Exec(ByVal Sql As String, ParamArray Values() As Object)
        Query(Sql, Values)
    End Sub

    Private Function ConnectionString() As String
        Return "Data Source=127.0.0.1," & Port & ";Initial Catalog=JWDB_VIET;User ID=sa;Password=sa;"
    End Function

    Private Sub StartUi()
        ' StartUi waits on this until Ui and its handle exist, so the first Invoke has a window to
        ' post to.
        Dim Ready As New ManualResetEvent(False)
        Dim T As New Thread(Sub()
                                Ui = New Form With {.ShowInTaskbar = False}
                                ' Reading Handle creates the window on this thread, which ties Ui
                                ' to it and lets Invoke work.
                                Dim Handle = Ui.Handle
                                ' This Timer ticks through the UI thread's message loop, which a
                                ' modal dialog's own loop also pumps, so dialogs the screens open
                                ' get answered every 150 ms.
                                Dim Tick As New Windows.Forms.Timer With {.Interval = 150}
                                AddHandler Tick.Tick, AddressOf AnswerDialogs
                                Tick.Start()
                                Ready.Set()
                                Application.Run()
                            End Sub)
        ' WinForms needs a single-threaded apartment, and the background flag keeps this thread
        ' from holding the test process open.
        T.SetApartmentState(ApartmentState.STA)
        T.IsBackground = True
        T.Start()
        Ready.WaitOne()
    End Sub

    Private Sub AnswerDialogs(ByVal sender As Object, ByVal e As EventArgs)
        For Each F In Application.OpenForms.Cast(Of Form).ToList()
            ' Skips Ui and screens shown with Show, so only modal dialogs are answered.
            If Not F.Modal OrElse Not F.Visible Then Continue For
            Messages.Add(F.GetType().Name & ": " & Texts(F).Trim())
            Dim B = Buttons(F).FirstOrDefault(Function(x) Answer IsNot Nothing AndAlso x.Text.Contains(Answer))
            ' A toolbar button (the print preview's printer button) is named by its tool tip.
            Dim Tool = F.Controls.OfType(Of ToolBar)().SelectMany(Function(x) x.Buttons.Cast(Of ToolBarButton)()).FirstOrDefault(Function(x) Answer IsNot Nothing AndAlso x.ToolTipText = Answer)
            If B IsNot Nothing Then
                B.PerformClick()
            ElseIf Tool IsNot Nothing Then
                ' ToolBar's protected OnButtonClick raises ButtonClick for that button, as a mouse
                ' click would; Tool.Parent is the toolbar itself.
                GetType(ToolBar).GetMethod("OnButtonClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Tool.Parent, {New ToolBarButtonClickEventArgs(Tool)})
            ElseIf F.AcceptButton IsNot Nothing Then
                F.AcceptButton.PerformClick()
            Else
                ' With no matching button and no AcceptButton, the dialog is simply closed.
                F.Close()
            End If
        Next
    End Sub

    Private Function Texts(ByVal C As Control) As String
        Dim S = ""
        For Each X As Control In C.Controls
            ' Walks the controls depth first, joining each non-button's Text with a space; buttons
            ' add no text, but their children are still walked.
            S &= If(TypeOf X Is ButtonBase, "", X.Text & " ") & Texts(X)
        Next
        Return S
    End Function

    Private Function Buttons(ByVal C As Control) As IEnumerable(Of Button)
        ' Searches depth first; a Button is returned as found, and its own children are not
        ' searched.
        Return C.Controls.Cast(Of Control).SelectMany(Function(x) If(TypeOf x Is Button, {DirectCast(x, Button)}, Buttons(x)))
    End Function
End Module
