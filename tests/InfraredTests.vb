Imports System.Reflection

Public Class InfraredTests
    ''' <summary>
    ''' The third and fourth fields are the key and remote names that txtAnalyzed is expected to
    ''' show.
    ''' </summary>
    Const KEY_UP As String = "0000000000000001 00 KEY_UP myremote"

    <Fact>
    Sub StartsAndShowsWhatArrives()
        ' mapping.txt in the new working folder holds only a comment line, so no key is mapped.
        TestServer.InNewFolder("mapping.txt", "# no keys" & vbLf)
        Using server As New TestServer
            ' The default form instance, the same one MappingOperation goes through.
            Dim form = Global.Infrared.My.MyProject.Forms.Infrared
            form.Show()
            ' Send first accepts a connection, so it waits here until the shown form has
            ' connected.
            server.Send(KEY_UP & vbLf)

            ' The receiver strips the trailing line feed before the raw text reaches the form.
            Assert.True(TestServer.WaitFor(Function() form.txtRawData.Text = KEY_UP))
            Assert.Equal("KEY:KEY_UP Control:myremote", form.txtAnalyzed.Text)
            form.Close()
        End Using
    End Sub

    <Fact>
    Sub RunsMappedKeysAndSwitchesMapping()
        ' KEY_UP has two Exec operations on one line, which must both run; KEY_OK switches to
        ' other.txt, where only KEY_DOWN is mapped.
        TestServer.InNewFolder("mapping.txt", "KEY_UP" & vbTab & "Exec" & vbTab & "./a.sh" & vbTab & "Exec" & vbTab & "./b.sh" & vbLf &
                                              "KEY_OK" & vbTab & "Mapping" & vbTab & "other.txt" & vbLf,
                               "other.txt", "KEY_DOWN" & vbTab & "Exec" & vbTab & "./c.sh" & vbLf)
        For Each name As String In {"a", "b", "c"}
            ' Each script appends its own name to ran.txt, recording which operations ran.
            IO.File.WriteAllText(name & ".sh", "#!/bin/sh" & vbLf & "echo " & name & " >> ran.txt" & vbLf)
        Next
        ' The scripts are started directly by path, so they need the execute bit.
        Process.Start("chmod", "+x a.sh b.sh c.sh").WaitForExit()
        ' Sorted before joining, since the two scripts of one key run as separate processes and
        ' may finish in either order.
        Dim ran As Func(Of String) = Function() If(IO.File.Exists("ran.txt"), String.Join(",", IO.File.ReadAllLines("ran.txt").OrderBy(Function(s) s)), "")
        Using server As New TestServer
            Dim form = Global.Infrared.My.MyProject.Forms.Infrared
            form.Show()

            server.Send(KEY_UP & vbLf)
            Assert.True(TestServer.WaitFor(Function() ran() = "a,b"))

            ' other.txt's keys are in force after KEY_OK: KEY_UP no longer runs, KEY_DOWN does.
            server.Send("0000000000000003 00 KEY_OK myremote" & vbLf & KEY_UP & vbLf & "0000000000000002 00 KEY_DOWN myremote" & vbLf)
            ' Seeing c proves the switch took effect; the sleep then gives any second run of a.sh
            ' time to appear before the exact check.
            Assert.True(TestServer.WaitFor(Function() ran().Contains("c")))
            Threading.Thread.Sleep(300)
            Assert.Equal("a,b,c", ran())
            form.Close()
        End Using
    End Sub

    <Fact>
    Sub MappingFileRulesAndErrors()
        ' rules.txt checks that comment lines and whitespace-only lines are skipped; each of the
        ' other files should make UpdateMapping show an error.
        TestServer.InNewFolder("mapping.txt", "", "rules.txt", "# KEY_UP" & vbTab & "Foo" & vbLf & " " & vbTab & vbLf & "KEY_UP" & vbTab & "Exec" & vbTab & "x" & vbLf,
                               "unknown.txt", "KEY_UP" & vbTab & "Foo" & vbLf,
                               "noargument.txt", "KEY_UP" & vbTab & "Exec" & vbLf,
                               "twice.txt", "KEY_UP" & vbTab & "Exec" & vbTab & "x" & vbLf & "KEY_UP" & vbTab & "Exec" & vbTab & "y" & vbLf)
        Using server As New TestServer
            For Each file As String In {"rules.txt", "missing.txt", "unknown.txt", "noargument.txt", "twice.txt"}
                ' A new form each time, because a failed mapping leaves its form disposed.
                Dim form As New Global.Infrared.Infrared
                form.Show()
                ' A message box would block this call, so MessageShownBy's timer closes it and
                ' captures its text.
                Dim shown As String = MessageShownBy(Sub() form.UpdateMapping(file))
                ' Lets the form finish closing before IsDisposed is checked.
                Application.DoEvents()

                If file = "rules.txt" Then
                    Assert.Null(shown)
                    form.Close()
                Else
                    ' missing.txt is never written, so it fails on reading; the others fail on
                    ' their format.
                    Assert.StartsWith(If(file = "missing.txt", "マッピングファイルの読み取りに失敗しました。", "マッピングファイルの形式に問題があります。"), shown)
                    Assert.True(form.IsDisposed)
                End If
            Next
        End Using
    End Sub

    ''' <summary>Runs the action, closing the message box that it shows; returns the box's text, or Nothing.</summary>
    Private Function MessageShownBy(action As Action) As String
        Dim shown As String = Nothing
        ' A WinForms timer ticks on this thread, which the modal box's message loop keeps serving
        ' while action waits.
        Using closer As New Timer With {.Interval = 100}
            AddHandler closer.Tick,
                Sub()
                    For Each box As Form In Application.OpenForms
                        ' Relies on the message box form's type name and a private field of its
                        ' implementation, read through reflection.
                        If box.GetType.Name = "MessageBoxForm" Then
                            shown = CStr(box.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box))
                            box.Close()
                            Exit For
                        End If
                    Next
                End Sub
            closer.Start()
            action()
        End Using
        ' Nothing when no box appeared while action ran.
        Return shown
    End Function

    <Fact>
    Sub HidesShowsAndQuitsFromTheTray()
        Using server As New TestServer
            TestServer.InNewFolder("mapping.txt", "")
            ' Both quit paths, the button and the tray menu, are checked, each on a fresh form.
            For Each quit As Action(Of Global.Infrared.Infrared) In {Sub(f As Global.Infrared.Infrared) f.btnQuit.PerformClick(), Sub(f As Global.Infrared.Infrared) f.mnuQuit.PerformClick()}
                Dim form As New Global.Infrared.Infrared
                form.Show()
                form.btnHide.PerformClick()
                Assert.False(form.Visible)
                form.mnuDisp.PerformClick()
                Assert.True(form.Visible)

                quit(form)
                Assert.True(form.IsDisposed)
                ' Quitting must also hide the tray icon, not only dispose the form.
                Assert.False(form.NotifyIcon.Visible)
            Next
        End Using
    End Sub
End Class
