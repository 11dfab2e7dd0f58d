<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Answers the next dialog titled strTitle by clicking its button whose text starts with strButton,
''' as a user would, and records the titles it answered.
''' </summary>
Friend Module DialogAnswer

    Friend Answered As New List(Of String)

    Friend Sub Answer(ByVal strTitle As String, ByVal strButton As String)
        Dim tmr As New Timer With {.Interval = 100}
        AddHandler tmr.Tick, Sub()
                                 Dim dlg As Form = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(f) f.Text = strTitle AndAlso f.Visible)
                                 If dlg Is Nothing Then Return
                                 tmr.Dispose()
                                 Answered.Add(strTitle)
                                 dlg.Controls.OfType(Of Button)().First(Function(b) b.Text.StartsWith(strButton)).PerformClick()
                             End Sub
        tmr.Start()
    End Sub

    ''' <summary>Runs the message loop until the condition holds or ten seconds pass.</summary>
    Friend Function Wait_For(ByVal cond As Func(Of Boolean)) As Boolean
        Dim dtEnd As Date = Date.Now.AddSeconds(10)
        While Not cond() AndAlso Date.Now < dtEnd
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
        Return cond()
    End Function

    ''' <summary>The program's ini beside the exe, written fresh from the given lines.</summary>
    Friend Sub Write_Ini(ByVal ParamArray lines() As String)
        IO.File.WriteAllLines(Ini_Path(), {"[Option]"}.Concat(lines))
    End Sub

    ''' <summary>The program's default instance of frmMain, the one its modules write to.</summary>
    Friend ReadOnly Property Main_Form As frmMain
        Get
            Return Global.ORCA_ADL_API.My.MyProject.Forms.frmMain
        End Get
    End Property

    ''' <summary>Disposes the default instance of frmMain, so the next use starts a new one.</summary>
    Friend Sub Fresh_Main_Form()
        Global.ORCA_ADL_API.My.MyProject.Forms.frmMain = Nothing
    End Sub

    Friend Function Ini_Path() As String
        Return IO.Path.Combine(Get_AppPath2(), "ORCAADLAPI.ini")
    End Function

End Module
