''' <summary>
''' Checks program options through the main form: test mode's tuner and CI in the preview URL, the
''' compatibility header of the single-cast CSV, channel sync when a transponder list is reloaded,
''' the language switch and the Info menu. Each test starts the program with UI.StartProgram, runs
''' form actions inside UI.Do, copies what it needs into locals, and asserts only after UI.Do
''' returns. Tests that check an option survives a restart reassign main from Restart, so the
''' Finally block acts on the current form. Those Finally blocks click an option again only while it
''' is checked, because PerformClick toggles it and a restart shows the option is kept.
''' </summary>
Public Class OptionsTests

    <Fact>
    Public Sub Test_mode_puts_tuner_and_CI_into_the_preview_hides_the_exports_and_is_kept()
        Dim main = UI.StartProgram()
        Dim preview As String = Nothing
        Dim exportsShown As Boolean = True
        Dim keptAfterRestart As Boolean
        Try
            UI.Do(Sub()
                      main.ComboBox1.SelectedIndex = 0
                      main.TunerDirectionToolStripMenuItem.PerformClick()
                      ' Read straight after test mode is switched on; Or evaluates both sides, and
                      ' the assertion needs both export buttons hidden.
                      exportsShown = main.Button3.Visible Or main.Button17.Visible
                      main.Tuner3.Checked = True
                      main.TestmodeCI2.Checked = True
                      ' The preview is read after this selection, so it must already include the
                      ' tuner and CI picked above: Tuner3 gives "&fe=3", and the URL ends with PMT
                      ' 5100 and x_ci=2 from TestmodeCI2.
                      main.ListView1.Items.Cast(Of ListViewItem).First(Function(i) i.Text = "Das Erste").Selected = True
                      preview = main.TextBox1.Text
                  End Sub)
            main = Restart()
            ' Label21 and Tuner1 being visible on the restarted form is taken as test mode still
            ' being on.
            UI.Do(Sub() keptAfterRestart = main.Label21.Visible And main.Tuner1.Visible)
        Finally
            ' Turns test mode off only if it is still on, because a click on an unchecked item
            ' would switch it on.
            UI.Do(Sub() If main.TunerDirectionToolStripMenuItem.Checked Then main.TunerDirectionToolStripMenuItem.PerformClick())
        End Try
        Assert.False(exportsShown)
        Assert.Contains("&fe=3&freq=11494&", preview)
        Assert.EndsWith("&x_pmt=5100&x_ci=2", preview)
        Assert.True(keptAfterRestart)
    End Sub

    <Fact>
    Public Sub Compatibility_mode_writes_the_combined_Browser_TV_header()
        Dim main = UI.StartProgram()
        Dim header As String = Nothing
        ' The answer is queued before Button17 is clicked; it reads only the first line of
        ' tmp\SingleList.csv and returns Cancel.
        UI.Answers.Enqueue(Function(f)
                               header = IO.File.ReadAllLines(IO.Path.Combine(Application.StartupPath, "tmp", "SingleList.csv"))(0)
                               Return DialogResult.Cancel
                           End Function)
        Try
            UI.Do(Sub()
                      main.ComboBox1.SelectedIndex = 0
                      Add(main, "Das Erste")
                      ' Compatibility must be on before Button17 so the file it writes carries the
                      ' combined header checked below.
                      main.KompatibilitätFürFirmwareKleinerAls1017ToolStripMenuItem.PerformClick()
                      main.Button17.PerformClick()
                  End Sub)
        Finally
            UI.Do(Sub() If main.KompatibilitätFürFirmwareKleinerAls1017ToolStripMenuItem.Checked Then main.KompatibilitätFürFirmwareKleinerAls1017ToolStripMenuItem.PerformClick())
        End Try
        Assert.Equal("""CATEGORY"",""TITLE"",""SYSTEM"",""FREQ"",""SR"",""POL/MOD"",""RADIO"",""ENC"",""PIDS"",""TRACKS""", header)
    End Sub

    <Fact>
    Public Sub Channel_sync_leaves_output_channels_out_of_a_loaded_list_and_is_kept()
        Dim main = UI.StartProgram()
        Dim reloaded As String() = Nothing
        Dim keptAfterRestart As Boolean
        Try
            UI.Do(Sub()
                      main.ComboBox1.SelectedIndex = 0
                      Add(main, "Das Erste")
                      ' Sync is switched on with Das Erste already in the output list; selecting
                      ' index 1 and then 0 loads the first list again, and the expected result
                      ' lacks Das Erste.
                      main.KanäleInTransponderlisteBeimLadenSynchroniesierenToolStripMenuItem.PerformClick()
                      main.ComboBox1.SelectedIndex = 1
                      main.ComboBox1.SelectedIndex = 0
                      reloaded = Names(main.ListView1)
                  End Sub)
            main = Restart()
            UI.Do(Sub() keptAfterRestart = main.KanäleInTransponderlisteBeimLadenSynchroniesierenToolStripMenuItem.Checked)
        Finally
            UI.Do(Sub() If main.KanäleInTransponderlisteBeimLadenSynchroniesierenToolStripMenuItem.Checked Then main.KanäleInTransponderlisteBeimLadenSynchroniesierenToolStripMenuItem.PerformClick())
        End Try
        Assert.Equal({"Bayern 3", "Sport Extra", "ZDF"}, reloaded)
        Assert.True(keptAfterRestart)
    End Sub

    <Fact>
    Public Sub Channel_sync_in_a_list_sorted_by_frequency_keeps_the_other_channels_returnable()
        Dim main = UI.StartProgram()
        Dim back As String() = Nothing
        Try
            UI.Do(Sub()
                      main.ComboBox1.SelectedIndex = 0
                      ' By frequency ZDF comes third, where the file, sorted by name, has Sport Extra.
                      GetType(ListView).GetMethod("OnColumnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(main.ListView1, {New ColumnClickEventArgs(3)})
                      Add(main, "ZDF")
                      main.KanäleInTransponderlisteBeimLadenSynchroniesierenToolStripMenuItem.PerformClick()
                      main.ComboBox1.SelectedIndex = 1
                      main.ComboBox1.SelectedIndex = 0
                      Add(main, "Sport Extra")
                      ' Sport Extra is added after the reload and then returned with Button9; the
                      ' sorted comparison ignores the frequency order, and ZDF, still in the
                      ' output list, stays out.
                      main.ListView3.Items.Cast(Of ListViewItem).First(Function(i) i.SubItems(1).Text = "Sport Extra").Selected = True
                      main.Button9.PerformClick()
                      back = Names(main.ListView1)
                  End Sub)
        Finally
            UI.Do(Sub() If main.KanäleInTransponderlisteBeimLadenSynchroniesierenToolStripMenuItem.Checked Then main.KanäleInTransponderlisteBeimLadenSynchroniesierenToolStripMenuItem.PerformClick())
        End Try
        Assert.Equal({"Bayern 3", "Das Erste", "Sport Extra"}, back.OrderBy(Function(n) n))
    End Sub

    <Fact>
    Public Sub Language_switch_changes_the_texts_and_is_kept()
        Dim main = UI.StartProgram()
        ' Assigned inside the UI.Do lambdas and read only after they return.
        Dim english, afterRestart, german As String
        UI.Do(Sub()
                  main.EnglishToolStripMenuItem.PerformClick()
                  english = main.BeendenToolStripMenuItem.Text & "/" & main.Label1.Text
              End Sub)
        main = Restart()
        UI.Do(Sub()
                  afterRestart = main.BeendenToolStripMenuItem.Text
                  main.DeutschToolStripMenuItem.PerformClick()
                  german = main.BeendenToolStripMenuItem.Text
              End Sub)
        ' The expected text keeps the program's spelling "Adress".
        Assert.Equal("Exit/IP Adress from Octopus NET", english)
        Assert.Equal("Exit", afterRestart)
        Assert.Equal("Beenden", german)
        ' Switching back to German also leaves the saved language as "Deutsch" for the tests that
        ' follow.
        Assert.Equal("Deutsch", WindowsApplication1.My.MySettings.Default.language)
    End Sub

    <Fact>
    Public Sub Info_shows_version_and_ChangeLog_and_LiveView_starts_ONetInfo()
        Dim main = UI.StartProgram()
        Dim about As String = Nothing
        Dim onetInfo = IO.Path.Combine(Application.StartupPath, "ONetInfo.exe")
        ' The stub is copied under the name the LiveView entry starts, and its old log is deleted
        ' so that a log appearing later shows a new start.
        IO.File.Copy(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", "stubs", "bin", "Debug", "net48", "Stubs.exe"), onetInfo, True)
        IO.File.Delete(onetInfo & ".log")
        UI.Answers.Enqueue(Function(f)
                               about = CType(f, WindowsApplication1.AboutBox1).Label2.Text
                               Return DialogResult.OK
                           End Function)
        UI.Do(Sub()
                  main.AboutToolStripMenuItem1.PerformClick()
                  main.ChangeLogToolStripMenuItem1.PerformClick()
                  main.OctopusNetLiveViewToolStripMenuItem1.PerformClick()
              End Sub)
        Dim waited = Diagnostics.Stopwatch.StartNew()
        ' The stub runs as its own process, so the test polls every 100 ms for up to 20 seconds;
        ' if the log never appears, the last assertion fails.
        While Not IO.File.Exists(onetInfo & ".log") AndAlso waited.Elapsed.TotalSeconds < 20
            Threading.Thread.Sleep(100)
        End While
        Assert.Equal("Version " & WindowsApplication1.Module1.VersionsInfo, about)
        ' The ChangeLog entry's text is looked for among the texts collected in UI.Seen.
        Assert.Contains("ChangeLog History", UI.Seen)
        Assert.True(IO.File.Exists(onetInfo & ".log"))
    End Sub

End Class
