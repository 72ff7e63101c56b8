''' <summary>
''' Opens frmMain as the program joins it. Its Load ends the process at the licence check, which
''' always refuses, and closing it ends the process too, so both handlers are taken off and what
''' Load does after the check is done here. Each window works on its own copy of the stand-in's
''' device list.
''' </summary>
Friend Module Harness

    Private Const Hidden As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance

    Friend Function Run(Target As Object, Name As String, ParamArray Args() As Object) As Object
        Return Target.GetType.GetMethod(Name, Hidden).Invoke(Target, Args)
    End Function

    Friend Function Member(Target As Object, Name As String) As Object
        Dim objField As FieldInfo = Target.GetType.GetField(Name, Hidden)
        If objField IsNot Nothing Then Return objField.GetValue(Target)
        Return Target.GetType.GetProperty(Name, Hidden).GetValue(Target)
    End Function

    Friend Function OpenMain(Optional Culture As String = "en-US") As frmMain
        Threading.Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo(Culture)
        Dim strDevices As String = IO.Path.GetTempFileName
        IO.File.Copy(IO.Path.Combine(Environment.GetEnvironmentVariable("LD_LIBRARY_PATH"), "devices.txt"), strDevices, True)
        Environment.SetEnvironmentVariable("WINSTUB_DEVICES", strDevices)

        Dim f As New frmMain
        For Each strEvent In {"Load", "FormClosed"}
            Dim objEvent As EventInfo = GetType(Form).GetEvent(strEvent)
            objEvent.RemoveEventHandler(f, [Delegate].CreateDelegate(objEvent.EventHandlerType, f, "frmMain_" & strEvent))
        Next
        f.Show()

        Run(f, "MultiLanguage")
        Run(f, "SetDPIScale")
        FormSetting.SetFormAllControlsFontSize(f)
        Member(f, "objCMButtonItem").SubItems.Add(Member(f, "biDetailsCopySelectNode"))
        Member(f, "objCMButtonItem").SubItems.Add(Member(f, "biDetailsCopyAllNodes"))
        f.BalloonTip1.SetBalloonCaption(f.pbHelp, f.appTitle.Split("-")(1).Trim)
        f.BalloonTip1.SetBalloonText(f.pbHelp, Member(f, "str1"))
        AddHandler f.BalloonTip1.BalloonDisplaying, AddressOf ShowHelpTip.BalloonTip_BalloonDisplaying
        For Each objType In {ListDevices.PresentDevices.All, ListDevices.PresentDevices.Hidden, ListDevices.PresentDevices.Present}
            f.cbiShowType.Items.Add(New DevComponents.DotNetBar.ComboBoxItem(objType.ToString, Member(f, "str" & (3 + objType))))
        Next
        f.cbiShowType.SelectedIndex = 0
        Run(f, "btiRefresh_Click", Nothing, Nothing)
        f.GetType.GetField("initFinished", Hidden).SetValue(f, True)
        Return f
    End Function

    ''' <summary>
    ''' Runs Action and answers the modal dialog that it opens with Result. Returns the dialog's
    ''' caption, Nothing when no dialog opened.
    ''' </summary>
    Friend Function Answer(Result As DialogResult, Action As Action) As String
        Dim strCaption As String = Nothing
        Dim objTimer As New Timer With {.Interval = 100}
        AddHandler objTimer.Tick, Sub()
                                      Dim objDialog As Form = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(d) d.Modal)
                                      If objDialog Is Nothing Then Exit Sub
                                      objTimer.Stop()
                                      strCaption = objDialog.Text
                                      objDialog.DialogResult = Result
                                  End Sub
        objTimer.Start()
        Action()
        objTimer.Dispose()
        Return strCaption
    End Function

    ''' <summary>
    ''' A mouse button pressed at a point of the tree, as a user's click.
    ''' </summary>
    Friend Sub Click(Tree As AdvTree, Button As MouseButtons, X As Integer, Y As Integer)
        Run(Tree, "OnMouseDown", New MouseEventArgs(Button, 1, X, Y, 0))
    End Sub

    Friend Function Devices(f As frmMain) As List(Of Node)
        Return f.atHiddenDevice.Nodes.Cast(Of Node).SelectMany(Function(n) n.Nodes.Cast(Of Node)).ToList
    End Function

    Friend Function Device(f As frmMain, Name As String) As Node
        Return Devices(f).Single(Function(n) n.Text = Name)
    End Function

    Friend Function ClassNode(f As frmMain, Name As String) As Node
        Return f.atHiddenDevice.Nodes.Cast(Of Node).Single(Function(n) n.Text = Name)
    End Function

    Friend Sub CloseAll()
        For Each objForm In Application.OpenForms.Cast(Of Form).ToList
            objForm.Close()
        Next
        Environment.SetEnvironmentVariable("WINSTUB_DEVICES", Nothing)
    End Sub

End Module
