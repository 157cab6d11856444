''' <summary>
''' Exercises the About window through its public entry point and its controls. One test installs an
''' Application.Idle handler before calling Main, so the handler can find the opened form once the
''' message loop runs and press OK to let Main return. Other tests check the caption, version,
''' company and licence text that loading fills in from the assembly attributes, and that OK hides a
''' window opened with Show. The last test points each link label at a throwaway shell script and
''' checks that clicking the link runs it.
''' </summary>
Public Class AboutBMTests
    <Fact>
    Public Sub MainRunsTheAboutWindowUntilOkClosesIt()
        Dim opened As AboutBM = Nothing
        Dim pressOk As EventHandler = Nothing
        ' The handler removes itself before clicking, so it acts only once; clicking OK closes the
        ' form, which is what lets the blocking Main call return.
        pressOk = Sub(sender, e)
                      opened = Application.OpenForms.OfType(Of AboutBM)().FirstOrDefault()
                      If opened IsNot Nothing Then
                          RemoveHandler Application.Idle, pressOk
                          opened.OKButton.PerformClick()
                      End If
                  End Sub
        AddHandler Application.Idle, pressOk
        ' Blocks until the About window is closed, so the assertions below run only after the Idle
        ' handler has pressed OK.
        Bandwidth_Measurement_V3.E.hostInf.Main()
        Assert.NotNull(opened)
        ' Disposed, not just hidden, shows the window run by Main was really closed.
        Assert.True(opened.IsDisposed)
    End Sub

    <Fact>
    Public Sub LoadShowsTheAssemblyDataAndLicence()
        Dim program = GetType(AboutBM).Assembly
        Using form As New AboutBM()
            form.Show()
            Assert.Equal("About " & program.GetCustomAttribute(Of AssemblyTitleAttribute)().Title, form.Text)
            Assert.Equal("Version " & program.GetName().Version.ToString(), form.LabelVersion.Text)
            Assert.Equal(program.GetCustomAttribute(Of AssemblyCompanyAttribute)().Company, form.LabelCompanyName.Text)
            Assert.Equal(globalFunctions.fillFormHeaderWithLicenseInfo("License: "), form.LicenseRichTextBox.Text)
        End Using
    End Sub

    <Fact>
    Public Sub OkClosesTheModelessWindow()
        Using form As New AboutBM()
            form.Show()
            form.OKButton.PerformClick()
            ' Shown modelessly, OK leaves the form hidden; disposal here comes from the Using
            ' block.
            Assert.False(form.Visible)
        End Using
    End Sub

    <Theory>
    <InlineData("LinkLabel1")>
    <InlineData("LinkLabel2")>
    Public Sub LinkHandsTheLabelsTextToTheShell(labelName As String)
        Dim folder = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString())
        Directory.CreateDirectory(folder)
        Dim browser = IO.Path.Combine(folder, "browser")
        ' The script touches a marker named after itself plus ".opened", so the marker proves the
        ' label's text was executed; the shebang and chmod need a Unix shell.
        File.WriteAllText(browser, "#!/bin/sh" & vbLf & "touch ""$0.opened""" & vbLf)
        Diagnostics.Process.Start("chmod", "+x " & browser).WaitForExit()
        Using form As New AboutBM()
            Dim label = CType(form.TableLayoutPanel.Controls(labelName), LinkLabel)
            label.Text = browser
            ' OnLinkClicked is protected, so reflection raises the click on the label's first link
            ' as a user click would.
            GetType(LinkLabel).GetMethod("OnLinkClicked", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(label, {New LinkLabelLinkClickedEventArgs(label.Links(0))})
            Dim waited = Diagnostics.Stopwatch.StartNew()
            ' The launched process runs on its own, so poll for the marker for up to ten seconds
            ' before giving up.
            While Not File.Exists(browser & ".opened") AndAlso waited.Elapsed.TotalSeconds < 10
                Threading.Thread.Sleep(50)
            End While
        End Using
        Assert.True(File.Exists(browser & ".opened"))
        Directory.Delete(folder, True)
    End Sub
End Class
