Namespace My

    ''' <summary>
    ''' The start. A menu program starts one screen per process with NAME=VALUE arguments, NAME being
    ''' a field of Pub (SER, DBS, IDS, PWS, FORMID, RPARAMETER, NAM, SAN, POS, ...). FORMID names the
    ''' screen class; a lookup screen's choice comes back on standard output from its C_Pipe.
    ''' </summary>
    Partial Friend Class MyApplication
        Private Pipe As C_Pipe

        Public Sub New()
            MyBase.New(Global.Microsoft.VisualBasic.ApplicationServices.AuthenticationMode.Windows)
            Me.IsSingleInstance = False
            Me.EnableVisualStyles = True
            Me.SaveMySettingsOnExit = False
            Me.ShutdownStyle = Global.Microsoft.VisualBasic.ApplicationServices.ShutdownMode.AfterMainFormCloses
        End Sub

        Protected Overrides Sub OnCreateMainForm()
            Dim F = START_FORM(Me.CommandLineArgs, Pipe)
            If F Is Nothing Then End
            Me.MainForm = F
        End Sub

        Protected Overrides Sub OnRun()
            Try
                MyBase.OnRun()
            Catch ex As ObjectDisposedException
                ' A screen that finds no rows ends the program from its Load (Application.Exit).
            End Try
        End Sub

        Private Sub MyApplication_Shutdown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shutdown
            If Pipe IsNot Nothing Then Console.Out.WriteLine(Pipe.RetValue)
        End Sub

        Friend Shared Function START_FORM(ByVal Args As IEnumerable(Of String), ByRef Pipe As C_Pipe) As Form
            Dim P As ValueType = Pub
            For Each Arg As String In Args
                Dim NV = Split(Arg, "=", 2)
                Dim F = GetType(T01).GetField(NV(0))
                If F IsNot Nothing And NV.Length = 2 Then F.SetValue(P, NV(1))
            Next
            Pub = P

            If cn.State <> ConnectionState.Open AndAlso SQLServer_Connection(cn) = False Then Return Nothing
            JDATE_SET()

            Dim C = Type.GetType("Peace." & Pub.FORMID, True).GetConstructors()(0)
            Dim V As New List(Of Object)
            For Each A In C.GetParameters()
                If A.ParameterType.Name.StartsWith("C_Pipe") Then Pipe = New C_Pipe : V.Add(Pipe) Else V.Add("")
            Next
            Return C.Invoke(V.ToArray())
        End Function
    End Class
End Namespace
